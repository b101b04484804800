<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DMUC_FOReservationType_Frm
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub
  Friend WithEvents chkIsConfirm As System.Windows.Forms.CheckBox

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  Public WithEvents cmdCancel As System.Windows.Forms.Button
  Public WithEvents cmdOk As System.Windows.Forms.Button
  Public WithEvents cmdNone As System.Windows.Forms.Button
  Public WithEvents cmdPrint As System.Windows.Forms.Button
  Friend WithEvents lblID As System.Windows.Forms.Label
  Public WithEvents txtID As System.Windows.Forms.TextBox
  Friend WithEvents lblTen As System.Windows.Forms.Label
  Public WithEvents txtTen As System.Windows.Forms.TextBox
  Friend WithEvents lblMa As System.Windows.Forms.Label
  Public WithEvents txtMa As System.Windows.Forms.TextBox
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.cmdCancel = New System.Windows.Forms.Button()
    Me.cmdOk = New System.Windows.Forms.Button()
    Me.cmdNone = New System.Windows.Forms.Button()
    Me.cmdPrint = New System.Windows.Forms.Button()
    Me.lblID = New System.Windows.Forms.Label()
    Me.txtID = New System.Windows.Forms.TextBox()
    Me.lblTen = New System.Windows.Forms.Label()
    Me.txtTen = New System.Windows.Forms.TextBox()
    Me.lblMa = New System.Windows.Forms.Label()
    Me.txtMa = New System.Windows.Forms.TextBox()
    Me.chkIsConfirm = New System.Windows.Forms.CheckBox()
    Me.SuspendLayout()
    '
    'cmdCancel
    '
    Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdCancel.Location = New System.Drawing.Point(452, 147)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
    Me.cmdCancel.TabIndex = 5
    Me.cmdCancel.Text = "&Cancel"
    '
    'cmdOk
    '
    Me.cmdOk.Location = New System.Drawing.Point(373, 147)
    Me.cmdOk.Name = "cmdOk"
    Me.cmdOk.Size = New System.Drawing.Size(80, 25)
    Me.cmdOk.TabIndex = 4
    Me.cmdOk.Text = "&OK"
    '
    'cmdNone
    '
    Me.cmdNone.Location = New System.Drawing.Point(167, 147)
    Me.cmdNone.Name = "cmdNone"
    Me.cmdNone.Size = New System.Drawing.Size(80, 25)
    Me.cmdNone.TabIndex = 6
    Me.cmdNone.Text = "&Done"
    '
    'cmdPrint
    '
    Me.cmdPrint.Location = New System.Drawing.Point(270, 147)
    Me.cmdPrint.Name = "cmdPrint"
    Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
    Me.cmdPrint.TabIndex = 7
    Me.cmdPrint.Text = "&Help"
    '
    'lblID
    '
    Me.lblID.AutoSize = True
    Me.lblID.Enabled = False
    Me.lblID.Location = New System.Drawing.Point(32, 121)
    Me.lblID.Name = "lblID"
    Me.lblID.Size = New System.Drawing.Size(21, 17)
    Me.lblID.TabIndex = 1
    Me.lblID.Text = "ID"
    Me.lblID.Visible = False
    '
    'txtID
    '
    Me.txtID.Enabled = False
    Me.txtID.Location = New System.Drawing.Point(78, 130)
    Me.txtID.MaxLength = 30
    Me.txtID.Name = "txtID"
    Me.txtID.Size = New System.Drawing.Size(116, 23)
    Me.txtID.TabIndex = 0
    Me.txtID.Text = "txtID"
    Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtID.Visible = False
    '
    'lblTen
    '
    Me.lblTen.AutoSize = True
    Me.lblTen.Location = New System.Drawing.Point(53, 59)
    Me.lblTen.Name = "lblTen"
    Me.lblTen.Size = New System.Drawing.Size(33, 17)
    Me.lblTen.TabIndex = 2
    Me.lblTen.Text = "Ten"
    '
    'txtTen
    '
    Me.txtTen.Location = New System.Drawing.Point(113, 56)
    Me.txtTen.MaxLength = 30
    Me.txtTen.Name = "txtTen"
    Me.txtTen.Size = New System.Drawing.Size(116, 23)
    Me.txtTen.TabIndex = 1
    Me.txtTen.Text = "txtTen"
    '
    'lblMa
    '
    Me.lblMa.AutoSize = True
    Me.lblMa.Location = New System.Drawing.Point(76, 29)
    Me.lblMa.Name = "lblMa"
    Me.lblMa.Size = New System.Drawing.Size(27, 17)
    Me.lblMa.TabIndex = 4
    Me.lblMa.Text = "Ma"
    '
    'txtMa
    '
    Me.txtMa.Location = New System.Drawing.Point(122, 29)
    Me.txtMa.MaxLength = 10
    Me.txtMa.Name = "txtMa"
    Me.txtMa.Size = New System.Drawing.Size(116, 23)
    Me.txtMa.TabIndex = 3
    Me.txtMa.Text = "txtMa"
    '
    'chkIsConfirm
    '
    Me.chkIsConfirm.AutoSize = True
    Me.chkIsConfirm.Location = New System.Drawing.Point(289, 31)
    Me.chkIsConfirm.Name = "chkIsConfirm"
    Me.chkIsConfirm.Size = New System.Drawing.Size(91, 21)
    Me.chkIsConfirm.TabIndex = 8
    Me.chkIsConfirm.Text = "Confirmed"
    Me.chkIsConfirm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.chkIsConfirm.UseVisualStyleBackColor = True
    '
    'DMUC_FOReservationType_Frm
    '
    Me.AcceptButton = Me.cmdOk
    Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
    Me.CancelButton = Me.cmdCancel
    Me.ClientSize = New System.Drawing.Size(557, 194)
    Me.Controls.Add(Me.chkIsConfirm)
    Me.Controls.Add(Me.txtID)
    Me.Controls.Add(Me.lblID)
    Me.Controls.Add(Me.txtTen)
    Me.Controls.Add(Me.lblTen)
    Me.Controls.Add(Me.txtMa)
    Me.Controls.Add(Me.lblMa)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.cmdOk)
    Me.Controls.Add(Me.cmdNone)
    Me.Controls.Add(Me.cmdPrint)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "DMUC_FOReservationType_Frm"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "DMUC_FOReservationType_Frm"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

End Class
