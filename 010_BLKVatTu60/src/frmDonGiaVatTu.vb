''' <summary>
''' Entry of material price lines. With InputData set, each OK saves a line, adds it to Col and
''' clears the prices for the next one; "Dừng" ends. Otherwise OK only closes the dialog.
''' </summary>
Friend Class frmDonGiaVatTu
    Inherits System.Windows.Forms.Form
    Private mvarCol As BLColDonGiaVatTu
    Private mvarInputData As Boolean

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property Col() As BLColDonGiaVatTu
        Get
            Return mvarCol
        End Get
        Set(ByVal Value As BLColDonGiaVatTu)
            mvarCol = Value
        End Set
    End Property

    Public Property InputData() As Boolean
        Get
            Return mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    ''' <summary>
    ''' A material must be chosen, the date must read as a date and the prices as numbers.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim sMsg As String = "Chưa chọn vật tư!"
        If cboVatTu.SelectedItem Is Nothing Then GoTo InvalidInput
        sMsg = "Ngày tháng sai!"
        If Not IsDate(txtNgayThang.Text.Trim) Then GoTo InvalidInput
        sMsg = "Đơn giá sai!"
        If Not IsNumeric(txtDonGiaNhap.Text.Trim) Or Not IsNumeric(txtDonGiaXuat.Text.Trim) Then GoTo InvalidInput
        Return True
InvalidInput:
        MessageBox.Show(sMsg, mvarCol.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function

    Private Sub frmDonGiaVatTu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The materials to choose from are read on the list's connection.
        Dim mColVatTu As New BLColVatTu
        mColVatTu.DBWork = mvarCol.DBWork
        mColVatTu.DataIOMethod = mvarCol.DataIOMethod
        mColVatTu.Title = mvarCol.Title
        mColVatTu.LoadAll()
        mColVatTu.ShowToComboBox(cboVatTu)
        txtNgayThang.Text = Today.ToShortDateString()
        cmdNone.Visible = mvarInputData
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If Not CheckValid() Then Exit Sub
        If Not mvarInputData Then
            Me.DialogResult = DialogResult.OK
            Exit Sub
        End If
        Dim mObj As New BLDonGiaVatTu
        mObj.TableName = mvarCol.TableName
        mObj.DBWork = mvarCol.DBWork
        mObj.DataIOMethod = mvarCol.DataIOMethod
        mObj.Title = mvarCol.Title
        mObj.VatTu = cboVatTu.SelectedItem
        mObj.NgayThang = CDate(txtNgayThang.Text.Trim)
        mObj.DonGiaNhap = CDbl(txtDonGiaNhap.Text.Trim)
        mObj.DonGiaXuat = CDbl(txtDonGiaXuat.Text.Trim)
        mObj.GhiChu = txtGhiChu.Text.Trim
        If mObj.Save() Then
            mvarCol.Add(mObj)
            txtDonGiaNhap.Text = ""
            txtDonGiaXuat.Text = ""
            txtGhiChu.Text = ""
            cboVatTu.Select()
        End If
    End Sub

    Private Sub cmdNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNone.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
