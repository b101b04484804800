''' <summary>
''' Edit dialog of an ID/name lookup row (BLIndex.Show): one name box, OK and Cancel.
''' </summary>
Public Class frmIndex
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblTen As System.Windows.Forms.Label
    Friend WithEvents txtTen As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Both buttons carry a DialogResult, so either one, or Enter or Escape, closes the modal
    ''' dialog with that result.
    ''' </summary>
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblTen = New System.Windows.Forms.Label
        Me.txtTen = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.lblTen.Location = New System.Drawing.Point(12, 15)
        Me.lblTen.Size = New System.Drawing.Size(80, 20)
        Me.lblTen.Text = "Tên"
        Me.txtTen.Location = New System.Drawing.Point(95, 12)
        Me.txtTen.Size = New System.Drawing.Size(260, 20)
        Me.txtTen.TabIndex = 0
        Me.cmdOK.Location = New System.Drawing.Point(199, 45)
        Me.cmdOK.Size = New System.Drawing.Size(75, 25)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdCancel.Location = New System.Drawing.Point(280, 45)
        Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.cmdOK
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(370, 82)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTen, Me.txtTen, Me.cmdOK, Me.cmdCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Danh mục"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
