<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBFORoomType
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMa = New System.Windows.Forms.Label
        Me.txtMa = New System.Windows.Forms.TextBox
        Me.lblTen = New System.Windows.Forms.Label
        Me.txtTen = New System.Windows.Forms.TextBox
        Me.lblDonGia = New System.Windows.Forms.Label
        Me.txtDonGia = New System.Windows.Forms.TextBox
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblMa
        '
        Me.lblMa.Location = New System.Drawing.Point(12, 15)
        Me.lblMa.Name = "lblMa"
        Me.lblMa.Size = New System.Drawing.Size(90, 20)
        Me.lblMa.Text = "Mã loại phòng"
        '
        'txtMa
        '
        Me.txtMa.Location = New System.Drawing.Point(110, 12)
        Me.txtMa.MaxLength = 20
        Me.txtMa.Name = "txtMa"
        Me.txtMa.Size = New System.Drawing.Size(120, 23)
        Me.txtMa.TabIndex = 0
        '
        'lblTen
        '
        Me.lblTen.Location = New System.Drawing.Point(12, 44)
        Me.lblTen.Name = "lblTen"
        Me.lblTen.Size = New System.Drawing.Size(90, 20)
        Me.lblTen.Text = "Tên loại phòng"
        '
        'txtTen
        '
        Me.txtTen.Location = New System.Drawing.Point(110, 41)
        Me.txtTen.MaxLength = 100
        Me.txtTen.Name = "txtTen"
        Me.txtTen.Size = New System.Drawing.Size(260, 23)
        Me.txtTen.TabIndex = 1
        '
        'lblDonGia
        '
        Me.lblDonGia.Location = New System.Drawing.Point(12, 73)
        Me.lblDonGia.Name = "lblDonGia"
        Me.lblDonGia.Size = New System.Drawing.Size(90, 20)
        Me.lblDonGia.Text = "Đơn giá"
        '
        'txtDonGia
        '
        Me.txtDonGia.Location = New System.Drawing.Point(110, 70)
        Me.txtDonGia.Name = "txtDonGia"
        Me.txtDonGia.Size = New System.Drawing.Size(120, 23)
        Me.txtDonGia.TabIndex = 2
        Me.txtDonGia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(209, 108)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 3
        Me.cmdOk.Text = "&OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(290, 108)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "&Cancel"
        '
        'frmBFORoomType
        '
        Me.AcceptButton = Me.cmdOk
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(384, 145)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblTen)
        Me.Controls.Add(Me.txtTen)
        Me.Controls.Add(Me.lblDonGia)
        Me.Controls.Add(Me.txtDonGia)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBFORoomType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Loại phòng"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Friend WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblTen As System.Windows.Forms.Label
    Friend WithEvents txtTen As System.Windows.Forms.TextBox
    Friend WithEvents lblDonGia As System.Windows.Forms.Label
    Friend WithEvents txtDonGia As System.Windows.Forms.TextBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
