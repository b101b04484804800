<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHSKColRoomStatus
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmHSKColRoomStatus))
        Me.Grid = New Xceed.Grid.GridControl
        Me.txtNgayThang = New System.Windows.Forms.TextBox
        Me.lblNgayThang = New System.Windows.Forms.Label
        Me.lblFloor = New System.Windows.Forms.Label
        Me.txtFloor = New System.Windows.Forms.TextBox
        Me.cmdShow = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.txtSections = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkClearSO = New System.Windows.Forms.CheckBox
        Me.chkClearLB = New System.Windows.Forms.CheckBox
        Me.chkClearNB = New System.Windows.Forms.CheckBox
        Me.chkClearXB = New System.Windows.Forms.CheckBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdClearDirty = New System.Windows.Forms.Button
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.cmdDelete = New System.Windows.Forms.Button
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Grid
        '
        Me.Grid.InactiveSelectionBackColor = System.Drawing.SystemColors.Info
        Me.Grid.InactiveSelectionForeColor = System.Drawing.SystemColors.InfoText
        resources.ApplyResources(Me.Grid, "Grid")
        Me.Grid.Name = "Grid"
        Me.Grid.SelectionBackColor = System.Drawing.SystemColors.Info
        Me.Grid.SelectionForeColor = System.Drawing.SystemColors.InfoText
        Me.Grid.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        '
        'txtNgayThang
        '
        resources.ApplyResources(Me.txtNgayThang, "txtNgayThang")
        Me.txtNgayThang.Name = "txtNgayThang"
        '
        'lblNgayThang
        '
        resources.ApplyResources(Me.lblNgayThang, "lblNgayThang")
        Me.lblNgayThang.Name = "lblNgayThang"
        '
        'lblFloor
        '
        resources.ApplyResources(Me.lblFloor, "lblFloor")
        Me.lblFloor.Name = "lblFloor"
        '
        'txtFloor
        '
        resources.ApplyResources(Me.txtFloor, "txtFloor")
        Me.txtFloor.Name = "txtFloor"
        '
        'cmdShow
        '
        resources.ApplyResources(Me.cmdShow, "cmdShow")
        Me.cmdShow.Name = "cmdShow"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdOk
        '
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        '
        'txtSections
        '
        resources.ApplyResources(Me.txtSections, "txtSections")
        Me.txtSections.Name = "txtSections"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chkClearSO
        '
        resources.ApplyResources(Me.chkClearSO, "chkClearSO")
        Me.chkClearSO.Name = "chkClearSO"
        '
        'chkClearLB
        '
        resources.ApplyResources(Me.chkClearLB, "chkClearLB")
        Me.chkClearLB.Name = "chkClearLB"
        '
        'chkClearNB
        '
        resources.ApplyResources(Me.chkClearNB, "chkClearNB")
        Me.chkClearNB.Name = "chkClearNB"
        '
        'chkClearXB
        '
        resources.ApplyResources(Me.chkClearXB, "chkClearXB")
        Me.chkClearXB.Name = "chkClearXB"
        '
        'cmdSave
        '
        resources.ApplyResources(Me.cmdSave, "cmdSave")
        Me.cmdSave.Name = "cmdSave"
        '
        'cmdClearDirty
        '
        resources.ApplyResources(Me.cmdClearDirty, "cmdClearDirty")
        Me.cmdClearDirty.Name = "cmdClearDirty"
        '
        'cmdRefresh
        '
        resources.ApplyResources(Me.cmdRefresh, "cmdRefresh")
        Me.cmdRefresh.Name = "cmdRefresh"
        '
        'cmdDelete
        '
        resources.ApplyResources(Me.cmdDelete, "cmdDelete")
        Me.cmdDelete.Name = "cmdDelete"
        '
        'frmHSKColRoomStatus
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.cmdRefresh)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdClearDirty)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.chkClearXB)
        Me.Controls.Add(Me.chkClearNB)
        Me.Controls.Add(Me.chkClearLB)
        Me.Controls.Add(Me.chkClearSO)
        Me.Controls.Add(Me.txtSections)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFloor)
        Me.Controls.Add(Me.lblFloor)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdShow)
        Me.Controls.Add(Me.Grid)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmHSKColRoomStatus"
        CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Grid As Xceed.Grid.GridControl
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Friend WithEvents lblFloor As System.Windows.Forms.Label
    Public WithEvents txtFloor As System.Windows.Forms.TextBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtSections As System.Windows.Forms.TextBox
    Friend WithEvents chkClearSO As System.Windows.Forms.CheckBox
    Friend WithEvents chkClearLB As System.Windows.Forms.CheckBox
    Friend WithEvents chkClearNB As System.Windows.Forms.CheckBox
    Friend WithEvents chkClearXB As System.Windows.Forms.CheckBox
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents cmdClearDirty As System.Windows.Forms.Button
    Public WithEvents cmdShow As System.Windows.Forms.Button
    Public WithEvents cmdRefresh As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
End Class
