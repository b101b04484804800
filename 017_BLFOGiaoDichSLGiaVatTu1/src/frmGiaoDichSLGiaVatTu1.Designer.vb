Partial Class frmGiaoDichSLGiaVatTu1
	Inherits System.Windows.Forms.Form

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
	Friend WithEvents lblNgayThang As System.Windows.Forms.Label
	Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
	Public WithEvents cboHangHoa As System.Windows.Forms.ComboBox
	Friend WithEvents lblSoLuong As System.Windows.Forms.Label
	Public WithEvents txtSoLuong As System.Windows.Forms.TextBox
	Friend WithEvents lblDonGia As System.Windows.Forms.Label
	Public WithEvents txtDonGia As System.Windows.Forms.TextBox
	Friend WithEvents lblThanhTien As System.Windows.Forms.Label
	Public WithEvents txtThanhTien As System.Windows.Forms.TextBox
	Friend WithEvents lblTyLeGiamTru As System.Windows.Forms.Label
	Public WithEvents txtTyLeGiamTru As System.Windows.Forms.TextBox
	Friend WithEvents lblSoTienGiamTru As System.Windows.Forms.Label
	Public WithEvents txtSoTienGiamTru As System.Windows.Forms.TextBox
	Friend WithEvents lblTongSoTien As System.Windows.Forms.Label
	Public WithEvents txtTongSoTien As System.Windows.Forms.TextBox
	Friend WithEvents lblGhiChu As System.Windows.Forms.Label
	Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
	Public WithEvents txtMa As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdNone = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.lblNgayThang = New System.Windows.Forms.Label
		Me.txtNgayThang = New System.Windows.Forms.TextBox
		Me.cboHangHoa = New System.Windows.Forms.ComboBox
		Me.lblSoLuong = New System.Windows.Forms.Label
		Me.txtSoLuong = New System.Windows.Forms.TextBox
		Me.lblDonGia = New System.Windows.Forms.Label
		Me.txtDonGia = New System.Windows.Forms.TextBox
		Me.lblThanhTien = New System.Windows.Forms.Label
		Me.txtThanhTien = New System.Windows.Forms.TextBox
		Me.lblTyLeGiamTru = New System.Windows.Forms.Label
		Me.txtTyLeGiamTru = New System.Windows.Forms.TextBox
		Me.lblSoTienGiamTru = New System.Windows.Forms.Label
		Me.txtSoTienGiamTru = New System.Windows.Forms.TextBox
		Me.lblTongSoTien = New System.Windows.Forms.Label
		Me.txtTongSoTien = New System.Windows.Forms.TextBox
		Me.lblGhiChu = New System.Windows.Forms.Label
		Me.txtGhiChu = New System.Windows.Forms.TextBox
		Me.txtMa = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(310, 176)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
		Me.cmdCancel.TabIndex = 11
		Me.cmdCancel.Text = "&Bỏ qua"
		'
		'cmdOk
		'
		Me.cmdOk.Location = New System.Drawing.Point(222, 176)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.Size = New System.Drawing.Size(80, 25)
		Me.cmdOk.TabIndex = 10
		Me.cmdOk.Text = "&Nhận"
		'
		'cmdNone
		'
		Me.cmdNone.Location = New System.Drawing.Point(400, 176)
		Me.cmdNone.Name = "cmdNone"
		Me.cmdNone.Size = New System.Drawing.Size(80, 25)
		Me.cmdNone.TabIndex = 12
		Me.cmdNone.Text = "&Dừng"
		'
		'cmdPrint
		'
		Me.cmdPrint.Location = New System.Drawing.Point(32, 224)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
		Me.cmdPrint.TabIndex = 13
		Me.cmdPrint.Text = "&In"
		'
		'lblNgayThang
		'
		Me.lblNgayThang.AutoSize = True
		Me.lblNgayThang.Location = New System.Drawing.Point(10, 34)
		Me.lblNgayThang.Name = "lblNgayThang"
		Me.lblNgayThang.Size = New System.Drawing.Size(75, 19)
		Me.lblNgayThang.TabIndex = 3
		Me.lblNgayThang.Text = "Ngày tháng"
		'
		'txtNgayThang
		'
		Me.txtNgayThang.Location = New System.Drawing.Point(90, 32)
		Me.txtNgayThang.MaxLength = 15
		Me.txtNgayThang.Name = "txtNgayThang"
		Me.txtNgayThang.Size = New System.Drawing.Size(92, 23)
		Me.txtNgayThang.TabIndex = 2
		Me.txtNgayThang.Text = "txtNgayThang"
		'
		'cboHangHoa
		'
		Me.cboHangHoa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboHangHoa.Location = New System.Drawing.Point(186, 4)
		Me.cboHangHoa.Name = "cboHangHoa"
		Me.cboHangHoa.Size = New System.Drawing.Size(294, 24)
		Me.cboHangHoa.TabIndex = 1
		'
		'lblSoLuong
		'
		Me.lblSoLuong.AutoSize = True
		Me.lblSoLuong.Location = New System.Drawing.Point(186, 34)
		Me.lblSoLuong.Name = "lblSoLuong"
		Me.lblSoLuong.Size = New System.Drawing.Size(59, 19)
		Me.lblSoLuong.TabIndex = 5
		Me.lblSoLuong.Text = "Số lượng"
		'
		'txtSoLuong
		'
		Me.txtSoLuong.Location = New System.Drawing.Point(252, 32)
		Me.txtSoLuong.MaxLength = 10
		Me.txtSoLuong.Name = "txtSoLuong"
		Me.txtSoLuong.Size = New System.Drawing.Size(72, 23)
		Me.txtSoLuong.TabIndex = 3
		Me.txtSoLuong.Text = "txtSoLuong"
		'
		'lblDonGia
		'
		Me.lblDonGia.AutoSize = True
		Me.lblDonGia.Location = New System.Drawing.Point(330, 34)
		Me.lblDonGia.Name = "lblDonGia"
		Me.lblDonGia.Size = New System.Drawing.Size(52, 19)
		Me.lblDonGia.TabIndex = 6
		Me.lblDonGia.Text = "Đơn giá"
		'
		'txtDonGia
		'
		Me.txtDonGia.Location = New System.Drawing.Point(386, 32)
		Me.txtDonGia.MaxLength = 30
		Me.txtDonGia.Name = "txtDonGia"
		Me.txtDonGia.Size = New System.Drawing.Size(94, 23)
		Me.txtDonGia.TabIndex = 4
		Me.txtDonGia.Text = "txtDonGia"
		Me.txtDonGia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblThanhTien
		'
		Me.lblThanhTien.AutoSize = True
		Me.lblThanhTien.Location = New System.Drawing.Point(10, 62)
		Me.lblThanhTien.Name = "lblThanhTien"
		Me.lblThanhTien.Size = New System.Drawing.Size(70, 19)
		Me.lblThanhTien.TabIndex = 7
		Me.lblThanhTien.Text = "Thành tiền"
		'
		'txtThanhTien
		'
		Me.txtThanhTien.Location = New System.Drawing.Point(90, 60)
		Me.txtThanhTien.MaxLength = 30
		Me.txtThanhTien.Name = "txtThanhTien"
		Me.txtThanhTien.Size = New System.Drawing.Size(92, 23)
		Me.txtThanhTien.TabIndex = 5
		Me.txtThanhTien.Text = "txtThanhTien"
		Me.txtThanhTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblTyLeGiamTru
		'
		Me.lblTyLeGiamTru.AutoSize = True
		Me.lblTyLeGiamTru.Location = New System.Drawing.Point(186, 62)
		Me.lblTyLeGiamTru.Name = "lblTyLeGiamTru"
		Me.lblTyLeGiamTru.Size = New System.Drawing.Size(122, 19)
		Me.lblTyLeGiamTru.TabIndex = 8
		Me.lblTyLeGiamTru.Text = "Tỷ lệ chiết khấu(%)"
		'
		'txtTyLeGiamTru
		'
		Me.txtTyLeGiamTru.Location = New System.Drawing.Point(314, 60)
		Me.txtTyLeGiamTru.MaxLength = 30
		Me.txtTyLeGiamTru.Name = "txtTyLeGiamTru"
		Me.txtTyLeGiamTru.Size = New System.Drawing.Size(166, 23)
		Me.txtTyLeGiamTru.TabIndex = 6
		Me.txtTyLeGiamTru.Text = "txtTyLeGiamTru"
		Me.txtTyLeGiamTru.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblSoTienGiamTru
		'
		Me.lblSoTienGiamTru.AutoSize = True
		Me.lblSoTienGiamTru.Location = New System.Drawing.Point(10, 91)
		Me.lblSoTienGiamTru.Name = "lblSoTienGiamTru"
		Me.lblSoTienGiamTru.Size = New System.Drawing.Size(114, 19)
		Me.lblSoTienGiamTru.TabIndex = 9
		Me.lblSoTienGiamTru.Text = "Số tiền chiết khấu"
		'
		'txtSoTienGiamTru
		'
		Me.txtSoTienGiamTru.Location = New System.Drawing.Point(137, 89)
		Me.txtSoTienGiamTru.MaxLength = 30
		Me.txtSoTienGiamTru.Name = "txtSoTienGiamTru"
		Me.txtSoTienGiamTru.Size = New System.Drawing.Size(108, 23)
		Me.txtSoTienGiamTru.TabIndex = 7
		Me.txtSoTienGiamTru.Text = "txtSoTienGiamTru"
		Me.txtSoTienGiamTru.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblTongSoTien
		'
		Me.lblTongSoTien.AutoSize = True
		Me.lblTongSoTien.Location = New System.Drawing.Point(252, 91)
		Me.lblTongSoTien.Name = "lblTongSoTien"
		Me.lblTongSoTien.TabIndex = 10
		Me.lblTongSoTien.Text = "Số tiền thực thu"
		'
		'txtTongSoTien
		'
		Me.txtTongSoTien.Location = New System.Drawing.Point(356, 89)
		Me.txtTongSoTien.MaxLength = 30
		Me.txtTongSoTien.Name = "txtTongSoTien"
		Me.txtTongSoTien.Size = New System.Drawing.Size(124, 23)
		Me.txtTongSoTien.TabIndex = 8
		Me.txtTongSoTien.Text = "txtTongSoTien"
		Me.txtTongSoTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblGhiChu
		'
		Me.lblGhiChu.AutoSize = True
		Me.lblGhiChu.Location = New System.Drawing.Point(10, 133)
		Me.lblGhiChu.Name = "lblGhiChu"
		Me.lblGhiChu.Size = New System.Drawing.Size(52, 19)
		Me.lblGhiChu.TabIndex = 11
		Me.lblGhiChu.Text = "Ghi chú"
		'
		'txtGhiChu
		'
		Me.txtGhiChu.Location = New System.Drawing.Point(90, 119)
		Me.txtGhiChu.MaxLength = 50
		Me.txtGhiChu.Multiline = True
		Me.txtGhiChu.Name = "txtGhiChu"
		Me.txtGhiChu.Size = New System.Drawing.Size(390, 47)
		Me.txtGhiChu.TabIndex = 9
		Me.txtGhiChu.Text = "txtGhiChu"
		'
		'txtMa
		'
		Me.txtMa.Location = New System.Drawing.Point(90, 4)
		Me.txtMa.MaxLength = 30
		Me.txtMa.Name = "txtMa"
		Me.txtMa.Size = New System.Drawing.Size(92, 23)
		Me.txtMa.TabIndex = 0
		Me.txtMa.Text = ""
		Me.txtMa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(10, 6)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(64, 19)
		Me.Label1.TabIndex = 18
		Me.Label1.Text = "Hàng hoá"
		'
		'frmGiaoDichSLGiaVatTu1
		'
		Me.AcceptButton = Me.cmdOk
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(486, 207)
		Me.Controls.Add(Me.txtMa)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.txtNgayThang)
		Me.Controls.Add(Me.lblNgayThang)
		Me.Controls.Add(Me.cboHangHoa)
		Me.Controls.Add(Me.txtSoLuong)
		Me.Controls.Add(Me.lblSoLuong)
		Me.Controls.Add(Me.txtDonGia)
		Me.Controls.Add(Me.lblDonGia)
		Me.Controls.Add(Me.txtThanhTien)
		Me.Controls.Add(Me.lblThanhTien)
		Me.Controls.Add(Me.txtTyLeGiamTru)
		Me.Controls.Add(Me.lblTyLeGiamTru)
		Me.Controls.Add(Me.txtSoTienGiamTru)
		Me.Controls.Add(Me.lblSoTienGiamTru)
		Me.Controls.Add(Me.txtTongSoTien)
		Me.Controls.Add(Me.lblTongSoTien)
		Me.Controls.Add(Me.txtGhiChu)
		Me.Controls.Add(Me.lblGhiChu)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.cmdNone)
		Me.Controls.Add(Me.cmdPrint)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmGiaoDichSLGiaVatTu1"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmGiaoDichSLGiaVatTu1"
		Me.ResumeLayout(False)

	End Sub

End Class
