Partial Class frmMiniBar
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblSo As System.Windows.Forms.Label
    Public WithEvents txtSo As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblChiTietDinhMucHangHoa As System.Windows.Forms.Label
    Public WithEvents lvChiTietDinhMucHangHoa As System.Windows.Forms.ListView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblSo = New System.Windows.Forms.Label
        Me.txtSo = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.lblChiTietDinhMucHangHoa = New System.Windows.Forms.Label
        Me.lvChiTietDinhMucHangHoa = New System.Windows.Forms.ListView
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(380, 260)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Bỏ qua"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(292, 260)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&Nhận"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(468, 260)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 6
        Me.cmdNone.Text = "&Dừng"
        '
        'cmdPrint
        '
        Me.cmdPrint.Enabled = False
        Me.cmdPrint.Location = New System.Drawing.Point(10, 266)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.TabIndex = 7
        Me.cmdPrint.Text = "&In"
        Me.cmdPrint.Visible = False
        '
        'lblSo
        '
        Me.lblSo.AutoSize = True
        Me.lblSo.Location = New System.Drawing.Point(12, 6)
        Me.lblSo.Name = "lblSo"
        Me.lblSo.Size = New System.Drawing.Size(22, 19)
        Me.lblSo.TabIndex = 3
        Me.lblSo.Text = "Số"
        '
        'txtSo
        '
        Me.txtSo.Location = New System.Drawing.Point(66, 4)
        Me.txtSo.MaxLength = 10
        Me.txtSo.Name = "txtSo"
        Me.txtSo.Size = New System.Drawing.Size(116, 23)
        Me.txtSo.TabIndex = 2
        Me.txtSo.Text = "txtSo"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(6, 208)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(52, 19)
        Me.lblGhiChu.TabIndex = 4
        Me.lblGhiChu.Text = "Ghi chú"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(70, 208)
        Me.txtGhiChu.MaxLength = 150
        Me.txtGhiChu.Multiline = True
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(478, 40)
        Me.txtGhiChu.TabIndex = 3
        Me.txtGhiChu.Text = "txtGhiChu"
        '
        'lblChiTietDinhMucHangHoa
        '
        Me.lblChiTietDinhMucHangHoa.AutoSize = True
        Me.lblChiTietDinhMucHangHoa.ForeColor = System.Drawing.Color.Blue
        Me.lblChiTietDinhMucHangHoa.Location = New System.Drawing.Point(372, 8)
        Me.lblChiTietDinhMucHangHoa.Name = "lblChiTietDinhMucHangHoa"
        Me.lblChiTietDinhMucHangHoa.Size = New System.Drawing.Size(174, 19)
        Me.lblChiTietDinhMucHangHoa.TabIndex = 5
        Me.lblChiTietDinhMucHangHoa.Text = "Các hàng hoá trong minibar"
        '
        'lvChiTietDinhMucHangHoa
        '
        Me.lvChiTietDinhMucHangHoa.FullRowSelect = True
        Me.lvChiTietDinhMucHangHoa.GridLines = True
        Me.lvChiTietDinhMucHangHoa.Location = New System.Drawing.Point(12, 36)
        Me.lvChiTietDinhMucHangHoa.Name = "lvChiTietDinhMucHangHoa"
        Me.lvChiTietDinhMucHangHoa.Size = New System.Drawing.Size(534, 164)
        Me.lvChiTietDinhMucHangHoa.TabIndex = 4
        Me.lvChiTietDinhMucHangHoa.View = System.Windows.Forms.View.Details
        '
        'frmMiniBar
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(554, 293)
        Me.Controls.Add(Me.txtSo)
        Me.Controls.Add(Me.lblSo)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.lvChiTietDinhMucHangHoa)
        Me.Controls.Add(Me.lblChiTietDinhMucHangHoa)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMiniBar"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmMiniBar"
        Me.ResumeLayout(False)

    End Sub
End Class
