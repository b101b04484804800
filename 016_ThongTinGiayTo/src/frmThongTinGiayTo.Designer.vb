<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmThongTinGiayTo
#Region "Windows Form Designer generated code "
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.lblSo = New System.Windows.Forms.Label()
        Me.txtSo = New System.Windows.Forms.TextBox()
        Me.lblNgayThang = New System.Windows.Forms.Label()
        Me.txtNgayThang = New System.Windows.Forms.TextBox()
        Me.lblNoiCap = New System.Windows.Forms.Label()
        Me.txtNoiCap = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.lblPhanLoai = New System.Windows.Forms.Label()
        Me.txtTen = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboPhanLoai = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(266, 135)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "&Bỏ qua"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(178, 135)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 6
        Me.cmdOk.Text = "&Nhận"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(354, 135)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 8
        Me.cmdNone.Text = "&Dừng"
        '
        'cmdPrint
        '
        Me.cmdPrint.Enabled = False
        Me.cmdPrint.Location = New System.Drawing.Point(10, 150)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.TabIndex = 9
        Me.cmdPrint.Text = "&In"
        Me.cmdPrint.Visible = False
        '
        'lblSo
        '
        Me.lblSo.AutoSize = True
        Me.lblSo.Location = New System.Drawing.Point(6, 36)
        Me.lblSo.Name = "lblSo"
        Me.lblSo.Size = New System.Drawing.Size(22, 19)
        Me.lblSo.TabIndex = 3
        Me.lblSo.Text = "Số"
        '
        'txtSo
        '
        Me.txtSo.Location = New System.Drawing.Point(42, 34)
        Me.txtSo.MaxLength = 20
        Me.txtSo.Name = "txtSo"
        Me.txtSo.Size = New System.Drawing.Size(150, 23)
        Me.txtSo.TabIndex = 2
        Me.txtSo.Text = "txtSo"
        '
        'lblNgayThang
        '
        Me.lblNgayThang.AutoSize = True
        Me.lblNgayThang.Location = New System.Drawing.Point(200, 36)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Size = New System.Drawing.Size(75, 19)
        Me.lblNgayThang.TabIndex = 4
        Me.lblNgayThang.Text = "Ngày tháng"
        '
        'txtNgayThang
        '
        Me.txtNgayThang.Location = New System.Drawing.Point(282, 34)
        Me.txtNgayThang.MaxLength = 15
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.Size = New System.Drawing.Size(154, 23)
        Me.txtNgayThang.TabIndex = 3
        Me.txtNgayThang.Text = "txtNgayThang"
        '
        'lblNoiCap
        '
        Me.lblNoiCap.AutoSize = True
        Me.lblNoiCap.Location = New System.Drawing.Point(6, 64)
        Me.lblNoiCap.Name = "lblNoiCap"
        Me.lblNoiCap.Size = New System.Drawing.Size(51, 19)
        Me.lblNoiCap.TabIndex = 5
        Me.lblNoiCap.Text = "Nơi cấp"
        '
        'txtNoiCap
        '
        Me.txtNoiCap.Location = New System.Drawing.Point(66, 62)
        Me.txtNoiCap.MaxLength = 100
        Me.txtNoiCap.Name = "txtNoiCap"
        Me.txtNoiCap.Size = New System.Drawing.Size(368, 23)
        Me.txtNoiCap.TabIndex = 4
        Me.txtNoiCap.Text = "txtNoiCap"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(6, 99)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(52, 19)
        Me.lblGhiChu.TabIndex = 6
        Me.lblGhiChu.Text = "Ghi chú"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(66, 90)
        Me.txtGhiChu.MaxLength = 100
        Me.txtGhiChu.Multiline = True
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(368, 36)
        Me.txtGhiChu.TabIndex = 5
        Me.txtGhiChu.Text = "txtGhiChu"
        '
        'lblPhanLoai
        '
        Me.lblPhanLoai.AutoSize = True
        Me.lblPhanLoai.Enabled = False
        Me.lblPhanLoai.Location = New System.Drawing.Point(16, 160)
        Me.lblPhanLoai.Name = "lblPhanLoai"
        Me.lblPhanLoai.Size = New System.Drawing.Size(62, 19)
        Me.lblPhanLoai.TabIndex = 7
        Me.lblPhanLoai.Text = "Phân loại"
        Me.lblPhanLoai.Visible = False
        '
        'txtTen
        '
        Me.txtTen.Location = New System.Drawing.Point(42, 6)
        Me.txtTen.MaxLength = 100
        Me.txtTen.Name = "txtTen"
        Me.txtTen.Size = New System.Drawing.Size(234, 23)
        Me.txtTen.TabIndex = 0
        Me.txtTen.Text = "txtTen"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 19)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Tên"
        '
        'cboPhanLoai
        '
        Me.cboPhanLoai.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPhanLoai.Location = New System.Drawing.Point(327, 6)
        Me.cboPhanLoai.Name = "cboPhanLoai"
        Me.cboPhanLoai.Size = New System.Drawing.Size(109, 24)
        Me.cboPhanLoai.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(286, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 19)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Loại"
        '
        'frmThongTinGiayTo
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(440, 169)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboPhanLoai)
        Me.Controls.Add(Me.txtTen)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSo)
        Me.Controls.Add(Me.lblSo)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtNoiCap)
        Me.Controls.Add(Me.lblNoiCap)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.lblPhanLoai)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmThongTinGiayTo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmThongTinGiayTo"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblSo As System.Windows.Forms.Label
    Public WithEvents txtSo As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblNoiCap As System.Windows.Forms.Label
    Public WithEvents txtNoiCap As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblPhanLoai As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtTen As System.Windows.Forms.TextBox
    Public WithEvents cboPhanLoai As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
#End Region
End Class
