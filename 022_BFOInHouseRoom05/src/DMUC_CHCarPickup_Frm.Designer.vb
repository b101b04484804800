<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DMUC_CHCarPickup_Frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DMUC_CHCarPickup_Frm))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.lblMa = New System.Windows.Forms.Label()
        Me.txtMa = New System.Windows.Forms.TextBox()
        Me.lblBienSo = New System.Windows.Forms.Label()
        Me.txtBienSo = New System.Windows.Forms.TextBox()
        Me.lblLaiXeTen = New System.Windows.Forms.Label()
        Me.txtLaiXeTen = New System.Windows.Forms.TextBox()
        Me.lblDienThoai = New System.Windows.Forms.Label()
        Me.txtDienThoai = New System.Windows.Forms.TextBox()
        Me.lblDienThoai2 = New System.Windows.Forms.Label()
        Me.txtDienThoai2 = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.lblGhiChu2 = New System.Windows.Forms.Label()
        Me.txtGhiChu2 = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.UseWaitCursor = True
        '
        'cmdOk
        '
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.UseWaitCursor = True
        '
        'cmdNone
        '
        resources.ApplyResources(Me.cmdNone, "cmdNone")
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.UseWaitCursor = True
        '
        'lblMa
        '
        resources.ApplyResources(Me.lblMa, "lblMa")
        Me.lblMa.Name = "lblMa"
        Me.lblMa.UseWaitCursor = True
        '
        'txtMa
        '
        resources.ApplyResources(Me.txtMa, "txtMa")
        Me.txtMa.Name = "txtMa"
        Me.txtMa.UseWaitCursor = True
        '
        'lblBienSo
        '
        resources.ApplyResources(Me.lblBienSo, "lblBienSo")
        Me.lblBienSo.Name = "lblBienSo"
        Me.lblBienSo.UseWaitCursor = True
        '
        'txtBienSo
        '
        resources.ApplyResources(Me.txtBienSo, "txtBienSo")
        Me.txtBienSo.Name = "txtBienSo"
        Me.txtBienSo.UseWaitCursor = True
        '
        'lblLaiXeTen
        '
        resources.ApplyResources(Me.lblLaiXeTen, "lblLaiXeTen")
        Me.lblLaiXeTen.Name = "lblLaiXeTen"
        Me.lblLaiXeTen.UseWaitCursor = True
        '
        'txtLaiXeTen
        '
        resources.ApplyResources(Me.txtLaiXeTen, "txtLaiXeTen")
        Me.txtLaiXeTen.Name = "txtLaiXeTen"
        Me.txtLaiXeTen.UseWaitCursor = True
        '
        'lblDienThoai
        '
        resources.ApplyResources(Me.lblDienThoai, "lblDienThoai")
        Me.lblDienThoai.Name = "lblDienThoai"
        Me.lblDienThoai.UseWaitCursor = True
        '
        'txtDienThoai
        '
        resources.ApplyResources(Me.txtDienThoai, "txtDienThoai")
        Me.txtDienThoai.Name = "txtDienThoai"
        Me.txtDienThoai.UseWaitCursor = True
        '
        'lblDienThoai2
        '
        resources.ApplyResources(Me.lblDienThoai2, "lblDienThoai2")
        Me.lblDienThoai2.Name = "lblDienThoai2"
        Me.lblDienThoai2.UseWaitCursor = True
        '
        'txtDienThoai2
        '
        resources.ApplyResources(Me.txtDienThoai2, "txtDienThoai2")
        Me.txtDienThoai2.Name = "txtDienThoai2"
        Me.txtDienThoai2.UseWaitCursor = True
        '
        'lblGhiChu
        '
        resources.ApplyResources(Me.lblGhiChu, "lblGhiChu")
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.UseWaitCursor = True
        '
        'txtGhiChu
        '
        resources.ApplyResources(Me.txtGhiChu, "txtGhiChu")
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.UseWaitCursor = True
        '
        'lblGhiChu2
        '
        resources.ApplyResources(Me.lblGhiChu2, "lblGhiChu2")
        Me.lblGhiChu2.Name = "lblGhiChu2"
        Me.lblGhiChu2.UseWaitCursor = True
        '
        'txtGhiChu2
        '
        resources.ApplyResources(Me.txtGhiChu2, "txtGhiChu2")
        Me.txtGhiChu2.Name = "txtGhiChu2"
        Me.txtGhiChu2.UseWaitCursor = True
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.UseWaitCursor = True
        '
        'txtStatus
        '
        resources.ApplyResources(Me.txtStatus, "txtStatus")
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.UseWaitCursor = True
        '
        'DMUC_CHCarPickup_Frm
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtBienSo)
        Me.Controls.Add(Me.lblBienSo)
        Me.Controls.Add(Me.txtLaiXeTen)
        Me.Controls.Add(Me.lblLaiXeTen)
        Me.Controls.Add(Me.txtDienThoai)
        Me.Controls.Add(Me.lblDienThoai)
        Me.Controls.Add(Me.txtDienThoai2)
        Me.Controls.Add(Me.lblDienThoai2)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtGhiChu2)
        Me.Controls.Add(Me.lblGhiChu2)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DMUC_CHCarPickup_Frm"
        Me.UseWaitCursor = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Public WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblBienSo As System.Windows.Forms.Label
    Public WithEvents txtBienSo As System.Windows.Forms.TextBox
    Friend WithEvents lblLaiXeTen As System.Windows.Forms.Label
    Public WithEvents txtLaiXeTen As System.Windows.Forms.TextBox
    Friend WithEvents lblDienThoai As System.Windows.Forms.Label
    Public WithEvents txtDienThoai As System.Windows.Forms.TextBox
    Friend WithEvents lblDienThoai2 As System.Windows.Forms.Label
    Public WithEvents txtDienThoai2 As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu2 As System.Windows.Forms.Label
    Public WithEvents txtGhiChu2 As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
End Class
