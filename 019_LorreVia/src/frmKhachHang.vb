' Form that collects one record's fields from its text boxes and either closes or stores them,
' depending on InputData. Col and InputData must be set before the form loads, because Load reads
' InputData to arrange the buttons and Ok reads both Col and InputData. In input mode, each Ok
' press builds a BLKhachHang from the controls, saves it through Col's I/O method, adds it to Col
' and clears the form for the next entry.
Partial Friend Class frmKhachHang

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Function CheckValid() As Boolean
        Return True
    End Function

#Region " Properties "

    Dim mvarCol As BLColKhachHang
    Public Property Col() As BLColKhachHang
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLColKhachHang)
            mvarCol = Value
        End Set
    End Property 'Col


    Dim mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

#End Region

#Region " Control Events "

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not Me.CheckValid Then Exit Sub

        If mvarInputData Then

            Dim objNew As New BLKhachHang
            objNew.SetControlToObject(Me)
            objNew.TakeObject()
            objNew.TableName = Me.mvarCol.TableName

            ' In Disconnected mode nothing is saved here; the object is only added to the
            ' collection below.
            Select Case Me.mvarCol.DataIOMethod
                Case BLData60.BNHEnumData.BNHDatabeseIOMethod.Disconnected
                Case BLData60.BNHEnumData.BNHDatabeseIOMethod.Connected
                    objNew.ACCWork = Me.mvarCol.ACCWork
                    ' Connected mode uses the collection's ACCWork with Save(True); SQLGenie mode
                    ' uses its DBWork with plain Save().
                    objNew.Save(True)
                Case BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLGenie
                    objNew.DBWork = Me.mvarCol.DBWork
                    objNew.Save()
            End Select

            'update collection data
            Me.mvarCol.Add(objNew)
            ' The form stays open for another entry. Ok comes back on through TextChanged once
            ' txtTen is non-blank again, but Cancel stays disabled.
            objNew.ResetControls(Me)
            Me.cmdOk.Enabled = False
            Me.cmdCancel.Enabled = False
            Me.txtMa.Select()
            objNew = Nothing

        Else

            ' Outside input mode, Ok only closes with OK, without building or saving an object.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        ' Closes with OK too, so in input mode this is how the form is left after adding records.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmKhachHang_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.cmdOk.NotifyDefault(True)
        Me.cmdOk.Enabled = False

        If mvarInputData Then
            Me.cmdNone.Enabled = True
            Me.cmdNone.Visible = True
        Else
            Me.cmdNone.Enabled = False
            Me.cmdNone.Visible = False
            ' Ok takes Cancel's old spot before Cancel moves into the hidden None spot; reversing
            ' these two lines would leave both buttons at one location.
            Me.cmdOk.Location = Me.cmdCancel.Location
            Me.cmdCancel.Location = Me.cmdNone.Location

        End If
    End Sub

#End Region

    ''' <summary>
    ''' Shared by every editable text box. It enables Ok when the name is non-blank and disables
    ''' it otherwise.
    ''' </summary>
    Private Sub txtMa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged, txtTen.TextChanged, txtDiaChiText.TextChanged, txtDienThoai.TextChanged, txtGiamDoc.TextChanged, txtFax.TextChanged, txtTaiKhoan.TextChanged, txtMaSoThue.TextChanged, txtKeToanTruong.TextChanged, txtNguoiGiaoDich.TextChanged, txtWebSite.TextChanged, txtEmail.TextChanged, txtGhiChu.TextChanged

        ' Text made of spaces only counts as blank.
        If Me.txtTen.Text.ToString().Trim() <> "" Then
            Me.cmdOk.Enabled = True
        Else
            Me.cmdOk.Enabled = False
        End If
    End Sub

End Class
