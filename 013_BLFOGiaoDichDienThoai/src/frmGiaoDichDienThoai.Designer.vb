Partial Friend Class frmGiaoDichDienThoai
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblPhong As System.Windows.Forms.Label
    Public WithEvents txtPhong As System.Windows.Forms.TextBox
    Friend WithEvents lblMayLe1 As System.Windows.Forms.Label
    Public WithEvents txtMayLe1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMayLe2 As System.Windows.Forms.Label
    Public WithEvents txtMayLe2 As System.Windows.Forms.TextBox
    Friend WithEvents lblTrungKe As System.Windows.Forms.Label
    Public WithEvents txtTrungKe As System.Windows.Forms.TextBox
    Friend WithEvents lblSoDuocGoi As System.Windows.Forms.Label
    Public WithEvents txtSoDuocGoi As System.Windows.Forms.TextBox
    Friend WithEvents lblBatDau As System.Windows.Forms.Label
    Public WithEvents txtBatDau As System.Windows.Forms.TextBox
    Friend WithEvents lblKetThuc As System.Windows.Forms.Label
    Public WithEvents txtKetThuc As System.Windows.Forms.TextBox
    Friend WithEvents lblDuration As System.Windows.Forms.Label
    Public WithEvents txtDuration As System.Windows.Forms.TextBox
    Friend WithEvents lblMaDonGia As System.Windows.Forms.Label
    Public WithEvents txtMaDonGia As System.Windows.Forms.TextBox
    Friend WithEvents lblDonGia As System.Windows.Forms.Label
    Public WithEvents txtDonGia As System.Windows.Forms.TextBox
    Friend WithEvents lblThanhTien As System.Windows.Forms.Label
    Public WithEvents txtThanhTien As System.Windows.Forms.TextBox
    Friend WithEvents lblTyleGiamTru As System.Windows.Forms.Label
    Public WithEvents txtTyleGiamTru As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTienGiamTru As System.Windows.Forms.Label
    Public WithEvents txtSoTienGiamTru As System.Windows.Forms.TextBox
    Friend WithEvents lblTongSoTien As System.Windows.Forms.Label
    Public WithEvents txtTongSoTien As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblPhong = New System.Windows.Forms.Label
        Me.txtPhong = New System.Windows.Forms.TextBox
        Me.lblMayLe1 = New System.Windows.Forms.Label
        Me.txtMayLe1 = New System.Windows.Forms.TextBox
        Me.lblMayLe2 = New System.Windows.Forms.Label
        Me.txtMayLe2 = New System.Windows.Forms.TextBox
        Me.lblTrungKe = New System.Windows.Forms.Label
        Me.txtTrungKe = New System.Windows.Forms.TextBox
        Me.lblSoDuocGoi = New System.Windows.Forms.Label
        Me.txtSoDuocGoi = New System.Windows.Forms.TextBox
        Me.lblBatDau = New System.Windows.Forms.Label
        Me.txtBatDau = New System.Windows.Forms.TextBox
        Me.lblKetThuc = New System.Windows.Forms.Label
        Me.txtKetThuc = New System.Windows.Forms.TextBox
        Me.lblDuration = New System.Windows.Forms.Label
        Me.txtDuration = New System.Windows.Forms.TextBox
        Me.lblMaDonGia = New System.Windows.Forms.Label
        Me.txtMaDonGia = New System.Windows.Forms.TextBox
        Me.lblDonGia = New System.Windows.Forms.Label
        Me.txtDonGia = New System.Windows.Forms.TextBox
        Me.lblThanhTien = New System.Windows.Forms.Label
        Me.txtThanhTien = New System.Windows.Forms.TextBox
        Me.lblTyleGiamTru = New System.Windows.Forms.Label
        Me.txtTyleGiamTru = New System.Windows.Forms.TextBox
        Me.lblSoTienGiamTru = New System.Windows.Forms.Label
        Me.txtSoTienGiamTru = New System.Windows.Forms.TextBox
        Me.lblTongSoTien = New System.Windows.Forms.Label
        Me.txtTongSoTien = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(452, 147)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Bá qua"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(373, 147)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&NhËn"
        '
        'cmdNone
        '
        Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNone.Location = New System.Drawing.Point(510, 147)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.Text = "&Dõng"
        '
        'cmdPrint
        '
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(100, 147)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.Text = "&In"
        '
        'lblPhong
        '
        Me.lblPhong.AutoSize = True
        Me.lblPhong.Location = New System.Drawing.Point(37, 42)
        Me.lblPhong.Name = "lblPhong"
        Me.lblPhong.Size = New System.Drawing.Size(87, 19)
        Me.lblPhong.Text = "lblPhong"
        '
        'txtPhong
        '
        Me.txtPhong.Location = New System.Drawing.Point(147, 40)
        Me.txtPhong.MaxLength = 30
        Me.txtPhong.Name = "txtPhong"
        Me.txtPhong.Size = New System.Drawing.Size(116, 23)
        Me.txtPhong.TabIndex = 2
        Me.txtPhong.Text = "txtPhong"
        Me.txtPhong.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMayLe1
        '
        Me.lblMayLe1.AutoSize = True
        Me.lblMayLe1.Location = New System.Drawing.Point(37, 42)
        Me.lblMayLe1.Name = "lblMayLe1"
        Me.lblMayLe1.Size = New System.Drawing.Size(87, 19)
        Me.lblMayLe1.Text = "lblMayLe1"
        '
        'txtMayLe1
        '
        Me.txtMayLe1.Location = New System.Drawing.Point(147, 40)
        Me.txtMayLe1.MaxLength = 5
        Me.txtMayLe1.Name = "txtMayLe1"
        Me.txtMayLe1.Size = New System.Drawing.Size(116, 23)
        Me.txtMayLe1.TabIndex = 3
        Me.txtMayLe1.Text = "txtMayLe1"
        '
        'lblMayLe2
        '
        Me.lblMayLe2.AutoSize = True
        Me.lblMayLe2.Location = New System.Drawing.Point(37, 42)
        Me.lblMayLe2.Name = "lblMayLe2"
        Me.lblMayLe2.Size = New System.Drawing.Size(87, 19)
        Me.lblMayLe2.Text = "lblMayLe2"
        '
        'txtMayLe2
        '
        Me.txtMayLe2.Location = New System.Drawing.Point(147, 40)
        Me.txtMayLe2.MaxLength = 5
        Me.txtMayLe2.Name = "txtMayLe2"
        Me.txtMayLe2.Size = New System.Drawing.Size(116, 23)
        Me.txtMayLe2.TabIndex = 4
        Me.txtMayLe2.Text = "txtMayLe2"
        '
        'lblTrungKe
        '
        Me.lblTrungKe.AutoSize = True
        Me.lblTrungKe.Location = New System.Drawing.Point(37, 42)
        Me.lblTrungKe.Name = "lblTrungKe"
        Me.lblTrungKe.Size = New System.Drawing.Size(87, 19)
        Me.lblTrungKe.Text = "lblTrungKe"
        '
        'txtTrungKe
        '
        Me.txtTrungKe.Location = New System.Drawing.Point(147, 40)
        Me.txtTrungKe.MaxLength = 30
        Me.txtTrungKe.Name = "txtTrungKe"
        Me.txtTrungKe.Size = New System.Drawing.Size(116, 23)
        Me.txtTrungKe.TabIndex = 5
        Me.txtTrungKe.Text = "txtTrungKe"
        Me.txtTrungKe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSoDuocGoi
        '
        Me.lblSoDuocGoi.AutoSize = True
        Me.lblSoDuocGoi.Location = New System.Drawing.Point(37, 42)
        Me.lblSoDuocGoi.Name = "lblSoDuocGoi"
        Me.lblSoDuocGoi.Size = New System.Drawing.Size(87, 19)
        Me.lblSoDuocGoi.Text = "lblSoDuocGoi"
        '
        'txtSoDuocGoi
        '
        Me.txtSoDuocGoi.Location = New System.Drawing.Point(147, 40)
        Me.txtSoDuocGoi.MaxLength = 20
        Me.txtSoDuocGoi.Name = "txtSoDuocGoi"
        Me.txtSoDuocGoi.Size = New System.Drawing.Size(116, 23)
        Me.txtSoDuocGoi.TabIndex = 6
        Me.txtSoDuocGoi.Text = "txtSoDuocGoi"
        '
        'lblBatDau
        '
        Me.lblBatDau.AutoSize = True
        Me.lblBatDau.Location = New System.Drawing.Point(37, 42)
        Me.lblBatDau.Name = "lblBatDau"
        Me.lblBatDau.Size = New System.Drawing.Size(87, 19)
        Me.lblBatDau.Text = "lblBatDau"
        '
        'txtBatDau
        '
        Me.txtBatDau.Location = New System.Drawing.Point(147, 40)
        Me.txtBatDau.MaxLength = 15
        Me.txtBatDau.Name = "txtBatDau"
        Me.txtBatDau.Size = New System.Drawing.Size(116, 23)
        Me.txtBatDau.TabIndex = 7
        Me.txtBatDau.Text = "txtBatDau"
        '
        'lblKetThuc
        '
        Me.lblKetThuc.AutoSize = True
        Me.lblKetThuc.Location = New System.Drawing.Point(37, 42)
        Me.lblKetThuc.Name = "lblKetThuc"
        Me.lblKetThuc.Size = New System.Drawing.Size(87, 19)
        Me.lblKetThuc.Text = "lblKetThuc"
        '
        'txtKetThuc
        '
        Me.txtKetThuc.Location = New System.Drawing.Point(147, 40)
        Me.txtKetThuc.MaxLength = 15
        Me.txtKetThuc.Name = "txtKetThuc"
        Me.txtKetThuc.Size = New System.Drawing.Size(116, 23)
        Me.txtKetThuc.TabIndex = 8
        Me.txtKetThuc.Text = "txtKetThuc"
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.Location = New System.Drawing.Point(37, 42)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(87, 19)
        Me.lblDuration.Text = "lblDuration"
        '
        'txtDuration
        '
        Me.txtDuration.Location = New System.Drawing.Point(147, 40)
        Me.txtDuration.MaxLength = 30
        Me.txtDuration.Name = "txtDuration"
        Me.txtDuration.Size = New System.Drawing.Size(116, 23)
        Me.txtDuration.TabIndex = 9
        Me.txtDuration.Text = "txtDuration"
        Me.txtDuration.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblMaDonGia
        '
        Me.lblMaDonGia.AutoSize = True
        Me.lblMaDonGia.Location = New System.Drawing.Point(37, 42)
        Me.lblMaDonGia.Name = "lblMaDonGia"
        Me.lblMaDonGia.Size = New System.Drawing.Size(87, 19)
        Me.lblMaDonGia.Text = "lblMaDonGia"
        '
        'txtMaDonGia
        '
        Me.txtMaDonGia.Location = New System.Drawing.Point(147, 40)
        Me.txtMaDonGia.MaxLength = 30
        Me.txtMaDonGia.Name = "txtMaDonGia"
        Me.txtMaDonGia.Size = New System.Drawing.Size(116, 23)
        Me.txtMaDonGia.TabIndex = 10
        Me.txtMaDonGia.Text = "txtMaDonGia"
        Me.txtMaDonGia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDonGia
        '
        Me.lblDonGia.AutoSize = True
        Me.lblDonGia.Location = New System.Drawing.Point(37, 42)
        Me.lblDonGia.Name = "lblDonGia"
        Me.lblDonGia.Size = New System.Drawing.Size(87, 19)
        Me.lblDonGia.Text = "lblDonGia"
        '
        'txtDonGia
        '
        Me.txtDonGia.Location = New System.Drawing.Point(147, 40)
        Me.txtDonGia.MaxLength = 30
        Me.txtDonGia.Name = "txtDonGia"
        Me.txtDonGia.Size = New System.Drawing.Size(116, 23)
        Me.txtDonGia.TabIndex = 11
        Me.txtDonGia.Text = "txtDonGia"
        Me.txtDonGia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThanhTien
        '
        Me.lblThanhTien.AutoSize = True
        Me.lblThanhTien.Location = New System.Drawing.Point(37, 42)
        Me.lblThanhTien.Name = "lblThanhTien"
        Me.lblThanhTien.Size = New System.Drawing.Size(87, 19)
        Me.lblThanhTien.Text = "lblThanhTien"
        '
        'txtThanhTien
        '
        Me.txtThanhTien.Location = New System.Drawing.Point(147, 40)
        Me.txtThanhTien.MaxLength = 30
        Me.txtThanhTien.Name = "txtThanhTien"
        Me.txtThanhTien.Size = New System.Drawing.Size(116, 23)
        Me.txtThanhTien.TabIndex = 12
        Me.txtThanhTien.Text = "txtThanhTien"
        Me.txtThanhTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTyleGiamTru
        '
        Me.lblTyleGiamTru.AutoSize = True
        Me.lblTyleGiamTru.Location = New System.Drawing.Point(37, 42)
        Me.lblTyleGiamTru.Name = "lblTyleGiamTru"
        Me.lblTyleGiamTru.Size = New System.Drawing.Size(87, 19)
        Me.lblTyleGiamTru.Text = "lblTyleGiamTru"
        '
        'txtTyleGiamTru
        '
        Me.txtTyleGiamTru.Location = New System.Drawing.Point(147, 40)
        Me.txtTyleGiamTru.MaxLength = 30
        Me.txtTyleGiamTru.Name = "txtTyleGiamTru"
        Me.txtTyleGiamTru.Size = New System.Drawing.Size(116, 23)
        Me.txtTyleGiamTru.TabIndex = 13
        Me.txtTyleGiamTru.Text = "txtTyleGiamTru"
        Me.txtTyleGiamTru.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSoTienGiamTru
        '
        Me.lblSoTienGiamTru.AutoSize = True
        Me.lblSoTienGiamTru.Location = New System.Drawing.Point(37, 42)
        Me.lblSoTienGiamTru.Name = "lblSoTienGiamTru"
        Me.lblSoTienGiamTru.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTienGiamTru.Text = "lblSoTienGiamTru"
        '
        'txtSoTienGiamTru
        '
        Me.txtSoTienGiamTru.Location = New System.Drawing.Point(147, 40)
        Me.txtSoTienGiamTru.MaxLength = 30
        Me.txtSoTienGiamTru.Name = "txtSoTienGiamTru"
        Me.txtSoTienGiamTru.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTienGiamTru.TabIndex = 14
        Me.txtSoTienGiamTru.Text = "txtSoTienGiamTru"
        Me.txtSoTienGiamTru.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTongSoTien
        '
        Me.lblTongSoTien.AutoSize = True
        Me.lblTongSoTien.Location = New System.Drawing.Point(37, 42)
        Me.lblTongSoTien.Name = "lblTongSoTien"
        Me.lblTongSoTien.Size = New System.Drawing.Size(87, 19)
        Me.lblTongSoTien.Text = "lblTongSoTien"
        '
        'txtTongSoTien
        '
        Me.txtTongSoTien.Location = New System.Drawing.Point(147, 40)
        Me.txtTongSoTien.MaxLength = 30
        Me.txtTongSoTien.Name = "txtTongSoTien"
        Me.txtTongSoTien.Size = New System.Drawing.Size(116, 23)
        Me.txtTongSoTien.TabIndex = 15
        Me.txtTongSoTien.Text = "txtTongSoTien"
        Me.txtTongSoTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmGiaoDichDienThoai
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 194)
        Me.Controls.Add(txtPhong)
        Me.Controls.Add(lblPhong)
        Me.Controls.Add(txtMayLe1)
        Me.Controls.Add(lblMayLe1)
        Me.Controls.Add(txtMayLe2)
        Me.Controls.Add(lblMayLe2)
        Me.Controls.Add(txtTrungKe)
        Me.Controls.Add(lblTrungKe)
        Me.Controls.Add(txtSoDuocGoi)
        Me.Controls.Add(lblSoDuocGoi)
        Me.Controls.Add(txtBatDau)
        Me.Controls.Add(lblBatDau)
        Me.Controls.Add(txtKetThuc)
        Me.Controls.Add(lblKetThuc)
        Me.Controls.Add(txtDuration)
        Me.Controls.Add(lblDuration)
        Me.Controls.Add(txtMaDonGia)
        Me.Controls.Add(lblMaDonGia)
        Me.Controls.Add(txtDonGia)
        Me.Controls.Add(lblDonGia)
        Me.Controls.Add(txtThanhTien)
        Me.Controls.Add(lblThanhTien)
        Me.Controls.Add(txtTyleGiamTru)
        Me.Controls.Add(lblTyleGiamTru)
        Me.Controls.Add(txtSoTienGiamTru)
        Me.Controls.Add(lblSoTienGiamTru)
        Me.Controls.Add(txtTongSoTien)
        Me.Controls.Add(lblTongSoTien)
        Me.Controls.Add(cmdCancel)
        Me.Controls.Add(cmdOk)
        Me.Controls.Add(cmdNone)
        Me.Controls.Add(cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGiaoDichDienThoai"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmGiaoDichDienThoai"
        Me.ResumeLayout(False)

    End Sub
End Class
