Partial Friend Class frmKhachHang
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.lblMa = New System.Windows.Forms.Label
        Me.txtMa = New System.Windows.Forms.TextBox
        Me.lblTen = New System.Windows.Forms.Label
        Me.txtTen = New System.Windows.Forms.TextBox
        Me.lblDiaChi = New System.Windows.Forms.Label
        Me.txtDiaChi = New System.Windows.Forms.TextBox
        Me.lblDiaChiText = New System.Windows.Forms.Label
        Me.txtDiaChiText = New System.Windows.Forms.TextBox
        Me.lblGiamDoc = New System.Windows.Forms.Label
        Me.txtGiamDoc = New System.Windows.Forms.TextBox
        Me.lblDienThoai = New System.Windows.Forms.Label
        Me.txtDienThoai = New System.Windows.Forms.TextBox
        Me.lblFax = New System.Windows.Forms.Label
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.lblTaiKhoan = New System.Windows.Forms.Label
        Me.txtTaiKhoan = New System.Windows.Forms.TextBox
        Me.lblMaSoThue = New System.Windows.Forms.Label
        Me.txtMaSoThue = New System.Windows.Forms.TextBox
        Me.lblKeToanTruong = New System.Windows.Forms.Label
        Me.txtKeToanTruong = New System.Windows.Forms.TextBox
        Me.lblNguoiGiaoDich = New System.Windows.Forms.Label
        Me.txtNguoiGiaoDich = New System.Windows.Forms.TextBox
        Me.lblWebSite = New System.Windows.Forms.Label
        Me.txtWebSite = New System.Windows.Forms.TextBox
        Me.lblEmail = New System.Windows.Forms.Label
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.lblStore1 = New System.Windows.Forms.Label
        Me.txtStore1 = New System.Windows.Forms.TextBox
        Me.lblStore2 = New System.Windows.Forms.Label
        Me.txtStore2 = New System.Windows.Forms.TextBox
        Me.lblStore3 = New System.Windows.Forms.Label
        Me.txtStore3 = New System.Windows.Forms.TextBox
        Me.lblStore4 = New System.Windows.Forms.Label
        Me.txtStore4 = New System.Windows.Forms.TextBox
        Me.txtGeoCode = New System.Windows.Forms.TextBox
        Me.lblGeoCode = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(378, 247)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 14
        Me.cmdCancel.Text = "&Bỏ qua"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(292, 247)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 13
        Me.cmdOk.Text = "&Nhận"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(464, 247)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 15
        Me.cmdNone.Text = "&Dừng"
        '
        'lblMa
        '
        Me.lblMa.AutoSize = True
        Me.lblMa.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblMa.Location = New System.Drawing.Point(4, 8)
        Me.lblMa.Name = "lblMa"
        Me.lblMa.Size = New System.Drawing.Size(28, 19)
        Me.lblMa.TabIndex = 6
        Me.lblMa.Text = "Mã:"
        '
        'txtMa
        '
        Me.txtMa.Location = New System.Drawing.Point(76, 7)
        Me.txtMa.MaxLength = 20
        Me.txtMa.Name = "txtMa"
        Me.txtMa.Size = New System.Drawing.Size(101, 23)
        Me.txtMa.TabIndex = 0
        Me.txtMa.Text = ""
        '
        'lblTen
        '
        Me.lblTen.AutoSize = True
        Me.lblTen.Location = New System.Drawing.Point(181, 9)
        Me.lblTen.Name = "lblTen"
        Me.lblTen.Size = New System.Drawing.Size(32, 19)
        Me.lblTen.TabIndex = 6
        Me.lblTen.Text = "Tên:"
        '
        'txtTen
        '
        Me.txtTen.Location = New System.Drawing.Point(222, 9)
        Me.txtTen.MaxLength = 255
        Me.txtTen.Name = "txtTen"
        Me.txtTen.Size = New System.Drawing.Size(323, 23)
        Me.txtTen.TabIndex = 1
        Me.txtTen.Text = ""
        '
        'lblDiaChi
        '
        Me.lblDiaChi.AutoSize = True
        Me.lblDiaChi.Location = New System.Drawing.Point(200, 316)
        Me.lblDiaChi.Name = "lblDiaChi"
        Me.lblDiaChi.Size = New System.Drawing.Size(60, 19)
        Me.lblDiaChi.TabIndex = 6
        Me.lblDiaChi.Text = "lblDiaChi"
        '
        'txtDiaChi
        '
        Me.txtDiaChi.Enabled = False
        Me.txtDiaChi.Location = New System.Drawing.Point(284, 318)
        Me.txtDiaChi.MaxLength = 4
        Me.txtDiaChi.Name = "txtDiaChi"
        Me.txtDiaChi.Size = New System.Drawing.Size(116, 23)
        Me.txtDiaChi.TabIndex = 7
        Me.txtDiaChi.Text = "txtDiaChi"
        '
        'lblDiaChiText
        '
        Me.lblDiaChiText.AutoSize = True
        Me.lblDiaChiText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDiaChiText.Location = New System.Drawing.Point(4, 36)
        Me.lblDiaChiText.Name = "lblDiaChiText"
        Me.lblDiaChiText.Size = New System.Drawing.Size(51, 19)
        Me.lblDiaChiText.TabIndex = 6
        Me.lblDiaChiText.Text = "Địa chỉ:"
        '
        'txtDiaChiText
        '
        Me.txtDiaChiText.Location = New System.Drawing.Point(76, 34)
        Me.txtDiaChiText.MaxLength = 255
        Me.txtDiaChiText.Name = "txtDiaChiText"
        Me.txtDiaChiText.Size = New System.Drawing.Size(469, 23)
        Me.txtDiaChiText.TabIndex = 2
        Me.txtDiaChiText.Text = ""
        '
        'lblGiamDoc
        '
        Me.lblGiamDoc.AutoSize = True
        Me.lblGiamDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblGiamDoc.Location = New System.Drawing.Point(4, 88)
        Me.lblGiamDoc.Name = "lblGiamDoc"
        Me.lblGiamDoc.Size = New System.Drawing.Size(67, 19)
        Me.lblGiamDoc.TabIndex = 6
        Me.lblGiamDoc.Text = "Giám đốc:"
        '
        'txtGiamDoc
        '
        Me.txtGiamDoc.Location = New System.Drawing.Point(76, 86)
        Me.txtGiamDoc.MaxLength = 40
        Me.txtGiamDoc.Name = "txtGiamDoc"
        Me.txtGiamDoc.Size = New System.Drawing.Size(206, 23)
        Me.txtGiamDoc.TabIndex = 5
        Me.txtGiamDoc.Text = ""
        '
        'lblDienThoai
        '
        Me.lblDienThoai.AutoSize = True
        Me.lblDienThoai.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblDienThoai.Location = New System.Drawing.Point(4, 62)
        Me.lblDienThoai.Name = "lblDienThoai"
        Me.lblDienThoai.Size = New System.Drawing.Size(71, 19)
        Me.lblDienThoai.TabIndex = 6
        Me.lblDienThoai.Text = "Điện thoại:"
        '
        'txtDienThoai
        '
        Me.txtDienThoai.Location = New System.Drawing.Point(76, 60)
        Me.txtDienThoai.MaxLength = 100
        Me.txtDienThoai.Name = "txtDienThoai"
        Me.txtDienThoai.Size = New System.Drawing.Size(206, 23)
        Me.txtDienThoai.TabIndex = 3
        Me.txtDienThoai.Text = ""
        '
        'lblFax
        '
        Me.lblFax.AutoSize = True
        Me.lblFax.Location = New System.Drawing.Point(294, 62)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(32, 19)
        Me.lblFax.TabIndex = 6
        Me.lblFax.Text = "Fax:"
        '
        'txtFax
        '
        Me.txtFax.Location = New System.Drawing.Point(338, 58)
        Me.txtFax.MaxLength = 50
        Me.txtFax.Name = "txtFax"
        Me.txtFax.Size = New System.Drawing.Size(207, 23)
        Me.txtFax.TabIndex = 4
        Me.txtFax.Text = ""
        '
        'lblTaiKhoan
        '
        Me.lblTaiKhoan.AutoSize = True
        Me.lblTaiKhoan.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTaiKhoan.Location = New System.Drawing.Point(4, 114)
        Me.lblTaiKhoan.Name = "lblTaiKhoan"
        Me.lblTaiKhoan.Size = New System.Drawing.Size(69, 19)
        Me.lblTaiKhoan.TabIndex = 6
        Me.lblTaiKhoan.Text = "Tài khoản:"
        '
        'txtTaiKhoan
        '
        Me.txtTaiKhoan.Location = New System.Drawing.Point(76, 112)
        Me.txtTaiKhoan.MaxLength = 150
        Me.txtTaiKhoan.Name = "txtTaiKhoan"
        Me.txtTaiKhoan.Size = New System.Drawing.Size(469, 23)
        Me.txtTaiKhoan.TabIndex = 7
        Me.txtTaiKhoan.Text = ""
        '
        'lblMaSoThue
        '
        Me.lblMaSoThue.AutoSize = True
        Me.lblMaSoThue.Location = New System.Drawing.Point(294, 88)
        Me.lblMaSoThue.Name = "lblMaSoThue"
        Me.lblMaSoThue.Size = New System.Drawing.Size(76, 19)
        Me.lblMaSoThue.TabIndex = 6
        Me.lblMaSoThue.Text = "Mã số thuế:"
        '
        'txtMaSoThue
        '
        Me.txtMaSoThue.Location = New System.Drawing.Point(368, 86)
        Me.txtMaSoThue.MaxLength = 20
        Me.txtMaSoThue.Name = "txtMaSoThue"
        Me.txtMaSoThue.Size = New System.Drawing.Size(177, 23)
        Me.txtMaSoThue.TabIndex = 6
        Me.txtMaSoThue.Text = ""
        '
        'lblKeToanTruong
        '
        Me.lblKeToanTruong.AutoSize = True
        Me.lblKeToanTruong.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblKeToanTruong.Location = New System.Drawing.Point(4, 162)
        Me.lblKeToanTruong.Name = "lblKeToanTruong"
        Me.lblKeToanTruong.Size = New System.Drawing.Size(73, 19)
        Me.lblKeToanTruong.TabIndex = 6
        Me.lblKeToanTruong.Text = "K.T trưởng:"
        '
        'txtKeToanTruong
        '
        Me.txtKeToanTruong.Location = New System.Drawing.Point(76, 164)
        Me.txtKeToanTruong.MaxLength = 40
        Me.txtKeToanTruong.Name = "txtKeToanTruong"
        Me.txtKeToanTruong.Size = New System.Drawing.Size(206, 23)
        Me.txtKeToanTruong.TabIndex = 10
        Me.txtKeToanTruong.Text = ""
        '
        'lblNguoiGiaoDich
        '
        Me.lblNguoiGiaoDich.AutoSize = True
        Me.lblNguoiGiaoDich.Location = New System.Drawing.Point(294, 166)
        Me.lblNguoiGiaoDich.Name = "lblNguoiGiaoDich"
        Me.lblNguoiGiaoDich.Size = New System.Drawing.Size(103, 19)
        Me.lblNguoiGiaoDich.TabIndex = 6
        Me.lblNguoiGiaoDich.Text = "Người giao dịch:"
        '
        'txtNguoiGiaoDich
        '
        Me.txtNguoiGiaoDich.Location = New System.Drawing.Point(399, 164)
        Me.txtNguoiGiaoDich.MaxLength = 40
        Me.txtNguoiGiaoDich.Name = "txtNguoiGiaoDich"
        Me.txtNguoiGiaoDich.Size = New System.Drawing.Size(146, 23)
        Me.txtNguoiGiaoDich.TabIndex = 11
        Me.txtNguoiGiaoDich.Text = ""
        '
        'lblWebSite
        '
        Me.lblWebSite.AutoSize = True
        Me.lblWebSite.Location = New System.Drawing.Point(294, 142)
        Me.lblWebSite.Name = "lblWebSite"
        Me.lblWebSite.Size = New System.Drawing.Size(58, 19)
        Me.lblWebSite.TabIndex = 6
        Me.lblWebSite.Text = "Website:"
        '
        'txtWebSite
        '
        Me.txtWebSite.Location = New System.Drawing.Point(368, 138)
        Me.txtWebSite.MaxLength = 255
        Me.txtWebSite.Name = "txtWebSite"
        Me.txtWebSite.Size = New System.Drawing.Size(177, 23)
        Me.txtWebSite.TabIndex = 9
        Me.txtWebSite.Text = ""
        '
        'lblEmail
        '
        Me.lblEmail.AutoSize = True
        Me.lblEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblEmail.Location = New System.Drawing.Point(4, 138)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(43, 19)
        Me.lblEmail.TabIndex = 6
        Me.lblEmail.Text = "Email:"
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(76, 138)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(206, 23)
        Me.txtEmail.TabIndex = 8
        Me.txtEmail.Text = ""
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblGhiChu.Location = New System.Drawing.Point(4, 190)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(56, 19)
        Me.lblGhiChu.TabIndex = 6
        Me.lblGhiChu.Text = "Ghi chú:"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.AutoSize = False
        Me.txtGhiChu.Location = New System.Drawing.Point(76, 190)
        Me.txtGhiChu.MaxLength = 255
        Me.txtGhiChu.Multiline = True
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(470, 46)
        Me.txtGhiChu.TabIndex = 12
        Me.txtGhiChu.Text = ""
        '
        'lblStore1
        '
        Me.lblStore1.AutoSize = True
        Me.lblStore1.Location = New System.Drawing.Point(3, 320)
        Me.lblStore1.Name = "lblStore1"
        Me.lblStore1.Size = New System.Drawing.Size(59, 19)
        Me.lblStore1.TabIndex = 6
        Me.lblStore1.Text = "lblStore1"
        '
        'txtStore1
        '
        Me.txtStore1.Enabled = False
        Me.txtStore1.Location = New System.Drawing.Point(66, 314)
        Me.txtStore1.MaxLength = 255
        Me.txtStore1.Name = "txtStore1"
        Me.txtStore1.Size = New System.Drawing.Size(116, 23)
        Me.txtStore1.TabIndex = 7
        Me.txtStore1.Text = "txtStore1"
        '
        'lblStore2
        '
        Me.lblStore2.AutoSize = True
        Me.lblStore2.Location = New System.Drawing.Point(246, 292)
        Me.lblStore2.Name = "lblStore2"
        Me.lblStore2.Size = New System.Drawing.Size(59, 19)
        Me.lblStore2.TabIndex = 6
        Me.lblStore2.Text = "lblStore2"
        '
        'txtStore2
        '
        Me.txtStore2.Enabled = False
        Me.txtStore2.Location = New System.Drawing.Point(316, 292)
        Me.txtStore2.MaxLength = 255
        Me.txtStore2.Name = "txtStore2"
        Me.txtStore2.Size = New System.Drawing.Size(116, 23)
        Me.txtStore2.TabIndex = 7
        Me.txtStore2.Text = "txtStore2"
        '
        'lblStore3
        '
        Me.lblStore3.AutoSize = True
        Me.lblStore3.Location = New System.Drawing.Point(12, 345)
        Me.lblStore3.Name = "lblStore3"
        Me.lblStore3.Size = New System.Drawing.Size(59, 19)
        Me.lblStore3.TabIndex = 6
        Me.lblStore3.Text = "lblStore3"
        '
        'txtStore3
        '
        Me.txtStore3.Enabled = False
        Me.txtStore3.Location = New System.Drawing.Point(72, 345)
        Me.txtStore3.MaxLength = 4
        Me.txtStore3.Name = "txtStore3"
        Me.txtStore3.Size = New System.Drawing.Size(116, 23)
        Me.txtStore3.TabIndex = 7
        Me.txtStore3.Text = "txtStore3"
        '
        'lblStore4
        '
        Me.lblStore4.AutoSize = True
        Me.lblStore4.Location = New System.Drawing.Point(203, 346)
        Me.lblStore4.Name = "lblStore4"
        Me.lblStore4.Size = New System.Drawing.Size(59, 19)
        Me.lblStore4.TabIndex = 6
        Me.lblStore4.Text = "lblStore4"
        '
        'txtStore4
        '
        Me.txtStore4.Enabled = False
        Me.txtStore4.Location = New System.Drawing.Point(243, 347)
        Me.txtStore4.MaxLength = 8
        Me.txtStore4.Name = "txtStore4"
        Me.txtStore4.Size = New System.Drawing.Size(116, 23)
        Me.txtStore4.TabIndex = 7
        Me.txtStore4.Text = "txtStore4"
        '
        'txtGeoCode
        '
        Me.txtGeoCode.Enabled = False
        Me.txtGeoCode.Location = New System.Drawing.Point(115, 293)
        Me.txtGeoCode.MaxLength = 4
        Me.txtGeoCode.Name = "txtGeoCode"
        Me.txtGeoCode.Size = New System.Drawing.Size(116, 23)
        Me.txtGeoCode.TabIndex = 10
        Me.txtGeoCode.Text = "txtGeoCode"
        '
        'lblGeoCode
        '
        Me.lblGeoCode.AutoSize = True
        Me.lblGeoCode.Location = New System.Drawing.Point(31, 291)
        Me.lblGeoCode.Name = "lblGeoCode"
        Me.lblGeoCode.Size = New System.Drawing.Size(78, 19)
        Me.lblGeoCode.TabIndex = 9
        Me.lblGeoCode.Text = "lblGeoCode"
        '
        'frmKhachHang
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(549, 280)
        Me.Controls.Add(Me.txtGeoCode)
        Me.Controls.Add(Me.lblGeoCode)
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtTen)
        Me.Controls.Add(Me.lblTen)
        Me.Controls.Add(Me.txtDiaChi)
        Me.Controls.Add(Me.lblDiaChi)
        Me.Controls.Add(Me.txtDiaChiText)
        Me.Controls.Add(Me.lblDiaChiText)
        Me.Controls.Add(Me.txtGiamDoc)
        Me.Controls.Add(Me.lblGiamDoc)
        Me.Controls.Add(Me.txtDienThoai)
        Me.Controls.Add(Me.lblDienThoai)
        Me.Controls.Add(Me.txtFax)
        Me.Controls.Add(Me.lblFax)
        Me.Controls.Add(Me.txtTaiKhoan)
        Me.Controls.Add(Me.lblTaiKhoan)
        Me.Controls.Add(Me.txtMaSoThue)
        Me.Controls.Add(Me.lblMaSoThue)
        Me.Controls.Add(Me.txtKeToanTruong)
        Me.Controls.Add(Me.lblKeToanTruong)
        Me.Controls.Add(Me.txtNguoiGiaoDich)
        Me.Controls.Add(Me.lblNguoiGiaoDich)
        Me.Controls.Add(Me.txtWebSite)
        Me.Controls.Add(Me.lblWebSite)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtStore1)
        Me.Controls.Add(Me.lblStore1)
        Me.Controls.Add(Me.txtStore2)
        Me.Controls.Add(Me.lblStore2)
        Me.Controls.Add(Me.txtStore3)
        Me.Controls.Add(Me.lblStore3)
        Me.Controls.Add(Me.txtStore4)
        Me.Controls.Add(Me.lblStore4)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCoQuan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmCoQuan"
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdNone As System.Windows.Forms.Button
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Public WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblTen As System.Windows.Forms.Label
    Public WithEvents txtTen As System.Windows.Forms.TextBox
    Friend WithEvents lblDiaChi As System.Windows.Forms.Label
    Public WithEvents txtDiaChi As System.Windows.Forms.TextBox
    Friend WithEvents lblDiaChiText As System.Windows.Forms.Label
    Public WithEvents txtDiaChiText As System.Windows.Forms.TextBox
    Friend WithEvents lblGiamDoc As System.Windows.Forms.Label
    Public WithEvents txtGiamDoc As System.Windows.Forms.TextBox
    Friend WithEvents lblDienThoai As System.Windows.Forms.Label
    Public WithEvents txtDienThoai As System.Windows.Forms.TextBox
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Public WithEvents txtFax As System.Windows.Forms.TextBox
    Friend WithEvents lblTaiKhoan As System.Windows.Forms.Label
    Public WithEvents txtTaiKhoan As System.Windows.Forms.TextBox
    Friend WithEvents lblMaSoThue As System.Windows.Forms.Label
    Public WithEvents txtMaSoThue As System.Windows.Forms.TextBox
    Friend WithEvents lblKeToanTruong As System.Windows.Forms.Label
    Public WithEvents txtKeToanTruong As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiGiaoDich As System.Windows.Forms.Label
    Public WithEvents txtNguoiGiaoDich As System.Windows.Forms.TextBox
    Friend WithEvents lblWebSite As System.Windows.Forms.Label
    Public WithEvents txtWebSite As System.Windows.Forms.TextBox
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Public WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblStore1 As System.Windows.Forms.Label
    Public WithEvents txtStore1 As System.Windows.Forms.TextBox
    Friend WithEvents lblStore2 As System.Windows.Forms.Label
    Public WithEvents txtStore2 As System.Windows.Forms.TextBox
    Friend WithEvents lblStore3 As System.Windows.Forms.Label
    Public WithEvents txtStore3 As System.Windows.Forms.TextBox
    Friend WithEvents lblStore4 As System.Windows.Forms.Label
    Public WithEvents txtStore4 As System.Windows.Forms.TextBox
    Public WithEvents txtGeoCode As System.Windows.Forms.TextBox
    Friend WithEvents lblGeoCode As System.Windows.Forms.Label
End Class
