Partial Class frmGiaoDichPhong
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmdNone As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Friend WithEvents lblNgayThang As System.Windows.Forms.Label
	Friend WithEvents lblPhong As System.Windows.Forms.Label
	Public WithEvents cboPhong As System.Windows.Forms.ComboBox
	Friend WithEvents lblNgayDat As System.Windows.Forms.Label
	Public WithEvents txtNgayDat As System.Windows.Forms.TextBox
	Friend WithEvents lblNgayTra As System.Windows.Forms.Label
	Public WithEvents txtNgayTra As System.Windows.Forms.TextBox
	Friend WithEvents lblDonGia As System.Windows.Forms.Label
	Public WithEvents txtDonGia As System.Windows.Forms.TextBox
	Friend WithEvents lblThanhTien As System.Windows.Forms.Label
	Public WithEvents txtThanhTien As System.Windows.Forms.TextBox
	Friend WithEvents lblTyLeGiamTru As System.Windows.Forms.Label
	Public WithEvents txtTyLeGiamTru As System.Windows.Forms.TextBox
	Friend WithEvents lblSoTienGiam As System.Windows.Forms.Label
	Public WithEvents txtSoTienGiam As System.Windows.Forms.TextBox
	Friend WithEvents lblTongSoTien As System.Windows.Forms.Label
	Public WithEvents txtTongSoTien As System.Windows.Forms.TextBox
	Friend WithEvents lblGhiChu As System.Windows.Forms.Label
	Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
	Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
	Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
	Friend WithEvents lblCapDo As System.Windows.Forms.Label
	Public WithEvents txtCapDo As System.Windows.Forms.TextBox
	Friend WithEvents lblTGTN As System.Windows.Forms.Label
	Public WithEvents txtTGTN As System.Windows.Forms.TextBox
	Friend WithEvents lblCacGiaoDichDienThoai As System.Windows.Forms.Label
	Public WithEvents lvCacGiaoDichDienThoai As System.Windows.Forms.ListView
	Friend WithEvents lblCacGiaoDichMiniBar As System.Windows.Forms.Label
	Public WithEvents lvCacGiaoDichMiniBar As System.Windows.Forms.ListView
	Friend WithEvents lblCacGiaoDichHHDVKhac As System.Windows.Forms.Label
	Public WithEvents lvCacGiaoDichHHDVKhac As System.Windows.Forms.ListView
	Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
	Public WithEvents txtSoPhong As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdNone = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.lblNgayThang = New System.Windows.Forms.Label
		Me.lblPhong = New System.Windows.Forms.Label
		Me.cboPhong = New System.Windows.Forms.ComboBox
		Me.lblNgayDat = New System.Windows.Forms.Label
		Me.txtNgayDat = New System.Windows.Forms.TextBox
		Me.lblNgayTra = New System.Windows.Forms.Label
		Me.txtNgayTra = New System.Windows.Forms.TextBox
		Me.lblDonGia = New System.Windows.Forms.Label
		Me.txtDonGia = New System.Windows.Forms.TextBox
		Me.lblThanhTien = New System.Windows.Forms.Label
		Me.txtThanhTien = New System.Windows.Forms.TextBox
		Me.lblTyLeGiamTru = New System.Windows.Forms.Label
		Me.txtTyLeGiamTru = New System.Windows.Forms.TextBox
		Me.lblSoTienGiam = New System.Windows.Forms.Label
		Me.txtSoTienGiam = New System.Windows.Forms.TextBox
		Me.lblTongSoTien = New System.Windows.Forms.Label
		Me.txtTongSoTien = New System.Windows.Forms.TextBox
		Me.lblGhiChu = New System.Windows.Forms.Label
		Me.txtGhiChu = New System.Windows.Forms.TextBox
		Me.lblNguoiDung = New System.Windows.Forms.Label
		Me.cboNguoiDung = New System.Windows.Forms.ComboBox
		Me.lblCapDo = New System.Windows.Forms.Label
		Me.txtCapDo = New System.Windows.Forms.TextBox
		Me.lblTGTN = New System.Windows.Forms.Label
		Me.txtTGTN = New System.Windows.Forms.TextBox
		Me.lblCacGiaoDichDienThoai = New System.Windows.Forms.Label
		Me.lvCacGiaoDichDienThoai = New System.Windows.Forms.ListView
		Me.lblCacGiaoDichMiniBar = New System.Windows.Forms.Label
		Me.lvCacGiaoDichMiniBar = New System.Windows.Forms.ListView
		Me.lblCacGiaoDichHHDVKhac = New System.Windows.Forms.Label
		Me.lvCacGiaoDichHHDVKhac = New System.Windows.Forms.ListView
		Me.txtNgayThang = New System.Windows.Forms.TextBox
		Me.txtSoPhong = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(515, 392)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
		Me.cmdCancel.TabIndex = 14
		Me.cmdCancel.Text = "&Bỏ qua"
		'
		'cmdOk
		'
		Me.cmdOk.Location = New System.Drawing.Point(426, 392)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.Size = New System.Drawing.Size(80, 25)
		Me.cmdOk.TabIndex = 13
		Me.cmdOk.Text = "&Nhận"
		'
		'cmdNone
		'
		Me.cmdNone.Location = New System.Drawing.Point(604, 392)
		Me.cmdNone.Name = "cmdNone"
		Me.cmdNone.Size = New System.Drawing.Size(80, 25)
		Me.cmdNone.TabIndex = 15
		Me.cmdNone.Text = "&Dừng"
		'
		'cmdPrint
		'
		Me.cmdPrint.Enabled = False
		Me.cmdPrint.Location = New System.Drawing.Point(36, 392)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
		Me.cmdPrint.TabIndex = 20
		Me.cmdPrint.Text = "&In"
		Me.cmdPrint.Visible = False
		'
		'lblNgayThang
		'
		Me.lblNgayThang.AutoSize = True
		Me.lblNgayThang.Location = New System.Drawing.Point(8, 7)
		Me.lblNgayThang.Name = "lblNgayThang"
		Me.lblNgayThang.Size = New System.Drawing.Size(75, 19)
		Me.lblNgayThang.TabIndex = 3
		Me.lblNgayThang.Text = "Ngày tháng"
		'
		'lblPhong
		'
		Me.lblPhong.AutoSize = True
		Me.lblPhong.Location = New System.Drawing.Point(220, 7)
		Me.lblPhong.Name = "lblPhong"
		Me.lblPhong.Size = New System.Drawing.Size(45, 19)
		Me.lblPhong.TabIndex = 4
		Me.lblPhong.Text = "Phòng"
		'
		'cboPhong
		'
		Me.cboPhong.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboPhong.Location = New System.Drawing.Point(240, 80)
		Me.cboPhong.Name = "cboPhong"
		Me.cboPhong.Size = New System.Drawing.Size(100, 24)
		Me.cboPhong.TabIndex = 3
		Me.cboPhong.Visible = False
		'
		'lblNgayDat
		'
		Me.lblNgayDat.AutoSize = True
		Me.lblNgayDat.Location = New System.Drawing.Point(327, 7)
		Me.lblNgayDat.Name = "lblNgayDat"
		Me.lblNgayDat.Size = New System.Drawing.Size(60, 19)
		Me.lblNgayDat.TabIndex = 5
		Me.lblNgayDat.Text = "Ngày đặt"
		'
		'txtNgayDat
		'
		Me.txtNgayDat.Location = New System.Drawing.Point(396, 5)
		Me.txtNgayDat.MaxLength = 15
		Me.txtNgayDat.Name = "txtNgayDat"
		Me.txtNgayDat.Size = New System.Drawing.Size(80, 23)
		Me.txtNgayDat.TabIndex = 2
		Me.txtNgayDat.Text = "txtNgayDat"
		'
		'lblNgayTra
		'
		Me.lblNgayTra.AutoSize = True
		Me.lblNgayTra.Location = New System.Drawing.Point(483, 7)
		Me.lblNgayTra.Name = "lblNgayTra"
		Me.lblNgayTra.Size = New System.Drawing.Size(57, 19)
		Me.lblNgayTra.TabIndex = 6
		Me.lblNgayTra.Text = "Ngày trả"
		'
		'txtNgayTra
		'
		Me.txtNgayTra.Location = New System.Drawing.Point(542, 5)
		Me.txtNgayTra.MaxLength = 15
		Me.txtNgayTra.Name = "txtNgayTra"
		Me.txtNgayTra.Size = New System.Drawing.Size(146, 23)
		Me.txtNgayTra.TabIndex = 3
		Me.txtNgayTra.Text = "txtNgayTra"
		'
		'lblDonGia
		'
		Me.lblDonGia.AutoSize = True
		Me.lblDonGia.Location = New System.Drawing.Point(8, 33)
		Me.lblDonGia.Name = "lblDonGia"
		Me.lblDonGia.Size = New System.Drawing.Size(52, 19)
		Me.lblDonGia.TabIndex = 7
		Me.lblDonGia.Text = "Đơn giá"
		'
		'txtDonGia
		'
		Me.txtDonGia.Location = New System.Drawing.Point(62, 31)
		Me.txtDonGia.MaxLength = 30
		Me.txtDonGia.Name = "txtDonGia"
		Me.txtDonGia.Size = New System.Drawing.Size(84, 23)
		Me.txtDonGia.TabIndex = 4
		Me.txtDonGia.Text = "txtDonGia"
		Me.txtDonGia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblThanhTien
		'
		Me.lblThanhTien.AutoSize = True
		Me.lblThanhTien.Location = New System.Drawing.Point(158, 32)
		Me.lblThanhTien.Name = "lblThanhTien"
		Me.lblThanhTien.Size = New System.Drawing.Size(70, 19)
		Me.lblThanhTien.TabIndex = 8
		Me.lblThanhTien.Text = "Thành tiền"
		'
		'txtThanhTien
		'
		Me.txtThanhTien.Location = New System.Drawing.Point(234, 32)
		Me.txtThanhTien.MaxLength = 30
		Me.txtThanhTien.Name = "txtThanhTien"
		Me.txtThanhTien.Size = New System.Drawing.Size(86, 23)
		Me.txtThanhTien.TabIndex = 5
		Me.txtThanhTien.Text = "txtThanhTien"
		Me.txtThanhTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblTyLeGiamTru
		'
		Me.lblTyLeGiamTru.AutoSize = True
		Me.lblTyLeGiamTru.Location = New System.Drawing.Point(327, 32)
		Me.lblTyLeGiamTru.Name = "lblTyLeGiamTru"
		Me.lblTyLeGiamTru.Size = New System.Drawing.Size(68, 19)
		Me.lblTyLeGiamTru.TabIndex = 9
		Me.lblTyLeGiamTru.Text = "Tỷ lệ giảm"
		'
		'txtTyLeGiamTru
		'
		Me.txtTyLeGiamTru.Location = New System.Drawing.Point(396, 31)
		Me.txtTyLeGiamTru.MaxLength = 30
		Me.txtTyLeGiamTru.Name = "txtTyLeGiamTru"
		Me.txtTyLeGiamTru.Size = New System.Drawing.Size(80, 23)
		Me.txtTyLeGiamTru.TabIndex = 6
		Me.txtTyLeGiamTru.Text = "txtTyLeGiamTru"
		Me.txtTyLeGiamTru.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblSoTienGiam
		'
		Me.lblSoTienGiam.AutoSize = True
		Me.lblSoTienGiam.Location = New System.Drawing.Point(486, 32)
		Me.lblSoTienGiam.Name = "lblSoTienGiam"
		Me.lblSoTienGiam.Size = New System.Drawing.Size(81, 19)
		Me.lblSoTienGiam.TabIndex = 10
		Me.lblSoTienGiam.Text = "Số tiền giảm"
		'
		'txtSoTienGiam
		'
		Me.txtSoTienGiam.Location = New System.Drawing.Point(578, 31)
		Me.txtSoTienGiam.MaxLength = 30
		Me.txtSoTienGiam.Name = "txtSoTienGiam"
		Me.txtSoTienGiam.Size = New System.Drawing.Size(110, 23)
		Me.txtSoTienGiam.TabIndex = 7
		Me.txtSoTienGiam.Text = ""
		Me.txtSoTienGiam.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblTongSoTien
		'
		Me.lblTongSoTien.AutoSize = True
		Me.lblTongSoTien.Location = New System.Drawing.Point(6, 59)
		Me.lblTongSoTien.Name = "lblTongSoTien"
		Me.lblTongSoTien.TabIndex = 11
		Me.lblTongSoTien.Text = "Số tiền thực thu"
		'
		'txtTongSoTien
		'
		Me.txtTongSoTien.Location = New System.Drawing.Point(108, 57)
		Me.txtTongSoTien.MaxLength = 30
		Me.txtTongSoTien.Name = "txtTongSoTien"
		Me.txtTongSoTien.Size = New System.Drawing.Size(116, 23)
		Me.txtTongSoTien.TabIndex = 8
		Me.txtTongSoTien.Text = "txtTongSoTien"
		Me.txtTongSoTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblGhiChu
		'
		Me.lblGhiChu.AutoSize = True
		Me.lblGhiChu.Location = New System.Drawing.Point(234, 59)
		Me.lblGhiChu.Name = "lblGhiChu"
		Me.lblGhiChu.Size = New System.Drawing.Size(52, 19)
		Me.lblGhiChu.TabIndex = 12
		Me.lblGhiChu.Text = "Ghi chú"
		'
		'txtGhiChu
		'
		Me.txtGhiChu.Location = New System.Drawing.Point(290, 57)
		Me.txtGhiChu.MaxLength = 100
		Me.txtGhiChu.Multiline = True
		Me.txtGhiChu.Name = "txtGhiChu"
		Me.txtGhiChu.Size = New System.Drawing.Size(396, 23)
		Me.txtGhiChu.TabIndex = 9
		Me.txtGhiChu.Text = "txtGhiChu"
		'
		'lblNguoiDung
		'
		Me.lblNguoiDung.AutoSize = True
		Me.lblNguoiDung.Enabled = False
		Me.lblNguoiDung.Location = New System.Drawing.Point(144, 394)
		Me.lblNguoiDung.Name = "lblNguoiDung"
		Me.lblNguoiDung.Size = New System.Drawing.Size(88, 19)
		Me.lblNguoiDung.TabIndex = 13
		Me.lblNguoiDung.Text = "lblNguoiDung"
		Me.lblNguoiDung.Visible = False
		'
		'cboNguoiDung
		'
		Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboNguoiDung.Enabled = False
		Me.cboNguoiDung.Location = New System.Drawing.Point(184, 398)
		Me.cboNguoiDung.Name = "cboNguoiDung"
		Me.cboNguoiDung.Size = New System.Drawing.Size(116, 24)
		Me.cboNguoiDung.TabIndex = 12
		Me.cboNguoiDung.Visible = False
		'
		'lblCapDo
		'
		Me.lblCapDo.AutoSize = True
		Me.lblCapDo.Enabled = False
		Me.lblCapDo.Location = New System.Drawing.Point(148, 396)
		Me.lblCapDo.Name = "lblCapDo"
		Me.lblCapDo.Size = New System.Drawing.Size(62, 19)
		Me.lblCapDo.TabIndex = 14
		Me.lblCapDo.Text = "lblCapDo"
		Me.lblCapDo.Visible = False
		'
		'txtCapDo
		'
		Me.txtCapDo.Enabled = False
		Me.txtCapDo.Location = New System.Drawing.Point(164, 394)
		Me.txtCapDo.MaxLength = 30
		Me.txtCapDo.Name = "txtCapDo"
		Me.txtCapDo.Size = New System.Drawing.Size(116, 23)
		Me.txtCapDo.TabIndex = 13
		Me.txtCapDo.Text = "txtCapDo"
		Me.txtCapDo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtCapDo.Visible = False
		'
		'lblTGTN
		'
		Me.lblTGTN.AutoSize = True
		Me.lblTGTN.Enabled = False
		Me.lblTGTN.Location = New System.Drawing.Point(156, 394)
		Me.lblTGTN.Name = "lblTGTN"
		Me.lblTGTN.Size = New System.Drawing.Size(56, 19)
		Me.lblTGTN.TabIndex = 15
		Me.lblTGTN.Text = "lblTGTN"
		Me.lblTGTN.Visible = False
		'
		'txtTGTN
		'
		Me.txtTGTN.Enabled = False
		Me.txtTGTN.Location = New System.Drawing.Point(204, 394)
		Me.txtTGTN.MaxLength = 15
		Me.txtTGTN.Name = "txtTGTN"
		Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
		Me.txtTGTN.TabIndex = 14
		Me.txtTGTN.Text = "txtTGTN"
		Me.txtTGTN.Visible = False
		'
		'lblCacGiaoDichDienThoai
		'
		Me.lblCacGiaoDichDienThoai.AutoSize = True
		Me.lblCacGiaoDichDienThoai.ForeColor = System.Drawing.Color.Blue
		Me.lblCacGiaoDichDienThoai.Location = New System.Drawing.Point(8, 240)
		Me.lblCacGiaoDichDienThoai.Name = "lblCacGiaoDichDienThoai"
		Me.lblCacGiaoDichDienThoai.Size = New System.Drawing.Size(119, 19)
		Me.lblCacGiaoDichDienThoai.TabIndex = 16
		Me.lblCacGiaoDichDienThoai.Text = "Sử dụng điện thoại"
		'
		'lvCacGiaoDichDienThoai
		'
		Me.lvCacGiaoDichDienThoai.FullRowSelect = True
		Me.lvCacGiaoDichDienThoai.GridLines = True
		Me.lvCacGiaoDichDienThoai.Location = New System.Drawing.Point(8, 260)
		Me.lvCacGiaoDichDienThoai.Name = "lvCacGiaoDichDienThoai"
		Me.lvCacGiaoDichDienThoai.Size = New System.Drawing.Size(676, 122)
		Me.lvCacGiaoDichDienThoai.TabIndex = 12
		Me.lvCacGiaoDichDienThoai.View = System.Windows.Forms.View.Details
		'
		'lblCacGiaoDichMiniBar
		'
		Me.lblCacGiaoDichMiniBar.AutoSize = True
		Me.lblCacGiaoDichMiniBar.ForeColor = System.Drawing.Color.Blue
		Me.lblCacGiaoDichMiniBar.Location = New System.Drawing.Point(8, 83)
		Me.lblCacGiaoDichMiniBar.Name = "lblCacGiaoDichMiniBar"
		Me.lblCacGiaoDichMiniBar.Size = New System.Drawing.Size(105, 19)
		Me.lblCacGiaoDichMiniBar.TabIndex = 17
		Me.lblCacGiaoDichMiniBar.Text = "Sử dụng minibar"
		'
		'lvCacGiaoDichMiniBar
		'
		Me.lvCacGiaoDichMiniBar.FullRowSelect = True
		Me.lvCacGiaoDichMiniBar.GridLines = True
		Me.lvCacGiaoDichMiniBar.Location = New System.Drawing.Point(8, 106)
		Me.lvCacGiaoDichMiniBar.Name = "lvCacGiaoDichMiniBar"
		Me.lvCacGiaoDichMiniBar.Size = New System.Drawing.Size(332, 126)
		Me.lvCacGiaoDichMiniBar.TabIndex = 10
		Me.lvCacGiaoDichMiniBar.View = System.Windows.Forms.View.Details
		'
		'lblCacGiaoDichHHDVKhac
		'
		Me.lblCacGiaoDichHHDVKhac.AutoSize = True
		Me.lblCacGiaoDichHHDVKhac.ForeColor = System.Drawing.Color.Blue
		Me.lblCacGiaoDichHHDVKhac.Location = New System.Drawing.Point(346, 83)
		Me.lblCacGiaoDichHHDVKhac.Name = "lblCacGiaoDichHHDVKhac"
		Me.lblCacGiaoDichHHDVKhac.Size = New System.Drawing.Size(161, 19)
		Me.lblCacGiaoDichHHDVKhac.TabIndex = 18
		Me.lblCacGiaoDichHHDVKhac.Text = "Sử dụng các dịch vụ khác"
		'
		'lvCacGiaoDichHHDVKhac
		'
		Me.lvCacGiaoDichHHDVKhac.FullRowSelect = True
		Me.lvCacGiaoDichHHDVKhac.GridLines = True
		Me.lvCacGiaoDichHHDVKhac.Location = New System.Drawing.Point(346, 106)
		Me.lvCacGiaoDichHHDVKhac.Name = "lvCacGiaoDichHHDVKhac"
		Me.lvCacGiaoDichHHDVKhac.Size = New System.Drawing.Size(340, 126)
		Me.lvCacGiaoDichHHDVKhac.TabIndex = 11
		Me.lvCacGiaoDichHHDVKhac.View = System.Windows.Forms.View.Details
		'
		'txtNgayThang
		'
		Me.txtNgayThang.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtNgayThang.Location = New System.Drawing.Point(88, 5)
		Me.txtNgayThang.MaxLength = 15
		Me.txtNgayThang.Name = "txtNgayThang"
		Me.txtNgayThang.Size = New System.Drawing.Size(126, 23)
		Me.txtNgayThang.TabIndex = 0
		Me.txtNgayThang.Text = "txtNgayThang"
		'
		'txtSoPhong
		'
		Me.txtSoPhong.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSoPhong.Location = New System.Drawing.Point(268, 5)
		Me.txtSoPhong.MaxLength = 15
		Me.txtSoPhong.Name = "txtSoPhong"
		Me.txtSoPhong.Size = New System.Drawing.Size(52, 23)
		Me.txtSoPhong.TabIndex = 1
		Me.txtSoPhong.Text = ""
		'
		'frmGiaoDichPhong
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.ClientSize = New System.Drawing.Size(692, 423)
		Me.Controls.Add(Me.txtSoPhong)
		Me.Controls.Add(Me.txtNgayThang)
		Me.Controls.Add(Me.lblNgayThang)
		Me.Controls.Add(Me.lblPhong)
		Me.Controls.Add(Me.txtNgayDat)
		Me.Controls.Add(Me.lblNgayDat)
		Me.Controls.Add(Me.txtNgayTra)
		Me.Controls.Add(Me.lblNgayTra)
		Me.Controls.Add(Me.txtDonGia)
		Me.Controls.Add(Me.lblDonGia)
		Me.Controls.Add(Me.txtThanhTien)
		Me.Controls.Add(Me.lblThanhTien)
		Me.Controls.Add(Me.txtTyLeGiamTru)
		Me.Controls.Add(Me.lblTyLeGiamTru)
		Me.Controls.Add(Me.txtSoTienGiam)
		Me.Controls.Add(Me.lblSoTienGiam)
		Me.Controls.Add(Me.txtTongSoTien)
		Me.Controls.Add(Me.lblTongSoTien)
		Me.Controls.Add(Me.txtGhiChu)
		Me.Controls.Add(Me.lblGhiChu)
		Me.Controls.Add(Me.lblNguoiDung)
		Me.Controls.Add(Me.txtCapDo)
		Me.Controls.Add(Me.lblCapDo)
		Me.Controls.Add(Me.txtTGTN)
		Me.Controls.Add(Me.lblTGTN)
		Me.Controls.Add(Me.lblCacGiaoDichDienThoai)
		Me.Controls.Add(Me.lblCacGiaoDichMiniBar)
		Me.Controls.Add(Me.lblCacGiaoDichHHDVKhac)
		Me.Controls.Add(Me.cboPhong)
		Me.Controls.Add(Me.cboNguoiDung)
		Me.Controls.Add(Me.lvCacGiaoDichDienThoai)
		Me.Controls.Add(Me.lvCacGiaoDichMiniBar)
		Me.Controls.Add(Me.lvCacGiaoDichHHDVKhac)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.cmdNone)
		Me.Controls.Add(Me.cmdPrint)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmGiaoDichPhong"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmGiaoDichPhong"
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
