Partial Class frmDonGiaVatTu
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblVatTu As System.Windows.Forms.Label
    Public WithEvents cboVatTu As System.Windows.Forms.ComboBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblDonGiaNhap As System.Windows.Forms.Label
    Public WithEvents txtDonGiaNhap As System.Windows.Forms.TextBox
    Friend WithEvents lblDonGiaXuat As System.Windows.Forms.Label
    Public WithEvents txtDonGiaXuat As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.lblVatTu = New System.Windows.Forms.Label()
        Me.cboVatTu = New System.Windows.Forms.ComboBox()
        Me.lblNgayThang = New System.Windows.Forms.Label()
        Me.txtNgayThang = New System.Windows.Forms.TextBox()
        Me.lblDonGiaNhap = New System.Windows.Forms.Label()
        Me.txtDonGiaNhap = New System.Windows.Forms.TextBox()
        Me.lblDonGiaXuat = New System.Windows.Forms.Label()
        Me.txtDonGiaXuat = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.lblVatTu.Location = New System.Drawing.Point(8, 12)
        Me.lblVatTu.Size = New System.Drawing.Size(80, 16)
        Me.lblVatTu.Name = "lblVatTu"
        Me.lblVatTu.Text = "Vật tư:"
        Me.cboVatTu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVatTu.Location = New System.Drawing.Point(96, 8)
        Me.cboVatTu.Size = New System.Drawing.Size(256, 21)
        Me.cboVatTu.Name = "cboVatTu"
        Me.cboVatTu.TabIndex = 0
        Me.lblNgayThang.Location = New System.Drawing.Point(8, 40)
        Me.lblNgayThang.Size = New System.Drawing.Size(80, 16)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Text = "Ngày tháng:"
        Me.txtNgayThang.Location = New System.Drawing.Point(96, 36)
        Me.txtNgayThang.Size = New System.Drawing.Size(100, 20)
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.TabIndex = 1
        Me.lblDonGiaNhap.Location = New System.Drawing.Point(8, 68)
        Me.lblDonGiaNhap.Size = New System.Drawing.Size(80, 16)
        Me.lblDonGiaNhap.Name = "lblDonGiaNhap"
        Me.lblDonGiaNhap.Text = "Giá nhập:"
        Me.txtDonGiaNhap.Location = New System.Drawing.Point(96, 64)
        Me.txtDonGiaNhap.Size = New System.Drawing.Size(100, 20)
        Me.txtDonGiaNhap.Name = "txtDonGiaNhap"
        Me.txtDonGiaNhap.TabIndex = 2
        Me.lblDonGiaXuat.Location = New System.Drawing.Point(8, 96)
        Me.lblDonGiaXuat.Size = New System.Drawing.Size(80, 16)
        Me.lblDonGiaXuat.Name = "lblDonGiaXuat"
        Me.lblDonGiaXuat.Text = "Giá xuất:"
        Me.txtDonGiaXuat.Location = New System.Drawing.Point(96, 92)
        Me.txtDonGiaXuat.Size = New System.Drawing.Size(100, 20)
        Me.txtDonGiaXuat.Name = "txtDonGiaXuat"
        Me.txtDonGiaXuat.TabIndex = 3
        Me.lblGhiChu.Location = New System.Drawing.Point(8, 124)
        Me.lblGhiChu.Size = New System.Drawing.Size(80, 16)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Text = "Ghi chú:"
        Me.txtGhiChu.Location = New System.Drawing.Point(96, 120)
        Me.txtGhiChu.Size = New System.Drawing.Size(256, 20)
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.TabIndex = 4
        Me.cmdOk.Location = New System.Drawing.Point(120, 156)
        Me.cmdOk.Size = New System.Drawing.Size(75, 26)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Text = "&Nhận"
        Me.cmdOk.TabIndex = 5
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(199, 156)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 26)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Text = "&Bỏ qua"
        Me.cmdCancel.TabIndex = 6
        Me.cmdNone.Location = New System.Drawing.Point(278, 156)
        Me.cmdNone.Size = New System.Drawing.Size(75, 26)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Text = "&Dừng"
        Me.cmdNone.TabIndex = 7
        Me.AcceptButton = Me.cmdOk
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(362, 192)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblVatTu, Me.cboVatTu, Me.lblNgayThang, Me.txtNgayThang, _
            Me.lblDonGiaNhap, Me.txtDonGiaNhap, Me.lblDonGiaXuat, Me.txtDonGiaXuat, Me.lblGhiChu, Me.txtGhiChu, _
            Me.cmdOk, Me.cmdCancel, Me.cmdNone})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "frmDonGiaVatTu"
        Me.Text = "Đơn giá vật tư"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
