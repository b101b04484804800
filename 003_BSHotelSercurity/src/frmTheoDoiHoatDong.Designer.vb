Partial Class frmTheoDoiHoatDong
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

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblTableID As System.Windows.Forms.Label
    Public WithEvents txtTableID As System.Windows.Forms.TextBox
    Friend WithEvents lblActionID As System.Windows.Forms.Label
    Public WithEvents txtActionID As System.Windows.Forms.TextBox
    Friend WithEvents lblObjectID As System.Windows.Forms.Label
    Public WithEvents txtObjectID As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
		Me.cmdCancel = New System.Windows.Forms.Button()
		Me.cmdOk = New System.Windows.Forms.Button()
		Me.cmdNone = New System.Windows.Forms.Button()
		Me.cmdPrint = New System.Windows.Forms.Button()
		Me.lblTableID = New System.Windows.Forms.Label()
		Me.txtTableID = New System.Windows.Forms.TextBox()
		Me.lblActionID = New System.Windows.Forms.Label()
		Me.txtActionID = New System.Windows.Forms.TextBox()
		Me.lblObjectID = New System.Windows.Forms.Label()
		Me.txtObjectID = New System.Windows.Forms.TextBox()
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
		Me.cmdNone.Location = New System.Drawing.Point(510, 147)
		Me.cmdNone.Name = "cmdNone"
		Me.cmdNone.Size = New System.Drawing.Size(80, 25)
		Me.cmdNone.TabIndex = 6
		Me.cmdNone.Text = "&Dõng"
		'
		'cmdPrint
		'
		Me.cmdPrint.Location = New System.Drawing.Point(100, 147)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
		Me.cmdPrint.TabIndex = 7
		Me.cmdPrint.Text = "&In"
		'
		'lblTableID
		'
		Me.lblTableID.AutoSize = True
		Me.lblTableID.Location = New System.Drawing.Point(12, 6)
		Me.lblTableID.Name = "lblTableID"
		Me.lblTableID.Size = New System.Drawing.Size(53, 19)
		Me.lblTableID.TabIndex = 3
		Me.lblTableID.Text = "TableID"
		'
		'txtTableID
		'
		Me.txtTableID.Location = New System.Drawing.Point(86, 2)
		Me.txtTableID.MaxLength = 30
		Me.txtTableID.Name = "txtTableID"
		Me.txtTableID.Size = New System.Drawing.Size(116, 23)
		Me.txtTableID.TabIndex = 2
		Me.txtTableID.Text = "txtTableID"
		Me.txtTableID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblActionID
		'
		Me.lblActionID.AutoSize = True
		Me.lblActionID.Location = New System.Drawing.Point(14, 39)
		Me.lblActionID.Name = "lblActionID"
		Me.lblActionID.Size = New System.Drawing.Size(57, 19)
		Me.lblActionID.TabIndex = 4
		Me.lblActionID.Text = "ActionID"
		'
		'txtActionID
		'
		Me.txtActionID.Location = New System.Drawing.Point(86, 35)
		Me.txtActionID.MaxLength = 30
		Me.txtActionID.Name = "txtActionID"
		Me.txtActionID.Size = New System.Drawing.Size(116, 23)
		Me.txtActionID.TabIndex = 3
		Me.txtActionID.Text = "txtActionID"
		Me.txtActionID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblObjectID
		'
		Me.lblObjectID.AutoSize = True
		Me.lblObjectID.Location = New System.Drawing.Point(14, 70)
		Me.lblObjectID.Name = "lblObjectID"
		Me.lblObjectID.Size = New System.Drawing.Size(58, 19)
		Me.lblObjectID.TabIndex = 5
		Me.lblObjectID.Text = "ObjectID"
		'
		'txtObjectID
		'
		Me.txtObjectID.Location = New System.Drawing.Point(86, 72)
		Me.txtObjectID.MaxLength = 30
		Me.txtObjectID.Name = "txtObjectID"
		Me.txtObjectID.Size = New System.Drawing.Size(116, 23)
		Me.txtObjectID.TabIndex = 4
		Me.txtObjectID.Text = "txtObjectID"
		Me.txtObjectID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'frmTheoDoiHoatDong
		'
		Me.AcceptButton = Me.cmdOk
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(557, 194)
		Me.Controls.Add(Me.txtTableID)
		Me.Controls.Add(Me.lblTableID)
		Me.Controls.Add(Me.txtActionID)
		Me.Controls.Add(Me.lblActionID)
		Me.Controls.Add(Me.txtObjectID)
		Me.Controls.Add(Me.lblObjectID)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.cmdNone)
		Me.Controls.Add(Me.cmdPrint)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmTheoDoiHoatDong"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "frmTheoDoiHoatDong"
		Me.ResumeLayout(False)

	End Sub
End Class
