Imports BNH_SECURYTY05
Imports BLFOPhong05

''' <summary>
''' Entry of a room's consumables: a MELREMEX material and its quantity. With InputData each OK stamps the
''' line with the room and the user, saves it when IsSaveInput and adds it to Col, and the dialog stays
''' open for the next line until Done; without it OK just closes and the caller saves mObject.
''' </summary>
Public Class frmChiTietDinhMucAmenitiesMELREMEX
    ''' <summary>
    ''' True while several lines are entered in one sitting. It decides what OK does and whether
    ''' Done is shown.
    ''' </summary>
    Private mvarInputData As Boolean
    ''' <summary>
    ''' Read only in input mode. When True, each line is written to the database at once; otherwise
    ''' lines only go into Col for the caller to save.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Receives each line entered in input mode, so it must be set before OK is pressed in that
    ''' mode.
    ''' </summary>
    Private mvarCol As DMUC_CHDoTieuHaoPhong_Col
    ''' <summary>
    ''' The materials offered in the combo. When Nothing, the combo stays empty and no line can pass
    ''' CheckValid.
    ''' </summary>
    Private mvarColVatTuMELREMEX As MELREMEX_VIEW_DM_NVL_COLL
    ''' <summary>
    ''' The room the lines belong to. Its ID goes to Parent and Room, and its So goes to RoomNo.
    ''' </summary>
    Private mvarObjectParent As BFOPhong
    ''' <summary>
    ''' May be Nothing. In that case only the time stamps are set, and the user fields keep their
    ''' values.
    ''' </summary>
    Private mvarUserLogin As BSNguoiDung
    Private mvarObjCurrent As DMUC_CHDoTieuHaoPhong_Cls

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property Col() As DMUC_CHDoTieuHaoPhong_Col
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As DMUC_CHDoTieuHaoPhong_Col)
            mvarCol = Value
        End Set
    End Property

    Public Property ColVatTuMELREMEX() As MELREMEX_VIEW_DM_NVL_COLL
        Get
            Return mvarColVatTuMELREMEX
        End Get
        Set(ByVal Value As MELREMEX_VIEW_DM_NVL_COLL)
            mvarColVatTuMELREMEX = Value
        End Set
    End Property

    Public Property ObjectParent() As BFOPhong
        Get
            Return mvarObjectParent
        End Get
        Set(ByVal Value As BFOPhong)
            mvarObjectParent = Value
        End Set
    End Property

    Public Property UserLogin() As BSNguoiDung
        Get
            Return mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before ShowObject or SetStatusControls run, since both read it. After input-mode
    ''' entries it holds the blank next line, while the lines that were entered are in Col.
    ''' </summary>
    Public Property mObject() As DMUC_CHDoTieuHaoPhong_Cls
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As DMUC_CHDoTieuHaoPhong_Cls)
            mvarObjCurrent = Value
        End Set
    End Property

    Friend Function CreateHeaderListview() As Boolean
        ' Widths are tenths of the list width (2, 5 and 2), so 9/10 of it is used. A width of 500
        ' gives 100, 250 and 100.
        Dim nWidth As Integer = lvListview.Width
        lvListview.Columns.Clear()
        lvListview.Columns.Add("Mã", CInt(2 * nWidth / 10), HorizontalAlignment.Left)
        lvListview.Columns.Add("Tên", CInt(5 * nWidth / 10), HorizontalAlignment.Left)
        lvListview.Columns.Add("Số lượng", CInt(2 * nWidth / 10), HorizontalAlignment.Right)
        Return True
    End Function

    ''' <summary>Fills the material list.</summary>
    Public Function PrepareControls() As Boolean
        Try
            cboVatTu.Items.Clear()
            If mvarColVatTuMELREMEX IsNot Nothing Then
                For Each mObj As MELREMEX_VIEW_DM_NVL In mvarColVatTuMELREMEX
                    cboVatTu.Items.Add(mObj)
                Next
            End If
            Return True
        Catch ex As Exception
            ' On error the function result stays False.
            MessageBox.Show(ex.Message.ToString, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Friend Function ShowObject() As Boolean
        ' Clearing first means a code with no match leaves nothing selected, rather than the
        ' previous line's material. The loop does not stop at a match, so with duplicate codes the
        ' last one wins.
        cboVatTu.SelectedIndex = -1
        For i As Integer = 0 To cboVatTu.Items.Count - 1
            If CType(cboVatTu.Items(i), MELREMEX_VIEW_DM_NVL).ma_vt = mvarObjCurrent.Ma_VT_MELREMEX Then cboVatTu.SelectedIndex = i
        Next
        txtSoLuong.Text = CStr(mvarObjCurrent.SoLuong)
        Return True
    End Function

    ''' <summary>OK stays off for a read-only line.</summary>
    Friend Function SetStatusControls() As Boolean
        cmdOk.Enabled = Not mvarObjCurrent.IsReadOnly
        Return True
    End Function

    Private Function CheckValid() As Boolean
        If cboVatTu.SelectedItem Is Nothing Then
            MessageBox.Show("Chưa chọn vật tư!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        ' OrElse keeps CDbl from running on text that is not numeric. "0" or "-3" also fail, since
        ' the quantity must be above 0.
        If Not IsNumeric(txtSoLuong.Text) OrElse CDbl(txtSoLuong.Text) <= 0 Then
            MessageBox.Show("Chưa nhập số lượng!", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If
        Return True
    End Function

    Private Sub TakeObject()
        ' Runs only after CheckValid, so a material is selected and the quantity parses.
        Dim mVT As MELREMEX_VIEW_DM_NVL = cboVatTu.SelectedItem
        mvarObjCurrent.Ma_VT_MELREMEX = mVT.ma_vt
        mvarObjCurrent.Ten_VT_MELREMEX = mVT.ten_vt
        mvarObjCurrent.SoLuong = CDbl(txtSoLuong.Text)
        If mvarUserLogin IsNot Nothing Then
            ' Both statements after Then belong to the If. The creator and its time are stamped
            ' only on a new line (ID 0) and kept on later edits, while the last user changes on
            ' every OK.
            If mvarObjCurrent.ID = 0 Then mvarObjCurrent.NguoiDung2 = mvarUserLogin : mvarObjCurrent.TGTN2 = Now
            mvarObjCurrent.NguoiDung = mvarUserLogin
        End If
        ' Stamped even when no user is logged in.
        mvarObjCurrent.TGTN = Now
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub
        TakeObject()
        If mvarInputData Then
            With mvarObjCurrent
                ' Parent and Room both take the room's ID.
                .Parent = mvarObjectParent.ID
                .Room = mvarObjectParent.ID
                .RoomNo = mvarObjectParent.So
                If mvarIsSaveInput Then .Save()
            End With
            mvarCol.Add(mvarObjCurrent)
            DMUC_CHDoTieuHaoPhong_Ctrl.ShowToListView(mvarObjCurrent, lvListview)
            ' A fresh line with the same connection replaces the current one, and ShowObject then
            ' clears the inputs for the next entry.
            Dim mNew As New DMUC_CHDoTieuHaoPhong_Cls
            mNew.DBWork = mvarObjCurrent.DBWork
            mvarObjCurrent = mNew
            ShowObject()
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNone.Click
        ' Closes with OK without reading the inputs, so anything typed but not confirmed is
        ' dropped.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Lines already confirmed in input mode stay in Col, and those saved stay in the database.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>Done is shown only while lines are entered one after another.</summary>
    Private Sub frmChiTietDinhMucAmenitiesMELREMEX_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cmdNone.Visible = mvarInputData
    End Sub
End Class
