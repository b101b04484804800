<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDinhMucSanPham
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblHangHoa As System.Windows.Forms.Label
    Friend WithEvents lblSoLuong As System.Windows.Forms.Label
    Public WithEvents txtSoLuong As System.Windows.Forms.TextBox
    Friend WithEvents lblDonGia As System.Windows.Forms.Label
    Public WithEvents txtDonGia As System.Windows.Forms.TextBox
    Friend WithEvents lblThanhTien As System.Windows.Forms.Label
    Public WithEvents txtThanhTien As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung2 As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTGTN2 As System.Windows.Forms.Label
    Public WithEvents txtTGTN2 As System.Windows.Forms.TextBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Public WithEvents cboHangHoa As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblHangHoa = New System.Windows.Forms.Label
        Me.cboHangHoa = New System.Windows.Forms.ComboBox
        Me.lblSoLuong = New System.Windows.Forms.Label
        Me.txtSoLuong = New System.Windows.Forms.TextBox
        Me.lblDonGia = New System.Windows.Forms.Label
        Me.txtDonGia = New System.Windows.Forms.TextBox
        Me.lblThanhTien = New System.Windows.Forms.Label
        Me.txtThanhTien = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.lblFlagType = New System.Windows.Forms.Label
        Me.txtFlagType = New System.Windows.Forms.TextBox
        Me.lblNguoiDung = New System.Windows.Forms.Label
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox
        Me.lblTGTN = New System.Windows.Forms.Label
        Me.txtTGTN = New System.Windows.Forms.TextBox
        Me.lblNguoiDung2 = New System.Windows.Forms.Label
        Me.cboNguoiDung2 = New System.Windows.Forms.ComboBox
        Me.lblTGTN2 = New System.Windows.Forms.Label
        Me.txtTGTN2 = New System.Windows.Forms.TextBox
        Me.lblCapDo = New System.Windows.Forms.Label
        Me.txtCapDo = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(375, 356)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Bá qua"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(290, 356)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&NhËn"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(460, 356)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 15
        Me.cmdNone.Text = "&Dõng"
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(100, 356)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.TabIndex = 16
        Me.cmdPrint.Text = "&In"
        '
        'lblHangHoa
        '
        Me.lblHangHoa.AutoSize = True
        Me.lblHangHoa.Location = New System.Drawing.Point(37, 14)
        Me.lblHangHoa.Name = "lblHangHoa"
        Me.lblHangHoa.Size = New System.Drawing.Size(42, 19)
        Me.lblHangHoa.TabIndex = 3
        Me.lblHangHoa.Text = "HangHoa"
        '
        'cboHangHoa
        '
        Me.cboHangHoa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHangHoa.Location = New System.Drawing.Point(147, 12)
        Me.cboHangHoa.Name = "cboHangHoa"
        Me.cboHangHoa.Size = New System.Drawing.Size(116, 24)
        Me.cboHangHoa.TabIndex = 2
        '
        'lblSoLuong
        '
        Me.lblSoLuong.AutoSize = True
        Me.lblSoLuong.Location = New System.Drawing.Point(37, 42)
        Me.lblSoLuong.Name = "lblSoLuong"
        Me.lblSoLuong.Size = New System.Drawing.Size(60, 19)
        Me.lblSoLuong.TabIndex = 4
        Me.lblSoLuong.Text = "SoLuong"
        '
        'txtSoLuong
        '
        Me.txtSoLuong.Location = New System.Drawing.Point(147, 40)
        Me.txtSoLuong.MaxLength = 30
        Me.txtSoLuong.Name = "txtSoLuong"
        Me.txtSoLuong.Size = New System.Drawing.Size(116, 23)
        Me.txtSoLuong.TabIndex = 3
        Me.txtSoLuong.Text = "txtSoLuong"
        Me.txtSoLuong.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDonGia
        '
        Me.lblDonGia.AutoSize = True
        Me.lblDonGia.Location = New System.Drawing.Point(37, 70)
        Me.lblDonGia.Name = "lblDonGia"
        Me.lblDonGia.Size = New System.Drawing.Size(52, 19)
        Me.lblDonGia.TabIndex = 5
        Me.lblDonGia.Text = "DonGia"
        '
        'txtDonGia
        '
        Me.txtDonGia.Location = New System.Drawing.Point(147, 68)
        Me.txtDonGia.MaxLength = 30
        Me.txtDonGia.Name = "txtDonGia"
        Me.txtDonGia.Size = New System.Drawing.Size(116, 23)
        Me.txtDonGia.TabIndex = 4
        Me.txtDonGia.Text = "txtDonGia"
        Me.txtDonGia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThanhTien
        '
        Me.lblThanhTien.AutoSize = True
        Me.lblThanhTien.Location = New System.Drawing.Point(37, 98)
        Me.lblThanhTien.Name = "lblThanhTien"
        Me.lblThanhTien.Size = New System.Drawing.Size(71, 19)
        Me.lblThanhTien.TabIndex = 6
        Me.lblThanhTien.Text = "ThanhTien"
        '
        'txtThanhTien
        '
        Me.txtThanhTien.Location = New System.Drawing.Point(147, 96)
        Me.txtThanhTien.MaxLength = 30
        Me.txtThanhTien.Name = "txtThanhTien"
        Me.txtThanhTien.Size = New System.Drawing.Size(116, 23)
        Me.txtThanhTien.TabIndex = 5
        Me.txtThanhTien.Text = "txtThanhTien"
        Me.txtThanhTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(37, 126)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(44, 19)
        Me.lblStatus.TabIndex = 7
        Me.lblStatus.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(147, 124)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtStatus.TabIndex = 6
        Me.txtStatus.Text = "txtStatus"
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFlagType
        '
        Me.lblFlagType.AutoSize = True
        Me.lblFlagType.Location = New System.Drawing.Point(37, 154)
        Me.lblFlagType.Name = "lblFlagType"
        Me.lblFlagType.Size = New System.Drawing.Size(62, 19)
        Me.lblFlagType.TabIndex = 8
        Me.lblFlagType.Text = "FlagType"
        '
        'txtFlagType
        '
        Me.txtFlagType.Location = New System.Drawing.Point(147, 152)
        Me.txtFlagType.MaxLength = 30
        Me.txtFlagType.Name = "txtFlagType"
        Me.txtFlagType.Size = New System.Drawing.Size(116, 23)
        Me.txtFlagType.TabIndex = 7
        Me.txtFlagType.Text = "txtFlagType"
        Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNguoiDung
        '
        Me.lblNguoiDung.AutoSize = True
        Me.lblNguoiDung.Location = New System.Drawing.Point(37, 182)
        Me.lblNguoiDung.Name = "lblNguoiDung"
        Me.lblNguoiDung.Size = New System.Drawing.Size(74, 19)
        Me.lblNguoiDung.TabIndex = 9
        Me.lblNguoiDung.Text = "NguoiDung"
        '
        'cboNguoiDung
        '
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung.Location = New System.Drawing.Point(147, 180)
        Me.cboNguoiDung.Name = "cboNguoiDung"
        Me.cboNguoiDung.Size = New System.Drawing.Size(116, 24)
        Me.cboNguoiDung.TabIndex = 8
        '
        'lblTGTN
        '
        Me.lblTGTN.AutoSize = True
        Me.lblTGTN.Location = New System.Drawing.Point(37, 210)
        Me.lblTGTN.Name = "lblTGTN"
        Me.lblTGTN.Size = New System.Drawing.Size(42, 19)
        Me.lblTGTN.TabIndex = 10
        Me.lblTGTN.Text = "TGTN"
        '
        'txtTGTN
        '
        Me.txtTGTN.Location = New System.Drawing.Point(147, 208)
        Me.txtTGTN.MaxLength = 15
        Me.txtTGTN.Name = "txtTGTN"
        Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN.TabIndex = 9
        Me.txtTGTN.Text = "txtTGTN"
        '
        'lblNguoiDung2
        '
        Me.lblNguoiDung2.AutoSize = True
        Me.lblNguoiDung2.Location = New System.Drawing.Point(37, 238)
        Me.lblNguoiDung2.Name = "lblNguoiDung2"
        Me.lblNguoiDung2.Size = New System.Drawing.Size(81, 19)
        Me.lblNguoiDung2.TabIndex = 11
        Me.lblNguoiDung2.Text = "NguoiDung2"
        '
        'cboNguoiDung2
        '
        Me.cboNguoiDung2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung2.Location = New System.Drawing.Point(147, 236)
        Me.cboNguoiDung2.Name = "cboNguoiDung2"
        Me.cboNguoiDung2.Size = New System.Drawing.Size(116, 24)
        Me.cboNguoiDung2.TabIndex = 10
        '
        'lblTGTN2
        '
        Me.lblTGTN2.AutoSize = True
        Me.lblTGTN2.Location = New System.Drawing.Point(37, 266)
        Me.lblTGTN2.Name = "lblTGTN2"
        Me.lblTGTN2.Size = New System.Drawing.Size(50, 19)
        Me.lblTGTN2.TabIndex = 12
        Me.lblTGTN2.Text = "TGTN2"
        '
        'txtTGTN2
        '
        Me.txtTGTN2.Location = New System.Drawing.Point(147, 264)
        Me.txtTGTN2.MaxLength = 15
        Me.txtTGTN2.Name = "txtTGTN2"
        Me.txtTGTN2.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN2.TabIndex = 11
        Me.txtTGTN2.Text = "txtTGTN2"
        '
        'lblCapDo
        '
        Me.lblCapDo.AutoSize = True
        Me.lblCapDo.Location = New System.Drawing.Point(37, 294)
        Me.lblCapDo.Name = "lblCapDo"
        Me.lblCapDo.Size = New System.Drawing.Size(48, 19)
        Me.lblCapDo.TabIndex = 13
        Me.lblCapDo.Text = "CapDo"
        '
        'txtCapDo
        '
        Me.txtCapDo.Location = New System.Drawing.Point(147, 292)
        Me.txtCapDo.MaxLength = 30
        Me.txtCapDo.Name = "txtCapDo"
        Me.txtCapDo.Size = New System.Drawing.Size(116, 23)
        Me.txtCapDo.TabIndex = 12
        Me.txtCapDo.Text = "txtCapDo"
        Me.txtCapDo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(37, 322)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(52, 19)
        Me.lblGhiChu.TabIndex = 14
        Me.lblGhiChu.Text = "GhiChu"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(147, 320)
        Me.txtGhiChu.MaxLength = 50
        Me.txtGhiChu.Multiline = True
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(116, 23)
        Me.txtGhiChu.TabIndex = 13
        Me.txtGhiChu.Text = "txtGhiChu"
        '
        'frmDinhMucSanPham
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(557, 393)
        Me.Controls.Add(Me.cboHangHoa)
        Me.Controls.Add(Me.lblHangHoa)
        Me.Controls.Add(Me.txtSoLuong)
        Me.Controls.Add(Me.lblSoLuong)
        Me.Controls.Add(Me.txtDonGia)
        Me.Controls.Add(Me.lblDonGia)
        Me.Controls.Add(Me.txtThanhTien)
        Me.Controls.Add(Me.lblThanhTien)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtFlagType)
        Me.Controls.Add(Me.lblFlagType)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.lblNguoiDung)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.cboNguoiDung2)
        Me.Controls.Add(Me.lblNguoiDung2)
        Me.Controls.Add(Me.txtTGTN2)
        Me.Controls.Add(Me.lblTGTN2)
        Me.Controls.Add(Me.txtCapDo)
        Me.Controls.Add(Me.lblCapDo)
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
        Me.Name = "frmDinhMucSanPham"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmDinhMucSanPham"
        Me.ResumeLayout(False)

    End Sub

End Class
