Imports BLKVatTu60
Imports BNH_SECURYTY05

''' <summary>
''' Entry of a recipe line against the MELREMEX materials: material, quantity, unit price, note. With
''' InputData each OK stamps the line with the dish and the user, saves it when IsSaveInput and adds it to
''' Col, and the dialog stays open for the next line until Done; without it OK takes the values into
''' mObject and closes.
''' </summary>
Public Class frmChiTietDinhMucMELREMEX
    ''' <summary>
    ''' True while lines are entered one after another. It decides whether OK keeps the dialog open
    ''' and whether Done shows.
    ''' </summary>
    Private mvarInputData As Boolean
    ''' <summary>
    ''' Read only in input mode. When True, each confirmed line is saved at once; otherwise it is
    ''' only added to Col.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Gets every line confirmed in input mode, so it must be set before OK is pressed in that
    ''' mode.
    ''' </summary>
    Private mvarCol As BLColDinhMucSanPhamMELREMEX
    Private mvarColHangHoa As MELREMEX_VIEW_DM_NVL_COLL
    ''' <summary>
    ''' Its ID and GUID become each line's Parent and ParentGUID in input mode.
    ''' </summary>
    Private mvarObjectParent As BLVatTu1
    ''' <summary>
    ''' May be Nothing. The user fields are then set to Nothing rather than skipped.
    ''' </summary>
    Private mvarUserLogin As BSNguoiDung
    Private mvarObjCurrent As BLDinhMucSanPhamMELREMEX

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

    Public Property Col() As BLColDinhMucSanPhamMELREMEX
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLColDinhMucSanPhamMELREMEX)
            mvarCol = Value
        End Set
    End Property

    Public Property ColHangHoa() As MELREMEX_VIEW_DM_NVL_COLL
        Get
            Return mvarColHangHoa
        End Get
        Set(ByVal Value As MELREMEX_VIEW_DM_NVL_COLL)
            mvarColHangHoa = Value
        End Set
    End Property

    Public Property ObjectParent() As BLVatTu1
        Get
            Return mvarObjectParent
        End Get
        Set(ByVal Value As BLVatTu1)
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

    Public Property mObject() As BLDinhMucSanPhamMELREMEX
        Get
            Return mvarObjCurrent
        End Get
        Set(ByVal Value As BLDinhMucSanPhamMELREMEX)
            mvarObjCurrent = Value
        End Set
    End Property

    Friend Function CreateHeaderListview() As Boolean
        ' Tenths of the width: 2, 4, 1 and 2. A list 400 wide gets 80, 160, 40 and 80.
        Dim nWidth As Integer = lvListview.Width
        lvListview.Columns.Clear()
        lvListview.Columns.Add("Mã", CInt(2 * nWidth / 10), HorizontalAlignment.Left)
        lvListview.Columns.Add("Tên", CInt(4 * nWidth / 10), HorizontalAlignment.Left)
        lvListview.Columns.Add("Đơn vị", CInt(1 * nWidth / 10), HorizontalAlignment.Left)
        lvListview.Columns.Add("Số lượng", CInt(2 * nWidth / 10), HorizontalAlignment.Right)
        Return True
    End Function

    ''' <summary>Fills the material list.</summary>
    Public Function PrepareControls() As Boolean
        ' There is no Try here, so an error while filling the combo reaches the caller.
        cboHangHoa.Items.Clear()
        If mvarColHangHoa IsNot Nothing Then
            For Each mObj As MELREMEX_VIEW_DM_NVL In mvarColHangHoa
                cboHangHoa.Items.Add(mObj)
            Next
        End If
        Return True
    End Function

    Friend Function ShowObject() As Boolean
        ' Clearing first leaves nothing selected when the line's code matches no material. With
        ' duplicate codes the last match stays selected.
        cboHangHoa.SelectedIndex = -1
        For i As Integer = 0 To cboHangHoa.Items.Count - 1
            If CType(cboHangHoa.Items(i), MELREMEX_VIEW_DM_NVL).ma_vt = mvarObjCurrent.MaVT Then cboHangHoa.SelectedIndex = i
        Next
        txtSoLuong.Text = CStr(mvarObjCurrent.SoLuong)
        txtDonGia.Text = CStr(mvarObjCurrent.DonGia)
        txtGhiChu.Text = mvarObjCurrent.GhiChu
        Return True
    End Function

    Private Function CheckValid() As Boolean
        Dim sMsg As String = ""
        If cboHangHoa.SelectedItem Is Nothing Then
            sMsg = "Chưa chọn nguyên liệu!"
        ElseIf Not IsNumeric(txtSoLuong.Text) OrElse CDbl(txtSoLuong.Text) <= 0 Then
            sMsg = "Chưa nhập số lượng!"
        ElseIf txtDonGia.Text.Trim <> "" AndAlso Not IsNumeric(txtDonGia.Text) Then
            sMsg = "Invalid Price!"
        End If
        If sMsg = "" Then Return True
        MessageBox.Show(sMsg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    Private Sub TakeObject()
        Dim mVT As MELREMEX_VIEW_DM_NVL = cboHangHoa.SelectedItem
        With mvarObjCurrent
            .HangHoa = mVT
            .MaVT = mVT.ma_vt
            .DonViTinh = mVT.dvt
            .SoLuong = CDbl(txtSoLuong.Text)
            ' IIf evaluates Val even for empty text, which is harmless since Val("") is 0. Val
            ' reads the leading number, so "12000" gives 12000.
            .DonGia = IIf(txtDonGia.Text.Trim = "", 0, Val(txtDonGia.Text))
            ' Example: a quantity of 2.5 at a price of 12000 gives 30000.
            .ThanhTien = .DonGia * .SoLuong
            .GhiChu = txtGhiChu.Text.Trim
            ' The creator is set only on a new line (ID 0), while the last user is set on every
            ' OK.
            If .ID = 0 Then .NguoiDung2 = mvarUserLogin
            .NguoiDung = mvarUserLogin
        End With
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub
        TakeObject()
        If mvarInputData Then
            With mvarObjCurrent
                .Parent = mvarObjectParent.ID
                .ParentGUID = mvarObjectParent.GUID
                ' The line goes into Col whether or not it was saved here.
                If mvarIsSaveInput Then .Save()
            End With
            mvarCol.Add(mvarObjCurrent)
            mvarObjCurrent.ShowToListView(lvListview)
            ' The fresh line copies the connection and title, so its own Save and error messages
            ' work the same way. ShowObject then clears the inputs.
            Dim mNew As New BLDinhMucSanPhamMELREMEX
            mNew.DBWork = mvarObjCurrent.DBWork
            mNew.Title = mvarObjCurrent.Title
            mvarObjCurrent = mNew
            ShowObject()
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNone.Click
        ' Closes with OK without taking the current inputs.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Lines already confirmed in input mode stay in Col, and those saved stay in the database.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>Done is shown only while lines are entered one after another.</summary>
    Private Sub frmChiTietDinhMucMELREMEX_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        cmdNone.Visible = mvarInputData
    End Sub
End Class
