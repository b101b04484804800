Partial Class frmGiaoDichKhach
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Public WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Public WithEvents cboKhachHang As System.Windows.Forms.ComboBox
    Friend WithEvents lblTSTienPhong As System.Windows.Forms.Label
    Public WithEvents txtTSTienPhong As System.Windows.Forms.TextBox
    Friend WithEvents lblTSTienNhaHang As System.Windows.Forms.Label
    Public WithEvents txtTSTienNhaHang As System.Windows.Forms.TextBox
    Friend WithEvents lblTSTienKhac As System.Windows.Forms.Label
    Public WithEvents txtTSTienKhac As System.Windows.Forms.TextBox
    Friend WithEvents lblTSTienDienThoai As System.Windows.Forms.Label
    Public WithEvents txtTSTienDienThoai As System.Windows.Forms.TextBox
    Friend WithEvents lblTyLeGiam As System.Windows.Forms.Label
    Public WithEvents txtTyLeGiam As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTienGiam As System.Windows.Forms.Label
    Public WithEvents txtSoTienGiam As System.Windows.Forms.TextBox
    Friend WithEvents lblTongSoTien As System.Windows.Forms.Label
    Public WithEvents txtTongSoTien As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Public WithEvents lvChiTietGiayTo As System.Windows.Forms.ListView
    Friend WithEvents lblChiTietPhong As System.Windows.Forms.Label
    Public WithEvents lvChiTietPhong As System.Windows.Forms.ListView
    Friend WithEvents lblChiTietNhaHang As System.Windows.Forms.Label
    Public WithEvents lvChiTietNhaHang As System.Windows.Forms.ListView
    Friend WithEvents lblChiTietGiaoDichKhac As System.Windows.Forms.Label
    Public WithEvents lvChiTietGiaoDichKhac As System.Windows.Forms.ListView
    Friend WithEvents lblChiTietGiayTo As System.Windows.Forms.Label
    Public WithEvents txtMaKH As System.Windows.Forms.TextBox
    Public WithEvents cmdNewCustomer As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblSpell As System.Windows.Forms.Label
    Public WithEvents cmdShowCumtomer As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblMa = New System.Windows.Forms.Label
        Me.txtMa = New System.Windows.Forms.TextBox
        Me.lblNgayThang = New System.Windows.Forms.Label
        Me.txtNgayThang = New System.Windows.Forms.TextBox
        Me.cboKhachHang = New System.Windows.Forms.ComboBox
        Me.lblTSTienPhong = New System.Windows.Forms.Label
        Me.txtTSTienPhong = New System.Windows.Forms.TextBox
        Me.lblTSTienNhaHang = New System.Windows.Forms.Label
        Me.txtTSTienNhaHang = New System.Windows.Forms.TextBox
        Me.lblTSTienKhac = New System.Windows.Forms.Label
        Me.txtTSTienKhac = New System.Windows.Forms.TextBox
        Me.lblTSTienDienThoai = New System.Windows.Forms.Label
        Me.txtTSTienDienThoai = New System.Windows.Forms.TextBox
        Me.lblTyLeGiam = New System.Windows.Forms.Label
        Me.txtTyLeGiam = New System.Windows.Forms.TextBox
        Me.lblSoTienGiam = New System.Windows.Forms.Label
        Me.txtSoTienGiam = New System.Windows.Forms.TextBox
        Me.lblTongSoTien = New System.Windows.Forms.Label
        Me.txtTongSoTien = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.lblFlagType = New System.Windows.Forms.Label
        Me.txtFlagType = New System.Windows.Forms.TextBox
        Me.lblNguoiDung = New System.Windows.Forms.Label
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox
        Me.lblCapDo = New System.Windows.Forms.Label
        Me.txtCapDo = New System.Windows.Forms.TextBox
        Me.lblTGTN = New System.Windows.Forms.Label
        Me.txtTGTN = New System.Windows.Forms.TextBox
        Me.lblChiTietGiayTo = New System.Windows.Forms.Label
        Me.lvChiTietGiayTo = New System.Windows.Forms.ListView
        Me.lblChiTietPhong = New System.Windows.Forms.Label
        Me.lvChiTietPhong = New System.Windows.Forms.ListView
        Me.lblChiTietNhaHang = New System.Windows.Forms.Label
        Me.lvChiTietNhaHang = New System.Windows.Forms.ListView
        Me.lblChiTietGiaoDichKhac = New System.Windows.Forms.Label
        Me.lvChiTietGiaoDichKhac = New System.Windows.Forms.ListView
        Me.cmdNewCustomer = New System.Windows.Forms.Button
        Me.txtMaKH = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblSpell = New System.Windows.Forms.Label
        Me.cmdShowCumtomer = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(557, 455)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 18
        Me.cmdCancel.Text = "&Bỏ qua"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(470, 455)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 17
        Me.cmdOk.Text = "&Nhận"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(644, 455)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 19
        Me.cmdNone.Text = "&Dừng"
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(20, 453)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.TabIndex = 20
        Me.cmdPrint.Text = "&In"
        '
        'lblMa
        '
        Me.lblMa.AutoSize = True
        Me.lblMa.Location = New System.Drawing.Point(5, 6)
        Me.lblMa.Name = "lblMa"
        Me.lblMa.Size = New System.Drawing.Size(24, 19)
        Me.lblMa.TabIndex = 3
        Me.lblMa.Text = "Mã"
        '
        'txtMa
        '
        Me.txtMa.Location = New System.Drawing.Point(32, 4)
        Me.txtMa.MaxLength = 20
        Me.txtMa.Name = "txtMa"
        Me.txtMa.Size = New System.Drawing.Size(84, 23)
        Me.txtMa.TabIndex = 0
        Me.txtMa.Text = "txtMa"
        '
        'lblNgayThang
        '
        Me.lblNgayThang.AutoSize = True
        Me.lblNgayThang.Location = New System.Drawing.Point(120, 6)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Size = New System.Drawing.Size(75, 19)
        Me.lblNgayThang.TabIndex = 4
        Me.lblNgayThang.Text = "Ngày tháng"
        '
        'txtNgayThang
        '
        Me.txtNgayThang.Location = New System.Drawing.Point(200, 4)
        Me.txtNgayThang.MaxLength = 15
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.Size = New System.Drawing.Size(88, 23)
        Me.txtNgayThang.TabIndex = 1
        Me.txtNgayThang.Text = "txtNgayThang"
        '
        'cboKhachHang
        '
        Me.cboKhachHang.Location = New System.Drawing.Point(479, 4)
        Me.cboKhachHang.Name = "cboKhachHang"
        Me.cboKhachHang.Size = New System.Drawing.Size(210, 24)
        Me.cboKhachHang.TabIndex = 4
        '
        'lblTSTienPhong
        '
        Me.lblTSTienPhong.AutoSize = True
        Me.lblTSTienPhong.Location = New System.Drawing.Point(6, 339)
        Me.lblTSTienPhong.Name = "lblTSTienPhong"
        Me.lblTSTienPhong.Size = New System.Drawing.Size(74, 19)
        Me.lblTSTienPhong.TabIndex = 6
        Me.lblTSTienPhong.Text = "Tiền phòng"
        '
        'txtTSTienPhong
        '
        Me.txtTSTienPhong.Location = New System.Drawing.Point(82, 334)
        Me.txtTSTienPhong.MaxLength = 30
        Me.txtTSTienPhong.Name = "txtTSTienPhong"
        Me.txtTSTienPhong.Size = New System.Drawing.Size(90, 23)
        Me.txtTSTienPhong.TabIndex = 9
        Me.txtTSTienPhong.Text = ""
        Me.txtTSTienPhong.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTSTienNhaHang
        '
        Me.lblTSTienNhaHang.AutoSize = True
        Me.lblTSTienNhaHang.Location = New System.Drawing.Point(176, 338)
        Me.lblTSTienNhaHang.Name = "lblTSTienNhaHang"
        Me.lblTSTienNhaHang.Size = New System.Drawing.Size(92, 19)
        Me.lblTSTienNhaHang.TabIndex = 7
        Me.lblTSTienNhaHang.Text = "Tiền nhà hàng"
        '
        'txtTSTienNhaHang
        '
        Me.txtTSTienNhaHang.Location = New System.Drawing.Point(272, 334)
        Me.txtTSTienNhaHang.MaxLength = 30
        Me.txtTSTienNhaHang.Name = "txtTSTienNhaHang"
        Me.txtTSTienNhaHang.Size = New System.Drawing.Size(82, 23)
        Me.txtTSTienNhaHang.TabIndex = 10
        Me.txtTSTienNhaHang.Text = "txtTSTienNhaHang"
        Me.txtTSTienNhaHang.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTSTienKhac
        '
        Me.lblTSTienKhac.AutoSize = True
        Me.lblTSTienKhac.Location = New System.Drawing.Point(538, 336)
        Me.lblTSTienKhac.Name = "lblTSTienKhac"
        Me.lblTSTienKhac.Size = New System.Drawing.Size(64, 19)
        Me.lblTSTienKhac.TabIndex = 8
        Me.lblTSTienKhac.Text = "Tiền khác"
        '
        'txtTSTienKhac
        '
        Me.txtTSTienKhac.Location = New System.Drawing.Point(608, 334)
        Me.txtTSTienKhac.MaxLength = 30
        Me.txtTSTienKhac.Name = "txtTSTienKhac"
        Me.txtTSTienKhac.Size = New System.Drawing.Size(116, 23)
        Me.txtTSTienKhac.TabIndex = 12
        Me.txtTSTienKhac.Text = "txtTSTienKhac"
        Me.txtTSTienKhac.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTSTienDienThoai
        '
        Me.lblTSTienDienThoai.AutoSize = True
        Me.lblTSTienDienThoai.Location = New System.Drawing.Point(372, 336)
        Me.lblTSTienDienThoai.Name = "lblTSTienDienThoai"
        Me.lblTSTienDienThoai.Size = New System.Drawing.Size(58, 19)
        Me.lblTSTienDienThoai.TabIndex = 9
        Me.lblTSTienDienThoai.Text = "Tiền Đ.T"
        '
        'txtTSTienDienThoai
        '
        Me.txtTSTienDienThoai.Location = New System.Drawing.Point(440, 334)
        Me.txtTSTienDienThoai.MaxLength = 30
        Me.txtTSTienDienThoai.Name = "txtTSTienDienThoai"
        Me.txtTSTienDienThoai.Size = New System.Drawing.Size(86, 23)
        Me.txtTSTienDienThoai.TabIndex = 11
        Me.txtTSTienDienThoai.Text = "txtTSTienDienThoai"
        Me.txtTSTienDienThoai.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTyLeGiam
        '
        Me.lblTyLeGiam.AutoSize = True
        Me.lblTyLeGiam.Location = New System.Drawing.Point(6, 364)
        Me.lblTyLeGiam.Name = "lblTyLeGiam"
        Me.lblTyLeGiam.Size = New System.Drawing.Size(113, 19)
        Me.lblTyLeGiam.TabIndex = 10
        Me.lblTyLeGiam.Text = "Tỷ lệ giảm trừ (%)"
        '
        'txtTyLeGiam
        '
        Me.txtTyLeGiam.Location = New System.Drawing.Point(126, 362)
        Me.txtTyLeGiam.MaxLength = 30
        Me.txtTyLeGiam.Name = "txtTyLeGiam"
        Me.txtTyLeGiam.Size = New System.Drawing.Size(86, 23)
        Me.txtTyLeGiam.TabIndex = 13
        Me.txtTyLeGiam.Text = "txtTyLeGiam"
        Me.txtTyLeGiam.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSoTienGiam
        '
        Me.lblSoTienGiam.AutoSize = True
        Me.lblSoTienGiam.Location = New System.Drawing.Point(218, 364)
        Me.lblSoTienGiam.Name = "lblSoTienGiam"
        Me.lblSoTienGiam.Size = New System.Drawing.Size(101, 19)
        Me.lblSoTienGiam.TabIndex = 11
        Me.lblSoTienGiam.Text = "Số tiền giảm trừ"
        '
        'txtSoTienGiam
        '
        Me.txtSoTienGiam.Location = New System.Drawing.Point(322, 362)
        Me.txtSoTienGiam.MaxLength = 30
        Me.txtSoTienGiam.Name = "txtSoTienGiam"
        Me.txtSoTienGiam.Size = New System.Drawing.Size(170, 23)
        Me.txtSoTienGiam.TabIndex = 14
        Me.txtSoTienGiam.Text = "txtSoTienGiam"
        Me.txtSoTienGiam.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTongSoTien
        '
        Me.lblTongSoTien.AutoSize = True
        Me.lblTongSoTien.Location = New System.Drawing.Point(498, 364)
        Me.lblTongSoTien.Name = "lblTongSoTien"
        Me.lblTongSoTien.Size = New System.Drawing.Size(107, 19)
        Me.lblTongSoTien.TabIndex = 12
        Me.lblTongSoTien.Text = "Tổng số thực thu"
        '
        'txtTongSoTien
        '
        Me.txtTongSoTien.Location = New System.Drawing.Point(608, 362)
        Me.txtTongSoTien.MaxLength = 30
        Me.txtTongSoTien.Name = "txtTongSoTien"
        Me.txtTongSoTien.Size = New System.Drawing.Size(116, 23)
        Me.txtTongSoTien.TabIndex = 15
        Me.txtTongSoTien.Text = "txtTongSoTien"
        Me.txtTongSoTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(6, 419)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(52, 19)
        Me.lblGhiChu.TabIndex = 13
        Me.lblGhiChu.Text = "Ghi chú"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(64, 411)
        Me.txtGhiChu.MaxLength = 150
        Me.txtGhiChu.Multiline = True
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(660, 36)
        Me.txtGhiChu.TabIndex = 16
        Me.txtGhiChu.Text = "txtGhiChu"
        '
        'lblFlagType
        '
        Me.lblFlagType.AutoSize = True
        Me.lblFlagType.Enabled = False
        Me.lblFlagType.Location = New System.Drawing.Point(130, 456)
        Me.lblFlagType.Name = "lblFlagType"
        Me.lblFlagType.Size = New System.Drawing.Size(76, 19)
        Me.lblFlagType.TabIndex = 14
        Me.lblFlagType.Text = "lblFlagType"
        Me.lblFlagType.Visible = False
        '
        'txtFlagType
        '
        Me.txtFlagType.Enabled = False
        Me.txtFlagType.Location = New System.Drawing.Point(194, 450)
        Me.txtFlagType.MaxLength = 30
        Me.txtFlagType.Name = "txtFlagType"
        Me.txtFlagType.Size = New System.Drawing.Size(116, 23)
        Me.txtFlagType.TabIndex = 13
        Me.txtFlagType.Text = "txtFlagType"
        Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFlagType.Visible = False
        '
        'lblNguoiDung
        '
        Me.lblNguoiDung.AutoSize = True
        Me.lblNguoiDung.Enabled = False
        Me.lblNguoiDung.Location = New System.Drawing.Point(142, 450)
        Me.lblNguoiDung.Name = "lblNguoiDung"
        Me.lblNguoiDung.Size = New System.Drawing.Size(88, 19)
        Me.lblNguoiDung.TabIndex = 15
        Me.lblNguoiDung.Text = "lblNguoiDung"
        Me.lblNguoiDung.Visible = False
        '
        'cboNguoiDung
        '
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung.Enabled = False
        Me.cboNguoiDung.Location = New System.Drawing.Point(198, 452)
        Me.cboNguoiDung.Name = "cboNguoiDung"
        Me.cboNguoiDung.Size = New System.Drawing.Size(116, 24)
        Me.cboNguoiDung.TabIndex = 14
        Me.cboNguoiDung.Visible = False
        '
        'lblCapDo
        '
        Me.lblCapDo.AutoSize = True
        Me.lblCapDo.Enabled = False
        Me.lblCapDo.Location = New System.Drawing.Point(130, 456)
        Me.lblCapDo.Name = "lblCapDo"
        Me.lblCapDo.Size = New System.Drawing.Size(62, 19)
        Me.lblCapDo.TabIndex = 16
        Me.lblCapDo.Text = "lblCapDo"
        Me.lblCapDo.Visible = False
        '
        'txtCapDo
        '
        Me.txtCapDo.Enabled = False
        Me.txtCapDo.Location = New System.Drawing.Point(194, 450)
        Me.txtCapDo.MaxLength = 30
        Me.txtCapDo.Name = "txtCapDo"
        Me.txtCapDo.Size = New System.Drawing.Size(116, 23)
        Me.txtCapDo.TabIndex = 15
        Me.txtCapDo.Text = "txtCapDo"
        Me.txtCapDo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCapDo.Visible = False
        '
        'lblTGTN
        '
        Me.lblTGTN.AutoSize = True
        Me.lblTGTN.Enabled = False
        Me.lblTGTN.Location = New System.Drawing.Point(152, 452)
        Me.lblTGTN.Name = "lblTGTN"
        Me.lblTGTN.Size = New System.Drawing.Size(56, 19)
        Me.lblTGTN.TabIndex = 17
        Me.lblTGTN.Text = "lblTGTN"
        Me.lblTGTN.Visible = False
        '
        'txtTGTN
        '
        Me.txtTGTN.Enabled = False
        Me.txtTGTN.Location = New System.Drawing.Point(178, 452)
        Me.txtTGTN.MaxLength = 15
        Me.txtTGTN.Name = "txtTGTN"
        Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN.TabIndex = 16
        Me.txtTGTN.Text = "txtTGTN"
        Me.txtTGTN.Visible = False
        '
        'lblChiTietGiayTo
        '
        Me.lblChiTietGiayTo.AutoSize = True
        Me.lblChiTietGiayTo.ForeColor = System.Drawing.Color.Blue
        Me.lblChiTietGiayTo.Location = New System.Drawing.Point(5, 31)
        Me.lblChiTietGiayTo.Name = "lblChiTietGiayTo"
        Me.lblChiTietGiayTo.Size = New System.Drawing.Size(92, 19)
        Me.lblChiTietGiayTo.TabIndex = 18
        Me.lblChiTietGiayTo.Text = "Chi tiết giấy tờ"
        '
        'lvChiTietGiayTo
        '
        Me.lvChiTietGiayTo.FullRowSelect = True
        Me.lvChiTietGiayTo.GridLines = True
        Me.lvChiTietGiayTo.Location = New System.Drawing.Point(5, 51)
        Me.lvChiTietGiayTo.Name = "lvChiTietGiayTo"
        Me.lvChiTietGiayTo.Size = New System.Drawing.Size(356, 113)
        Me.lvChiTietGiayTo.TabIndex = 5
        Me.lvChiTietGiayTo.View = System.Windows.Forms.View.Details
        '
        'lblChiTietPhong
        '
        Me.lblChiTietPhong.AutoSize = True
        Me.lblChiTietPhong.ForeColor = System.Drawing.Color.Blue
        Me.lblChiTietPhong.Location = New System.Drawing.Point(5, 169)
        Me.lblChiTietPhong.Name = "lblChiTietPhong"
        Me.lblChiTietPhong.Size = New System.Drawing.Size(90, 19)
        Me.lblChiTietPhong.TabIndex = 19
        Me.lblChiTietPhong.Text = "Chi tiết phòng"
        '
        'lvChiTietPhong
        '
        Me.lvChiTietPhong.FullRowSelect = True
        Me.lvChiTietPhong.GridLines = True
        Me.lvChiTietPhong.Location = New System.Drawing.Point(5, 191)
        Me.lvChiTietPhong.Name = "lvChiTietPhong"
        Me.lvChiTietPhong.Size = New System.Drawing.Size(356, 135)
        Me.lvChiTietPhong.TabIndex = 8
        Me.lvChiTietPhong.View = System.Windows.Forms.View.Details
        '
        'lblChiTietNhaHang
        '
        Me.lblChiTietNhaHang.AutoSize = True
        Me.lblChiTietNhaHang.ForeColor = System.Drawing.Color.Blue
        Me.lblChiTietNhaHang.Location = New System.Drawing.Point(368, 169)
        Me.lblChiTietNhaHang.Name = "lblChiTietNhaHang"
        Me.lblChiTietNhaHang.Size = New System.Drawing.Size(108, 19)
        Me.lblChiTietNhaHang.TabIndex = 20
        Me.lblChiTietNhaHang.Text = "Chi tiết nhà hàng"
        '
        'lvChiTietNhaHang
        '
        Me.lvChiTietNhaHang.FullRowSelect = True
        Me.lvChiTietNhaHang.GridLines = True
        Me.lvChiTietNhaHang.Location = New System.Drawing.Point(368, 191)
        Me.lvChiTietNhaHang.Name = "lvChiTietNhaHang"
        Me.lvChiTietNhaHang.Size = New System.Drawing.Size(356, 135)
        Me.lvChiTietNhaHang.TabIndex = 7
        Me.lvChiTietNhaHang.View = System.Windows.Forms.View.Details
        '
        'lblChiTietGiaoDichKhac
        '
        Me.lblChiTietGiaoDichKhac.AutoSize = True
        Me.lblChiTietGiaoDichKhac.ForeColor = System.Drawing.Color.Blue
        Me.lblChiTietGiaoDichKhac.Location = New System.Drawing.Point(368, 31)
        Me.lblChiTietGiaoDichKhac.Name = "lblChiTietGiaoDichKhac"
        Me.lblChiTietGiaoDichKhac.Size = New System.Drawing.Size(80, 19)
        Me.lblChiTietGiaoDichKhac.TabIndex = 21
        Me.lblChiTietGiaoDichKhac.Text = "Chi tiết khác"
        '
        'lvChiTietGiaoDichKhac
        '
        Me.lvChiTietGiaoDichKhac.FullRowSelect = True
        Me.lvChiTietGiaoDichKhac.GridLines = True
        Me.lvChiTietGiaoDichKhac.Location = New System.Drawing.Point(368, 51)
        Me.lvChiTietGiaoDichKhac.Name = "lvChiTietGiaoDichKhac"
        Me.lvChiTietGiaoDichKhac.Size = New System.Drawing.Size(356, 113)
        Me.lvChiTietGiaoDichKhac.TabIndex = 6
        Me.lvChiTietGiaoDichKhac.View = System.Windows.Forms.View.Details
        '
        'cmdNewCustomer
        '
        Me.cmdNewCustomer.Location = New System.Drawing.Point(296, 4)
        Me.cmdNewCustomer.Name = "cmdNewCustomer"
        Me.cmdNewCustomer.Size = New System.Drawing.Size(88, 25)
        Me.cmdNewCustomer.TabIndex = 2
        Me.cmdNewCustomer.Text = "&Khách mới"
        '
        'txtMaKH
        '
        Me.txtMaKH.Location = New System.Drawing.Point(420, 4)
        Me.txtMaKH.MaxLength = 20
        Me.txtMaKH.Name = "txtMaKH"
        Me.txtMaKH.Size = New System.Drawing.Size(56, 23)
        Me.txtMaKH.TabIndex = 3
        Me.txtMaKH.Text = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(392, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 19)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Mã"
        '
        'lblSpell
        '
        Me.lblSpell.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpell.ForeColor = System.Drawing.Color.Blue
        Me.lblSpell.Location = New System.Drawing.Point(10, 388)
        Me.lblSpell.Name = "lblSpell"
        Me.lblSpell.Size = New System.Drawing.Size(714, 19)
        Me.lblSpell.TabIndex = 23
        Me.lblSpell.Text = "(#)"
        Me.lblSpell.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdShowCumtomer
        '
        Me.cmdShowCumtomer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdShowCumtomer.Location = New System.Drawing.Point(694, 4)
        Me.cmdShowCumtomer.Name = "cmdShowCumtomer"
        Me.cmdShowCumtomer.Size = New System.Drawing.Size(30, 24)
        Me.cmdShowCumtomer.TabIndex = 24
        Me.cmdShowCumtomer.Text = "..."
        '
        'frmGiaoDichKhach
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(728, 487)
        Me.Controls.Add(Me.cmdShowCumtomer)
        Me.Controls.Add(Me.lblSpell)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMaKH)
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtTSTienPhong)
        Me.Controls.Add(Me.lblTSTienPhong)
        Me.Controls.Add(Me.txtTSTienNhaHang)
        Me.Controls.Add(Me.lblTSTienNhaHang)
        Me.Controls.Add(Me.txtTSTienKhac)
        Me.Controls.Add(Me.lblTSTienKhac)
        Me.Controls.Add(Me.txtTSTienDienThoai)
        Me.Controls.Add(Me.lblTSTienDienThoai)
        Me.Controls.Add(Me.txtTyLeGiam)
        Me.Controls.Add(Me.lblTyLeGiam)
        Me.Controls.Add(Me.txtSoTienGiam)
        Me.Controls.Add(Me.lblSoTienGiam)
        Me.Controls.Add(Me.txtTongSoTien)
        Me.Controls.Add(Me.lblTongSoTien)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtFlagType)
        Me.Controls.Add(Me.lblFlagType)
        Me.Controls.Add(Me.lblNguoiDung)
        Me.Controls.Add(Me.txtCapDo)
        Me.Controls.Add(Me.lblCapDo)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.lblChiTietGiayTo)
        Me.Controls.Add(Me.lblChiTietPhong)
        Me.Controls.Add(Me.lblChiTietNhaHang)
        Me.Controls.Add(Me.lblChiTietGiaoDichKhac)
        Me.Controls.Add(Me.cmdNewCustomer)
        Me.Controls.Add(Me.cboKhachHang)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.lvChiTietGiayTo)
        Me.Controls.Add(Me.lvChiTietPhong)
        Me.Controls.Add(Me.lvChiTietNhaHang)
        Me.Controls.Add(Me.lvChiTietGiaoDichKhac)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGiaoDichKhach"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmGiaoDichKhach"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
