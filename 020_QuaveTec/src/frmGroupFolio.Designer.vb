<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGroupFolio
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

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblSo As System.Windows.Forms.Label
    Public WithEvents txtSo As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblTongSoTien As System.Windows.Forms.Label
    Public WithEvents txtTongSoTien As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Friend WithEvents lblTongSoDaTT As System.Windows.Forms.Label
    Public WithEvents txtTongSoDaTT As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
    Friend WithEvents lblColFolios As System.Windows.Forms.Label
    Public WithEvents lvColFolios As System.Windows.Forms.ListView
    Friend WithEvents lblColPayments As System.Windows.Forms.Label
    Public WithEvents lvColPayments As System.Windows.Forms.ListView
    Public WithEvents txtBalance As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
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
        Me.lblNgayThang = New System.Windows.Forms.Label
        Me.txtNgayThang = New System.Windows.Forms.TextBox
        Me.lblTongSoTien = New System.Windows.Forms.Label
        Me.txtTongSoTien = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.lblFlagType = New System.Windows.Forms.Label
        Me.txtFlagType = New System.Windows.Forms.TextBox
        Me.lblTongSoDaTT = New System.Windows.Forms.Label
        Me.txtTongSoDaTT = New System.Windows.Forms.TextBox
        Me.lblNguoiDung = New System.Windows.Forms.Label
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox
        Me.lblTGTN = New System.Windows.Forms.Label
        Me.txtTGTN = New System.Windows.Forms.TextBox
        Me.lblCapDo = New System.Windows.Forms.Label
        Me.txtCapDo = New System.Windows.Forms.TextBox
        Me.lblColFolios = New System.Windows.Forms.Label
        Me.lvColFolios = New System.Windows.Forms.ListView
        Me.lblColPayments = New System.Windows.Forms.Label
        Me.lvColPayments = New System.Windows.Forms.ListView
        Me.txtBalance = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        'cmdCancel
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(388, 274)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Bỏ qua"
        'cmdOk
        Me.cmdOk.Location = New System.Drawing.Point(298, 274)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&Nhận"
        'cmdNone
        Me.cmdNone.Location = New System.Drawing.Point(474, 274)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 14
        Me.cmdNone.Text = "&Dừng"
        'cmdPrint
        Me.cmdPrint.Location = New System.Drawing.Point(42, 274)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.TabIndex = 15
        Me.cmdPrint.Text = "&In"
        'lblSo
        Me.lblSo.AutoSize = True
        Me.lblSo.Location = New System.Drawing.Point(10, 8)
        Me.lblSo.Name = "lblSo"
        Me.lblSo.Size = New System.Drawing.Size(70, 19)
        Me.lblSo.TabIndex = 3
        Me.lblSo.Text = "Invoice No"
        'txtSo
        Me.txtSo.Location = New System.Drawing.Point(102, 4)
        Me.txtSo.MaxLength = 10
        Me.txtSo.Name = "txtSo"
        Me.txtSo.Size = New System.Drawing.Size(72, 23)
        Me.txtSo.TabIndex = 2
        Me.txtSo.Text = "txtSo"
        'lblNgayThang
        Me.lblNgayThang.AutoSize = True
        Me.lblNgayThang.Location = New System.Drawing.Point(180, 6)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Size = New System.Drawing.Size(34, 19)
        Me.lblNgayThang.TabIndex = 4
        Me.lblNgayThang.Text = "Date"
        'txtNgayThang
        Me.txtNgayThang.Location = New System.Drawing.Point(226, 4)
        Me.txtNgayThang.MaxLength = 10
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.Size = New System.Drawing.Size(168, 23)
        Me.txtNgayThang.TabIndex = 3
        Me.txtNgayThang.Text = "txtNgayThang"
        'lblTongSoTien
        Me.lblTongSoTien.AutoSize = True
        Me.lblTongSoTien.Location = New System.Drawing.Point(10, 36)
        Me.lblTongSoTien.Name = "lblTongSoTien"
        Me.lblTongSoTien.Size = New System.Drawing.Size(87, 19)
        Me.lblTongSoTien.TabIndex = 5
        Me.lblTongSoTien.Text = "Total Amount"
        'txtTongSoTien
        Me.txtTongSoTien.Location = New System.Drawing.Point(102, 34)
        Me.txtTongSoTien.MaxLength = 30
        Me.txtTongSoTien.Name = "txtTongSoTien"
        Me.txtTongSoTien.Size = New System.Drawing.Size(104, 23)
        Me.txtTongSoTien.TabIndex = 4
        Me.txtTongSoTien.Text = "txtTongSoTien"
        Me.txtTongSoTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblStatus
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Enabled = False
        Me.lblStatus.Location = New System.Drawing.Point(172, 306)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(44, 19)
        Me.lblStatus.TabIndex = 6
        Me.lblStatus.Text = "Status"
        Me.lblStatus.Visible = False
        'txtStatus
        Me.txtStatus.Enabled = False
        Me.txtStatus.Location = New System.Drawing.Point(186, 310)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtStatus.TabIndex = 5
        Me.txtStatus.Text = "txtStatus"
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatus.Visible = False
        'lblFlagType
        Me.lblFlagType.AutoSize = True
        Me.lblFlagType.Enabled = False
        Me.lblFlagType.Location = New System.Drawing.Point(172, 344)
        Me.lblFlagType.Name = "lblFlagType"
        Me.lblFlagType.Size = New System.Drawing.Size(62, 19)
        Me.lblFlagType.TabIndex = 7
        Me.lblFlagType.Text = "FlagType"
        Me.lblFlagType.Visible = False
        'txtFlagType
        Me.txtFlagType.Enabled = False
        Me.txtFlagType.Location = New System.Drawing.Point(166, 336)
        Me.txtFlagType.MaxLength = 30
        Me.txtFlagType.Name = "txtFlagType"
        Me.txtFlagType.Size = New System.Drawing.Size(116, 23)
        Me.txtFlagType.TabIndex = 6
        Me.txtFlagType.Text = "txtFlagType"
        Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFlagType.Visible = False
        'lblTongSoDaTT
        Me.lblTongSoDaTT.AutoSize = True
        Me.lblTongSoDaTT.Location = New System.Drawing.Point(216, 36)
        Me.lblTongSoDaTT.Name = "lblTongSoDaTT"
        Me.lblTongSoDaTT.Size = New System.Drawing.Size(55, 19)
        Me.lblTongSoDaTT.TabIndex = 8
        Me.lblTongSoDaTT.Text = "Payable"
        'txtTongSoDaTT
        Me.txtTongSoDaTT.Location = New System.Drawing.Point(278, 34)
        Me.txtTongSoDaTT.MaxLength = 30
        Me.txtTongSoDaTT.Name = "txtTongSoDaTT"
        Me.txtTongSoDaTT.Size = New System.Drawing.Size(116, 23)
        Me.txtTongSoDaTT.TabIndex = 7
        Me.txtTongSoDaTT.Text = "txtTongSoDaTT"
        Me.txtTongSoDaTT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'lblNguoiDung
        Me.lblNguoiDung.AutoSize = True
        Me.lblNguoiDung.Enabled = False
        Me.lblNguoiDung.Location = New System.Drawing.Point(166, 334)
        Me.lblNguoiDung.Name = "lblNguoiDung"
        Me.lblNguoiDung.Size = New System.Drawing.Size(74, 19)
        Me.lblNguoiDung.TabIndex = 9
        Me.lblNguoiDung.Text = "NguoiDung"
        Me.lblNguoiDung.Visible = False
        'cboNguoiDung
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung.Enabled = False
        Me.cboNguoiDung.Location = New System.Drawing.Point(172, 330)
        Me.cboNguoiDung.Name = "cboNguoiDung"
        Me.cboNguoiDung.Size = New System.Drawing.Size(116, 24)
        Me.cboNguoiDung.TabIndex = 8
        Me.cboNguoiDung.Visible = False
        'lblTGTN
        Me.lblTGTN.AutoSize = True
        Me.lblTGTN.Enabled = False
        Me.lblTGTN.Location = New System.Drawing.Point(198, 346)
        Me.lblTGTN.Name = "lblTGTN"
        Me.lblTGTN.Size = New System.Drawing.Size(42, 19)
        Me.lblTGTN.TabIndex = 10
        Me.lblTGTN.Text = "TGTN"
        Me.lblTGTN.Visible = False
        'txtTGTN
        Me.txtTGTN.Enabled = False
        Me.txtTGTN.Location = New System.Drawing.Point(198, 334)
        Me.txtTGTN.MaxLength = 15
        Me.txtTGTN.Name = "txtTGTN"
        Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN.TabIndex = 9
        Me.txtTGTN.Text = "txtTGTN"
        Me.txtTGTN.Visible = False
        'lblCapDo
        Me.lblCapDo.AutoSize = True
        Me.lblCapDo.Enabled = False
        Me.lblCapDo.Location = New System.Drawing.Point(176, 326)
        Me.lblCapDo.Name = "lblCapDo"
        Me.lblCapDo.Size = New System.Drawing.Size(48, 19)
        Me.lblCapDo.TabIndex = 11
        Me.lblCapDo.Text = "CapDo"
        Me.lblCapDo.Visible = False
        'txtCapDo
        Me.txtCapDo.Enabled = False
        Me.txtCapDo.Location = New System.Drawing.Point(190, 334)
        Me.txtCapDo.MaxLength = 30
        Me.txtCapDo.Name = "txtCapDo"
        Me.txtCapDo.Size = New System.Drawing.Size(116, 23)
        Me.txtCapDo.TabIndex = 10
        Me.txtCapDo.Text = "txtCapDo"
        Me.txtCapDo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCapDo.Visible = False
        'lblColFolios
        Me.lblColFolios.AutoSize = True
        Me.lblColFolios.Location = New System.Drawing.Point(10, 68)
        Me.lblColFolios.Name = "lblColFolios"
        Me.lblColFolios.Size = New System.Drawing.Size(81, 19)
        Me.lblColFolios.TabIndex = 12
        Me.lblColFolios.Text = "Detail Folios"
        'lvColFolios
        Me.lvColFolios.FullRowSelect = True
        Me.lvColFolios.GridLines = True
        Me.lvColFolios.Location = New System.Drawing.Point(10, 94)
        Me.lvColFolios.Name = "lvColFolios"
        Me.lvColFolios.Size = New System.Drawing.Size(338, 166)
        Me.lvColFolios.TabIndex = 11
        Me.lvColFolios.View = System.Windows.Forms.View.Details
        'lblColPayments
        Me.lblColPayments.AutoSize = True
        Me.lblColPayments.Location = New System.Drawing.Point(358, 70)
        Me.lblColPayments.Name = "lblColPayments"
        Me.lblColPayments.Size = New System.Drawing.Size(115, 19)
        Me.lblColPayments.TabIndex = 13
        Me.lblColPayments.Text = "Payment Methods"
        'lvColPayments
        Me.lvColPayments.FullRowSelect = True
        Me.lvColPayments.GridLines = True
        Me.lvColPayments.Location = New System.Drawing.Point(356, 94)
        Me.lvColPayments.Name = "lvColPayments"
        Me.lvColPayments.Size = New System.Drawing.Size(198, 166)
        Me.lvColPayments.TabIndex = 12
        Me.lvColPayments.View = System.Windows.Forms.View.Details
        'txtBalance
        Me.txtBalance.Location = New System.Drawing.Point(466, 34)
        Me.txtBalance.MaxLength = 30
        Me.txtBalance.Name = "txtBalance"
        Me.txtBalance.Size = New System.Drawing.Size(92, 23)
        Me.txtBalance.TabIndex = 16
        Me.txtBalance.Text = "txtBalance"
        Me.txtBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(404, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 19)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Balance"
        'frmGroupFolio
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(562, 305)
        Me.Controls.Add(Me.txtBalance)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSo)
        Me.Controls.Add(Me.lblSo)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtTongSoTien)
        Me.Controls.Add(Me.lblTongSoTien)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtFlagType)
        Me.Controls.Add(Me.lblFlagType)
        Me.Controls.Add(Me.txtTongSoDaTT)
        Me.Controls.Add(Me.lblTongSoDaTT)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.lblNguoiDung)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.txtCapDo)
        Me.Controls.Add(Me.lblCapDo)
        Me.Controls.Add(Me.lvColFolios)
        Me.Controls.Add(Me.lblColFolios)
        Me.Controls.Add(Me.lvColPayments)
        Me.Controls.Add(Me.lblColPayments)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGroupFolio"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmGroupFolio"
        Me.ResumeLayout(False)

    End Sub

End Class
