Partial Class frmChiTietSoLuongVatTu1
	Inherits System.Windows.Forms.Form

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

	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents txtMa As System.Windows.Forms.TextBox
	Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
	Friend WithEvents lblNgayThang As System.Windows.Forms.Label
	Public WithEvents cboHangHoa As System.Windows.Forms.ComboBox
	Friend WithEvents lblHangHoa As System.Windows.Forms.Label
	Public WithEvents txtSoLuong As System.Windows.Forms.TextBox
	Friend WithEvents lblSoLuong As System.Windows.Forms.Label
	Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
	Friend WithEvents lblGhiChu As System.Windows.Forms.Label
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmdNone As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.txtMa = New System.Windows.Forms.TextBox
		Me.txtNgayThang = New System.Windows.Forms.TextBox
		Me.lblNgayThang = New System.Windows.Forms.Label
		Me.cboHangHoa = New System.Windows.Forms.ComboBox
		Me.lblHangHoa = New System.Windows.Forms.Label
		Me.txtSoLuong = New System.Windows.Forms.TextBox
		Me.lblSoLuong = New System.Windows.Forms.Label
		Me.txtGhiChu = New System.Windows.Forms.TextBox
		Me.lblGhiChu = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdNone = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'cmdPrint
		'
		Me.cmdPrint.Enabled = False
		Me.cmdPrint.Location = New System.Drawing.Point(58, 192)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
		Me.cmdPrint.TabIndex = 8
		Me.cmdPrint.Text = "&In"
		Me.cmdPrint.Visible = False
		'
		'txtMa
		'
		Me.txtMa.Location = New System.Drawing.Point(88, 4)
		Me.txtMa.MaxLength = 30
		Me.txtMa.Name = "txtMa"
		Me.txtMa.Size = New System.Drawing.Size(84, 23)
		Me.txtMa.TabIndex = 0
		Me.txtMa.Text = ""
		Me.txtMa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtNgayThang
		'
		Me.txtNgayThang.Location = New System.Drawing.Point(88, 34)
		Me.txtNgayThang.MaxLength = 15
		Me.txtNgayThang.Name = "txtNgayThang"
		Me.txtNgayThang.Size = New System.Drawing.Size(136, 23)
		Me.txtNgayThang.TabIndex = 2
		Me.txtNgayThang.Text = "txtNgayThang"
		'
		'lblNgayThang
		'
		Me.lblNgayThang.AutoSize = True
		Me.lblNgayThang.Location = New System.Drawing.Point(6, 36)
		Me.lblNgayThang.Name = "lblNgayThang"
		Me.lblNgayThang.Size = New System.Drawing.Size(75, 19)
		Me.lblNgayThang.TabIndex = 13
		Me.lblNgayThang.Text = "Ngày tháng"
		'
		'cboHangHoa
		'
		Me.cboHangHoa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboHangHoa.Location = New System.Drawing.Point(176, 4)
		Me.cboHangHoa.Name = "cboHangHoa"
		Me.cboHangHoa.Size = New System.Drawing.Size(280, 24)
		Me.cboHangHoa.TabIndex = 1
		'
		'lblHangHoa
		'
		Me.lblHangHoa.AutoSize = True
		Me.lblHangHoa.Location = New System.Drawing.Point(6, 6)
		Me.lblHangHoa.Name = "lblHangHoa"
		Me.lblHangHoa.Size = New System.Drawing.Size(64, 19)
		Me.lblHangHoa.TabIndex = 15
		Me.lblHangHoa.Text = "Hàng hoá"
		'
		'txtSoLuong
		'
		Me.txtSoLuong.Location = New System.Drawing.Point(304, 34)
		Me.txtSoLuong.MaxLength = 10
		Me.txtSoLuong.Name = "txtSoLuong"
		Me.txtSoLuong.Size = New System.Drawing.Size(152, 23)
		Me.txtSoLuong.TabIndex = 3
		Me.txtSoLuong.Text = "txtSoLuong"
		'
		'lblSoLuong
		'
		Me.lblSoLuong.AutoSize = True
		Me.lblSoLuong.Location = New System.Drawing.Point(236, 36)
		Me.lblSoLuong.Name = "lblSoLuong"
		Me.lblSoLuong.Size = New System.Drawing.Size(59, 19)
		Me.lblSoLuong.TabIndex = 17
		Me.lblSoLuong.Text = "Số lượng"
		'
		'txtGhiChu
		'
		Me.txtGhiChu.Location = New System.Drawing.Point(88, 64)
		Me.txtGhiChu.MaxLength = 50
		Me.txtGhiChu.Multiline = True
		Me.txtGhiChu.Name = "txtGhiChu"
		Me.txtGhiChu.Size = New System.Drawing.Size(366, 40)
		Me.txtGhiChu.TabIndex = 4
		Me.txtGhiChu.Text = "txtGhiChu"
		'
		'lblGhiChu
		'
		Me.lblGhiChu.AutoSize = True
		Me.lblGhiChu.Location = New System.Drawing.Point(6, 75)
		Me.lblGhiChu.Name = "lblGhiChu"
		Me.lblGhiChu.Size = New System.Drawing.Size(52, 19)
		Me.lblGhiChu.TabIndex = 20
		Me.lblGhiChu.Text = "Ghi chú"
		'
		'cmdCancel
		'
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(287, 115)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
		Me.cmdCancel.TabIndex = 6
		Me.cmdCancel.Text = "&Bỏ qua"
		'
		'cmdOk
		'
		Me.cmdOk.Location = New System.Drawing.Point(199, 115)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.Size = New System.Drawing.Size(80, 25)
		Me.cmdOk.TabIndex = 5
		Me.cmdOk.Text = "&Nhận"
		'
		'cmdNone
		'
		Me.cmdNone.Location = New System.Drawing.Point(375, 115)
		Me.cmdNone.Name = "cmdNone"
		Me.cmdNone.Size = New System.Drawing.Size(80, 25)
		Me.cmdNone.TabIndex = 7
		Me.cmdNone.Text = "&Dừng"
		'
		'frmChiTietSoLuongVatTu1
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.ClientSize = New System.Drawing.Size(462, 149)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.cmdNone)
		Me.Controls.Add(Me.txtMa)
		Me.Controls.Add(Me.txtNgayThang)
		Me.Controls.Add(Me.lblNgayThang)
		Me.Controls.Add(Me.lblHangHoa)
		Me.Controls.Add(Me.txtSoLuong)
		Me.Controls.Add(Me.lblSoLuong)
		Me.Controls.Add(Me.txtGhiChu)
		Me.Controls.Add(Me.lblGhiChu)
		Me.Controls.Add(Me.cboHangHoa)
		Me.Controls.Add(Me.cmdPrint)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmChiTietSoLuongVatTu1"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Chi tiết số lượng vật tư 1"
		Me.ResumeLayout(False)

	End Sub
End Class
