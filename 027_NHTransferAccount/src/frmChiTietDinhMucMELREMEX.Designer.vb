<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChiTietDinhMucMELREMEX
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblHangHoa As System.Windows.Forms.Label
    Friend WithEvents cboHangHoa As System.Windows.Forms.ComboBox
    Friend WithEvents lblSoLuong As System.Windows.Forms.Label
    Friend WithEvents txtSoLuong As System.Windows.Forms.TextBox
    Friend WithEvents lblDonGia As System.Windows.Forms.Label
    Friend WithEvents txtDonGia As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Friend WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdNone As System.Windows.Forms.Button
    Friend WithEvents lvListview As System.Windows.Forms.ListView

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.lblHangHoa = New System.Windows.Forms.Label
        Me.lblHangHoa.Location = New System.Drawing.Point(12, 15)
        Me.lblHangHoa.Size = New System.Drawing.Size(90, 20)
        Me.lblHangHoa.Text = "Nguyên liệu"
        Me.cboHangHoa = New System.Windows.Forms.ComboBox
        Me.cboHangHoa.Location = New System.Drawing.Point(108, 12)
        Me.cboHangHoa.Size = New System.Drawing.Size(320, 21)
        Me.Controls.Add(Me.lblHangHoa)
        Me.Controls.Add(Me.cboHangHoa)
        Me.cboHangHoa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lblSoLuong = New System.Windows.Forms.Label
        Me.lblSoLuong.Location = New System.Drawing.Point(12, 43)
        Me.lblSoLuong.Size = New System.Drawing.Size(90, 20)
        Me.lblSoLuong.Text = "Số lượng"
        Me.txtSoLuong = New System.Windows.Forms.TextBox
        Me.txtSoLuong.Location = New System.Drawing.Point(108, 40)
        Me.txtSoLuong.Size = New System.Drawing.Size(100, 21)
        Me.Controls.Add(Me.lblSoLuong)
        Me.Controls.Add(Me.txtSoLuong)
        Me.lblDonGia = New System.Windows.Forms.Label
        Me.lblDonGia.Location = New System.Drawing.Point(12, 71)
        Me.lblDonGia.Size = New System.Drawing.Size(90, 20)
        Me.lblDonGia.Text = "Đơn giá"
        Me.txtDonGia = New System.Windows.Forms.TextBox
        Me.txtDonGia.Location = New System.Drawing.Point(108, 68)
        Me.txtDonGia.Size = New System.Drawing.Size(100, 21)
        Me.Controls.Add(Me.lblDonGia)
        Me.Controls.Add(Me.txtDonGia)
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.lblGhiChu.Location = New System.Drawing.Point(12, 99)
        Me.lblGhiChu.Size = New System.Drawing.Size(90, 20)
        Me.lblGhiChu.Text = "Ghi chú"
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.txtGhiChu.Location = New System.Drawing.Point(108, 96)
        Me.txtGhiChu.Size = New System.Drawing.Size(320, 21)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtGhiChu)
        Me.lvListview = New System.Windows.Forms.ListView
        Me.lvListview.Location = New System.Drawing.Point(12, 128)
        Me.lvListview.Size = New System.Drawing.Size(420, 156)
        Me.lvListview.View = System.Windows.Forms.View.Details
        Me.lvListview.FullRowSelect = True
        Me.Controls.Add(Me.lvListview)
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdOk.Location = New System.Drawing.Point(160, 294)
        Me.cmdOk.Size = New System.Drawing.Size(84, 26)
        Me.cmdOk.Text = "&OK"
        Me.Controls.Add(Me.cmdOk)
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdCancel.Location = New System.Drawing.Point(250, 294)
        Me.cmdCancel.Size = New System.Drawing.Size(84, 26)
        Me.cmdCancel.Text = "&Cancel"
        Me.Controls.Add(Me.cmdCancel)
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdNone.Location = New System.Drawing.Point(340, 294)
        Me.cmdNone.Size = New System.Drawing.Size(84, 26)
        Me.cmdNone.Text = "&Done"
        Me.Controls.Add(Me.cmdNone)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.cmdOk
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(444, 332)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Name = "frmChiTietDinhMucMELREMEX"
        Me.Text = "frmChiTietDinhMucMELREMEX"
        Me.ResumeLayout(False)
    End Sub
End Class
