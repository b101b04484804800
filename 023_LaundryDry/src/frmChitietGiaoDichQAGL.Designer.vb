Partial Class frmChiTietGiaoDichQAGL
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblHangHoa As System.Windows.Forms.Label
    Public WithEvents cboHangHoa As System.Windows.Forms.ComboBox
    Public WithEvents txtSoLuong As System.Windows.Forms.TextBox
    Friend WithEvents lblDonGia As System.Windows.Forms.Label
    Public WithEvents txtDonGia As System.Windows.Forms.TextBox
    Friend WithEvents lblThanhTien As System.Windows.Forms.Label
    Public WithEvents txtThanhTien As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents optLaundry As System.Windows.Forms.RadioButton
    Friend WithEvents optPressing As System.Windows.Forms.RadioButton
    Friend WithEvents optDry As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblHangHoa = New System.Windows.Forms.Label
        Me.cboHangHoa = New System.Windows.Forms.ComboBox
        Me.txtSoLuong = New System.Windows.Forms.TextBox
        Me.lblDonGia = New System.Windows.Forms.Label
        Me.txtDonGia = New System.Windows.Forms.TextBox
        Me.lblThanhTien = New System.Windows.Forms.Label
        Me.txtThanhTien = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtMa = New System.Windows.Forms.TextBox
        Me.optLaundry = New System.Windows.Forms.RadioButton
        Me.optDry = New System.Windows.Forms.RadioButton
        Me.optPressing = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(250, 100)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 13
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(160, 100)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 12
        Me.cmdOk.Text = "&OK"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(338, 100)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 14
        Me.cmdNone.Text = "&Done"
        '
        'cmdPrint
        '
        Me.cmdPrint.Enabled = False
        Me.cmdPrint.Location = New System.Drawing.Point(100, 147)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.TabIndex = 9
        Me.cmdPrint.Text = "&In"
        '
        'lblHangHoa
        '
        Me.lblHangHoa.AutoSize = True
        Me.lblHangHoa.Location = New System.Drawing.Point(6, 11)
        Me.lblHangHoa.Name = "lblHangHoa"
        Me.lblHangHoa.Size = New System.Drawing.Size(45, 19)
        Me.lblHangHoa.TabIndex = 0
        Me.lblHangHoa.Text = "Goods"
        '
        'cboHangHoa
        '
        Me.cboHangHoa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHangHoa.Location = New System.Drawing.Point(134, 8)
        Me.cboHangHoa.Name = "cboHangHoa"
        Me.cboHangHoa.Size = New System.Drawing.Size(286, 24)
        Me.cboHangHoa.TabIndex = 2
        '
        'txtSoLuong
        '
        Me.txtSoLuong.Location = New System.Drawing.Point(66, 70)
        Me.txtSoLuong.MaxLength = 30
        Me.txtSoLuong.Name = "txtSoLuong"
        Me.txtSoLuong.Size = New System.Drawing.Size(58, 23)
        Me.txtSoLuong.TabIndex = 7
        Me.txtSoLuong.Text = "txtSoLuong"
        Me.txtSoLuong.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDonGia
        '
        Me.lblDonGia.AutoSize = True
        Me.lblDonGia.Location = New System.Drawing.Point(132, 72)
        Me.lblDonGia.Name = "lblDonGia"
        Me.lblDonGia.Size = New System.Drawing.Size(64, 19)
        Me.lblDonGia.TabIndex = 8
        Me.lblDonGia.Text = "Unit Price"
        '
        'txtDonGia
        '
        Me.txtDonGia.Location = New System.Drawing.Point(198, 70)
        Me.txtDonGia.MaxLength = 30
        Me.txtDonGia.Name = "txtDonGia"
        Me.txtDonGia.Size = New System.Drawing.Size(62, 23)
        Me.txtDonGia.TabIndex = 9
        Me.txtDonGia.Text = "txtDonGia"
        Me.txtDonGia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThanhTien
        '
        Me.lblThanhTien.AutoSize = True
        Me.lblThanhTien.Location = New System.Drawing.Point(272, 72)
        Me.lblThanhTien.Name = "lblThanhTien"
        Me.lblThanhTien.Size = New System.Drawing.Size(52, 19)
        Me.lblThanhTien.TabIndex = 10
        Me.lblThanhTien.Text = "Amount"
        '
        'txtThanhTien
        '
        Me.txtThanhTien.Location = New System.Drawing.Point(332, 70)
        Me.txtThanhTien.MaxLength = 30
        Me.txtThanhTien.Name = "txtThanhTien"
        Me.txtThanhTien.Size = New System.Drawing.Size(86, 23)
        Me.txtThanhTien.TabIndex = 11
        Me.txtThanhTien.Text = "txtThanhTien"
        Me.txtThanhTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Enabled = False
        Me.lblStatus.Location = New System.Drawing.Point(204, 158)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(44, 19)
        Me.lblStatus.TabIndex = 7
        Me.lblStatus.Text = "Status"
        Me.lblStatus.Visible = False
        '
        'txtStatus
        '
        Me.txtStatus.Enabled = False
        Me.txtStatus.Location = New System.Drawing.Point(224, 152)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtStatus.TabIndex = 6
        Me.txtStatus.Text = "txtStatus"
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatus.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(4, 72)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 19)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "&Quantity"
        '
        'txtMa
        '
        Me.txtMa.Location = New System.Drawing.Point(68, 8)
        Me.txtMa.MaxLength = 30
        Me.txtMa.Name = "txtMa"
        Me.txtMa.Size = New System.Drawing.Size(58, 23)
        Me.txtMa.TabIndex = 1
        Me.txtMa.Text = ""
        Me.txtMa.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'optLaundry
        '
        Me.optLaundry.Enabled = False
        Me.optLaundry.Location = New System.Drawing.Point(68, 38)
        Me.optLaundry.Name = "optLaundry"
        Me.optLaundry.Size = New System.Drawing.Size(86, 20)
        Me.optLaundry.TabIndex = 3
        Me.optLaundry.Text = "Laundry"
        '
        'optDry
        '
        Me.optDry.Enabled = False
        Me.optDry.Location = New System.Drawing.Point(170, 38)
        Me.optDry.Name = "optDry"
        Me.optDry.Size = New System.Drawing.Size(110, 20)
        Me.optDry.TabIndex = 4
        Me.optDry.Text = "Dry Cleaning"
        '
        'optPressing
        '
        Me.optPressing.Enabled = False
        Me.optPressing.Location = New System.Drawing.Point(308, 38)
        Me.optPressing.Name = "optPressing"
        Me.optPressing.Size = New System.Drawing.Size(110, 20)
        Me.optPressing.TabIndex = 5
        Me.optPressing.Text = "Pressing Only"
        '
        'frmChiTietGiaoDichQAGL
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(430, 143)
        Me.Controls.Add(Me.optPressing)
        Me.Controls.Add(Me.optDry)
        Me.Controls.Add(Me.optLaundry)
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboHangHoa)
        Me.Controls.Add(Me.lblHangHoa)
        Me.Controls.Add(Me.txtSoLuong)
        Me.Controls.Add(Me.txtDonGia)
        Me.Controls.Add(Me.lblDonGia)
        Me.Controls.Add(Me.txtThanhTien)
        Me.Controls.Add(Me.lblThanhTien)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChiTietGiaoDichQAGL"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmChiTietGiaoDichQAGL"
        Me.ResumeLayout(False)

    End Sub

End Class
