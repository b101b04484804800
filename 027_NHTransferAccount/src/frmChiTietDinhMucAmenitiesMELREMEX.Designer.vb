<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChiTietDinhMucAmenitiesMELREMEX
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblVatTu As System.Windows.Forms.Label
    Friend WithEvents cboVatTu As System.Windows.Forms.ComboBox
    Friend WithEvents lblSoLuong As System.Windows.Forms.Label
    Friend WithEvents txtSoLuong As System.Windows.Forms.TextBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdNone As System.Windows.Forms.Button
    Friend WithEvents lvListview As System.Windows.Forms.ListView

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.lblVatTu = New System.Windows.Forms.Label
        Me.lblVatTu.Location = New System.Drawing.Point(12, 15)
        Me.lblVatTu.Size = New System.Drawing.Size(90, 20)
        Me.lblVatTu.Text = "Vật tư"
        Me.cboVatTu = New System.Windows.Forms.ComboBox
        Me.cboVatTu.Location = New System.Drawing.Point(108, 12)
        Me.cboVatTu.Size = New System.Drawing.Size(320, 21)
        Me.Controls.Add(Me.lblVatTu)
        Me.Controls.Add(Me.cboVatTu)
        Me.cboVatTu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lblSoLuong = New System.Windows.Forms.Label
        Me.lblSoLuong.Location = New System.Drawing.Point(12, 43)
        Me.lblSoLuong.Size = New System.Drawing.Size(90, 20)
        Me.lblSoLuong.Text = "Số lượng"
        Me.txtSoLuong = New System.Windows.Forms.TextBox
        Me.txtSoLuong.Location = New System.Drawing.Point(108, 40)
        Me.txtSoLuong.Size = New System.Drawing.Size(100, 21)
        Me.Controls.Add(Me.lblSoLuong)
        Me.Controls.Add(Me.txtSoLuong)
        Me.lvListview = New System.Windows.Forms.ListView
        Me.lvListview.Location = New System.Drawing.Point(12, 72)
        Me.lvListview.Size = New System.Drawing.Size(420, 156)
        Me.lvListview.View = System.Windows.Forms.View.Details
        Me.lvListview.FullRowSelect = True
        Me.Controls.Add(Me.lvListview)
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdOk.Location = New System.Drawing.Point(160, 238)
        Me.cmdOk.Size = New System.Drawing.Size(84, 26)
        Me.cmdOk.Text = "&OK"
        Me.Controls.Add(Me.cmdOk)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdCancel.Location = New System.Drawing.Point(250, 238)
        Me.cmdCancel.Size = New System.Drawing.Size(84, 26)
        Me.cmdCancel.Text = "&Cancel"
        Me.Controls.Add(Me.cmdCancel)
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdNone.Location = New System.Drawing.Point(340, 238)
        Me.cmdNone.Size = New System.Drawing.Size(84, 26)
        Me.cmdNone.Text = "&Done"
        Me.Controls.Add(Me.cmdNone)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.cmdOk
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(444, 276)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmChiTietDinhMucAmenitiesMELREMEX"
        Me.Text = "frmChiTietDinhMucAmenitiesMELREMEX"
        Me.ResumeLayout(False)
    End Sub
End Class
