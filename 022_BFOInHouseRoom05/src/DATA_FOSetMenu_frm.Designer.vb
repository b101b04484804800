Partial Class DATA_FOSetMenu_frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdHelp As System.Windows.Forms.Button

    Friend WithEvents lblID As System.Windows.Forms.Label
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblGUID As System.Windows.Forms.Label
    Public WithEvents txtGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblParent As System.Windows.Forms.Label
    Public WithEvents txtParent As System.Windows.Forms.TextBox
    Friend WithEvents lblParentGUID As System.Windows.Forms.Label
    Public WithEvents txtParentGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblIDChild As System.Windows.Forms.Label
    Public WithEvents txtIDChild As System.Windows.Forms.TextBox
    Friend WithEvents lblGUIDChild As System.Windows.Forms.Label
    Public WithEvents txtGUIDChild As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblGUID = New System.Windows.Forms.Label()
        Me.txtGUID = New System.Windows.Forms.TextBox()
        Me.lblParent = New System.Windows.Forms.Label()
        Me.txtParent = New System.Windows.Forms.TextBox()
        Me.lblParentGUID = New System.Windows.Forms.Label()
        Me.txtParentGUID = New System.Windows.Forms.TextBox()
        Me.lblIDChild = New System.Windows.Forms.Label()
        Me.txtIDChild = New System.Windows.Forms.TextBox()
        Me.lblGUIDChild = New System.Windows.Forms.Label()
        Me.txtGUIDChild = New System.Windows.Forms.TextBox()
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
        Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNone.Location = New System.Drawing.Point(294, 147)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.Text = "&Done"
        '
        'cmdPrint
        '
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(100, 147)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.Text = "&Print"
        '
        'cmdHelp
        '
        Me.cmdHelp.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdHelp.Location = New System.Drawing.Point(200, 147)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(80, 25)
        Me.cmdHelp.Text = "&Help"
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(37, 42)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(87, 19)
        Me.lblID.Text = "ID"

        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(147, 40)
        Me.txtID.MaxLength = 30
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(116, 23)
        Me.txtID.TabIndex = 0
        Me.txtID.Text = "txtID"
        '
        'lblGUID
        '
        Me.lblGUID.AutoSize = True
        Me.lblGUID.Location = New System.Drawing.Point(290, 42)
        Me.lblGUID.Name = "lblGUID"
        Me.lblGUID.Size = New System.Drawing.Size(87, 19)
        Me.lblGUID.Text = "GUID"

        '
        'txtGUID
        '
        Me.txtGUID.Location = New System.Drawing.Point(400, 40)
        Me.txtGUID.Name = "txtGUID"
        Me.txtGUID.Size = New System.Drawing.Size(116, 23)
        Me.txtGUID.TabIndex = 1
        Me.txtGUID.Text = "txtGUID"
        '
        'lblParent
        '
        Me.lblParent.AutoSize = True
        Me.lblParent.Location = New System.Drawing.Point(37, 77)
        Me.lblParent.Name = "lblParent"
        Me.lblParent.Size = New System.Drawing.Size(87, 19)
        Me.lblParent.Text = "Parent"

        '
        'txtParent
        '
        Me.txtParent.Location = New System.Drawing.Point(147, 75)
        Me.txtParent.MaxLength = 30
        Me.txtParent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtParent.Name = "txtParent"
        Me.txtParent.Size = New System.Drawing.Size(116, 23)
        Me.txtParent.TabIndex = 2
        Me.txtParent.Text = "txtParent"
        '
        'lblParentGUID
        '
        Me.lblParentGUID.AutoSize = True
        Me.lblParentGUID.Location = New System.Drawing.Point(290, 77)
        Me.lblParentGUID.Name = "lblParentGUID"
        Me.lblParentGUID.Size = New System.Drawing.Size(87, 19)
        Me.lblParentGUID.Text = "ParentGUID"

        '
        'txtParentGUID
        '
        Me.txtParentGUID.Location = New System.Drawing.Point(400, 75)
        Me.txtParentGUID.Name = "txtParentGUID"
        Me.txtParentGUID.Size = New System.Drawing.Size(116, 23)
        Me.txtParentGUID.TabIndex = 3
        Me.txtParentGUID.Text = "txtParentGUID"
        '
        'lblIDChild
        '
        Me.lblIDChild.AutoSize = True
        Me.lblIDChild.Location = New System.Drawing.Point(37, 112)
        Me.lblIDChild.Name = "lblIDChild"
        Me.lblIDChild.Size = New System.Drawing.Size(87, 19)
        Me.lblIDChild.Text = "IDChild"

        '
        'txtIDChild
        '
        Me.txtIDChild.Location = New System.Drawing.Point(147, 110)
        Me.txtIDChild.MaxLength = 30
        Me.txtIDChild.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtIDChild.Name = "txtIDChild"
        Me.txtIDChild.Size = New System.Drawing.Size(116, 23)
        Me.txtIDChild.TabIndex = 4
        Me.txtIDChild.Text = "txtIDChild"
        '
        'lblGUIDChild
        '
        Me.lblGUIDChild.AutoSize = True
        Me.lblGUIDChild.Location = New System.Drawing.Point(290, 112)
        Me.lblGUIDChild.Name = "lblGUIDChild"
        Me.lblGUIDChild.Size = New System.Drawing.Size(87, 19)
        Me.lblGUIDChild.Text = "GUIDChild"

        '
        'txtGUIDChild
        '
        Me.txtGUIDChild.Location = New System.Drawing.Point(400, 110)
        Me.txtGUIDChild.Name = "txtGUIDChild"
        Me.txtGUIDChild.Size = New System.Drawing.Size(116, 23)
        Me.txtGUIDChild.TabIndex = 5
        Me.txtGUIDChild.Text = "txtGUIDChild"
        '
        'DATA_FOSetMenu_frm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 194)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtGUID)
        Me.Controls.Add(Me.lblGUID)
        Me.Controls.Add(Me.txtParent)
        Me.Controls.Add(Me.lblParent)
        Me.Controls.Add(Me.txtParentGUID)
        Me.Controls.Add(Me.lblParentGUID)
        Me.Controls.Add(Me.txtIDChild)
        Me.Controls.Add(Me.lblIDChild)
        Me.Controls.Add(Me.txtGUIDChild)
        Me.Controls.Add(Me.lblGUIDChild)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdHelp)

        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DATA_FOSetMenu_frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DATA_FOSetMenu_frm"
        Me.ResumeLayout(False)

    End Sub


End Class
