''' <summary>
''' Edit dialog of a code/name lookup row (BLMaTenParent.Show): code and name boxes, OK and Cancel.
''' </summary>
Public Class frmMaTenParent
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMa As System.Windows.Forms.Label
    ''' <summary>
    ''' The boxes are Friend, so BLMaTenParent.Show can fill them before ShowDialog and read them
    ''' back after OK, and both buttons close the dialog with their result.
    ''' </summary>
    Friend WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblTen As System.Windows.Forms.Label
    Friend WithEvents txtTen As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblMa = New System.Windows.Forms.Label
        Me.txtMa = New System.Windows.Forms.TextBox
        Me.lblTen = New System.Windows.Forms.Label
        Me.txtTen = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblMa.Location = New System.Drawing.Point(12, 15)
        Me.lblMa.Size = New System.Drawing.Size(80, 20)
        Me.lblMa.Text = "Mã"
        Me.txtMa.Location = New System.Drawing.Point(95, 12)
        Me.txtMa.Size = New System.Drawing.Size(120, 20)
        Me.txtMa.TabIndex = 0
        Me.lblTen.Location = New System.Drawing.Point(12, 41)
        Me.lblTen.Size = New System.Drawing.Size(80, 20)
        Me.lblTen.Text = "Tên"
        Me.txtTen.Location = New System.Drawing.Point(95, 38)
        Me.txtTen.Size = New System.Drawing.Size(260, 20)
        Me.txtTen.TabIndex = 1
        Me.cmdOK.Location = New System.Drawing.Point(199, 71)
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "OK"
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdCancel.Location = New System.Drawing.Point(280, 71)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(370, 108)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMa, Me.txtMa, Me.lblTen, Me.txtTen, Me.cmdOK, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Danh mục"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
