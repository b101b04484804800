<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoiceVAT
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.lblParentRoot = New System.Windows.Forms.Label()
        Me.txtParentRoot = New System.Windows.Forms.TextBox()
        Me.lblNgayThang = New System.Windows.Forms.Label()
        Me.txtNgayThang = New System.Windows.Forms.TextBox()
        Me.lblSo = New System.Windows.Forms.Label()
        Me.txtSo = New System.Windows.Forms.TextBox()
        Me.lblSoTien = New System.Windows.Forms.Label()
        Me.txtSoTien = New System.Windows.Forms.TextBox()
        Me.lblPTThanhToan = New System.Windows.Forms.Label()
        Me.txtPTThanhToan = New System.Windows.Forms.TextBox()
        Me.lblDVTienTe = New System.Windows.Forms.Label()
        Me.txtDVTienTe = New System.Windows.Forms.TextBox()
        Me.lblNguoiDung = New System.Windows.Forms.Label()
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox()
        Me.lblCapDo = New System.Windows.Forms.Label()
        Me.txtCapDo = New System.Windows.Forms.TextBox()
        Me.lblTGTN = New System.Windows.Forms.Label()
        Me.txtTGTN = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblFlagType = New System.Windows.Forms.Label()
        Me.txtFlagType = New System.Windows.Forms.TextBox()
        Me.lblGroupMe = New System.Windows.Forms.Label()
        Me.txtGroupMe = New System.Windows.Forms.TextBox()
        Me.lblFolio = New System.Windows.Forms.Label()
        Me.txtFolio = New System.Windows.Forms.TextBox()
        Me.lblGuestName = New System.Windows.Forms.Label()
        Me.txtGuestName = New System.Windows.Forms.TextBox()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.txtCompany = New System.Windows.Forms.TextBox()
        Me.lblAddress = New System.Windows.Forms.Label()
        Me.txtAddress = New System.Windows.Forms.TextBox()
        Me.lblVATCode = New System.Windows.Forms.Label()
        Me.txtVATCode = New System.Windows.Forms.TextBox()
        Me.lblInHouse = New System.Windows.Forms.Label()
        Me.txtInHouse = New System.Windows.Forms.TextBox()
        Me.chkIsContinue = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(364, 164)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(274, 164)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(452, 162)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 22
        Me.cmdNone.Text = "&Done"
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(46, 282)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.TabIndex = 23
        Me.cmdPrint.Text = "&In"
        '
        'lblParentRoot
        '
        Me.lblParentRoot.AutoSize = True
        Me.lblParentRoot.Enabled = False
        Me.lblParentRoot.Location = New System.Drawing.Point(152, 286)
        Me.lblParentRoot.Name = "lblParentRoot"
        Me.lblParentRoot.Size = New System.Drawing.Size(74, 19)
        Me.lblParentRoot.TabIndex = 3
        Me.lblParentRoot.Text = "ParentRoot"
        Me.lblParentRoot.Visible = False
        '
        'txtParentRoot
        '
        Me.txtParentRoot.Enabled = False
        Me.txtParentRoot.Location = New System.Drawing.Point(186, 288)
        Me.txtParentRoot.MaxLength = 30
        Me.txtParentRoot.Name = "txtParentRoot"
        Me.txtParentRoot.Size = New System.Drawing.Size(116, 23)
        Me.txtParentRoot.TabIndex = 2
        Me.txtParentRoot.Text = "txtParentRoot"
        Me.txtParentRoot.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtParentRoot.Visible = False
        '
        'lblNgayThang
        '
        Me.lblNgayThang.AutoSize = True
        Me.lblNgayThang.Location = New System.Drawing.Point(150, 8)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Size = New System.Drawing.Size(76, 19)
        Me.lblNgayThang.TabIndex = 4
        Me.lblNgayThang.Text = "NgayThang"
        '
        'txtNgayThang
        '
        Me.txtNgayThang.Location = New System.Drawing.Point(232, 8)
        Me.txtNgayThang.MaxLength = 15
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayThang.TabIndex = 3
        Me.txtNgayThang.Text = "txtNgayThang"
        '
        'lblSo
        '
        Me.lblSo.AutoSize = True
        Me.lblSo.Location = New System.Drawing.Point(12, 8)
        Me.lblSo.Name = "lblSo"
        Me.lblSo.Size = New System.Drawing.Size(22, 19)
        Me.lblSo.TabIndex = 5
        Me.lblSo.Text = "So"
        '
        'txtSo
        '
        Me.txtSo.Location = New System.Drawing.Point(44, 8)
        Me.txtSo.MaxLength = 15
        Me.txtSo.Name = "txtSo"
        Me.txtSo.Size = New System.Drawing.Size(86, 23)
        Me.txtSo.TabIndex = 4
        Me.txtSo.Text = "txtSo"
        '
        'lblSoTien
        '
        Me.lblSoTien.AutoSize = True
        Me.lblSoTien.Location = New System.Drawing.Point(24, 108)
        Me.lblSoTien.Name = "lblSoTien"
        Me.lblSoTien.Size = New System.Drawing.Size(49, 19)
        Me.lblSoTien.TabIndex = 6
        Me.lblSoTien.Text = "SoTien"
        '
        'txtSoTien
        '
        Me.txtSoTien.Location = New System.Drawing.Point(106, 108)
        Me.txtSoTien.MaxLength = 30
        Me.txtSoTien.Name = "txtSoTien"
        Me.txtSoTien.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTien.TabIndex = 5
        Me.txtSoTien.Text = "txtSoTien"
        Me.txtSoTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblPTThanhToan
        '
        Me.lblPTThanhToan.AutoSize = True
        Me.lblPTThanhToan.Location = New System.Drawing.Point(234, 110)
        Me.lblPTThanhToan.Name = "lblPTThanhToan"
        Me.lblPTThanhToan.Size = New System.Drawing.Size(93, 19)
        Me.lblPTThanhToan.TabIndex = 7
        Me.lblPTThanhToan.Text = "PTThanhToan"
        '
        'txtPTThanhToan
        '
        Me.txtPTThanhToan.Location = New System.Drawing.Point(342, 106)
        Me.txtPTThanhToan.MaxLength = 30
        Me.txtPTThanhToan.Name = "txtPTThanhToan"
        Me.txtPTThanhToan.Size = New System.Drawing.Size(116, 23)
        Me.txtPTThanhToan.TabIndex = 6
        Me.txtPTThanhToan.Text = "txtPTThanhToan"
        Me.txtPTThanhToan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDVTienTe
        '
        Me.lblDVTienTe.AutoSize = True
        Me.lblDVTienTe.Enabled = False
        Me.lblDVTienTe.Location = New System.Drawing.Point(140, 270)
        Me.lblDVTienTe.Name = "lblDVTienTe"
        Me.lblDVTienTe.Size = New System.Drawing.Size(67, 19)
        Me.lblDVTienTe.TabIndex = 8
        Me.lblDVTienTe.Text = "DVTienTe"
        Me.lblDVTienTe.Visible = False
        '
        'txtDVTienTe
        '
        Me.txtDVTienTe.Enabled = False
        Me.txtDVTienTe.Location = New System.Drawing.Point(188, 272)
        Me.txtDVTienTe.MaxLength = 30
        Me.txtDVTienTe.Name = "txtDVTienTe"
        Me.txtDVTienTe.Size = New System.Drawing.Size(116, 23)
        Me.txtDVTienTe.TabIndex = 7
        Me.txtDVTienTe.Text = "txtDVTienTe"
        Me.txtDVTienTe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDVTienTe.Visible = False
        '
        'lblNguoiDung
        '
        Me.lblNguoiDung.AutoSize = True
        Me.lblNguoiDung.Enabled = False
        Me.lblNguoiDung.Location = New System.Drawing.Point(144, 272)
        Me.lblNguoiDung.Name = "lblNguoiDung"
        Me.lblNguoiDung.Size = New System.Drawing.Size(74, 19)
        Me.lblNguoiDung.TabIndex = 9
        Me.lblNguoiDung.Text = "NguoiDung"
        Me.lblNguoiDung.Visible = False
        '
        'cboNguoiDung
        '
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung.Enabled = False
        Me.cboNguoiDung.Location = New System.Drawing.Point(190, 266)
        Me.cboNguoiDung.Name = "cboNguoiDung"
        Me.cboNguoiDung.Size = New System.Drawing.Size(116, 24)
        Me.cboNguoiDung.TabIndex = 8
        Me.cboNguoiDung.Visible = False
        '
        'lblCapDo
        '
        Me.lblCapDo.AutoSize = True
        Me.lblCapDo.Enabled = False
        Me.lblCapDo.Location = New System.Drawing.Point(162, 274)
        Me.lblCapDo.Name = "lblCapDo"
        Me.lblCapDo.Size = New System.Drawing.Size(48, 19)
        Me.lblCapDo.TabIndex = 10
        Me.lblCapDo.Text = "CapDo"
        Me.lblCapDo.Visible = False
        '
        'txtCapDo
        '
        Me.txtCapDo.Enabled = False
        Me.txtCapDo.Location = New System.Drawing.Point(182, 264)
        Me.txtCapDo.MaxLength = 30
        Me.txtCapDo.Name = "txtCapDo"
        Me.txtCapDo.Size = New System.Drawing.Size(116, 23)
        Me.txtCapDo.TabIndex = 9
        Me.txtCapDo.Text = "txtCapDo"
        Me.txtCapDo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtCapDo.Visible = False
        '
        'lblTGTN
        '
        Me.lblTGTN.AutoSize = True
        Me.lblTGTN.Enabled = False
        Me.lblTGTN.Location = New System.Drawing.Point(166, 270)
        Me.lblTGTN.Name = "lblTGTN"
        Me.lblTGTN.Size = New System.Drawing.Size(42, 19)
        Me.lblTGTN.TabIndex = 11
        Me.lblTGTN.Text = "TGTN"
        Me.lblTGTN.Visible = False
        '
        'txtTGTN
        '
        Me.txtTGTN.Enabled = False
        Me.txtTGTN.Location = New System.Drawing.Point(186, 266)
        Me.txtTGTN.MaxLength = 15
        Me.txtTGTN.Name = "txtTGTN"
        Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN.TabIndex = 10
        Me.txtTGTN.Text = "txtTGTN"
        Me.txtTGTN.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Enabled = False
        Me.lblStatus.Location = New System.Drawing.Point(146, 266)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(44, 19)
        Me.lblStatus.TabIndex = 12
        Me.lblStatus.Text = "Status"
        Me.lblStatus.Visible = False
        '
        'txtStatus
        '
        Me.txtStatus.Enabled = False
        Me.txtStatus.Location = New System.Drawing.Point(164, 262)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtStatus.TabIndex = 11
        Me.txtStatus.Text = "txtStatus"
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatus.Visible = False
        '
        'lblFlagType
        '
        Me.lblFlagType.AutoSize = True
        Me.lblFlagType.Enabled = False
        Me.lblFlagType.Location = New System.Drawing.Point(148, 258)
        Me.lblFlagType.Name = "lblFlagType"
        Me.lblFlagType.Size = New System.Drawing.Size(62, 19)
        Me.lblFlagType.TabIndex = 13
        Me.lblFlagType.Text = "FlagType"
        Me.lblFlagType.Visible = False
        '
        'txtFlagType
        '
        Me.txtFlagType.Enabled = False
        Me.txtFlagType.Location = New System.Drawing.Point(160, 260)
        Me.txtFlagType.MaxLength = 30
        Me.txtFlagType.Name = "txtFlagType"
        Me.txtFlagType.Size = New System.Drawing.Size(116, 23)
        Me.txtFlagType.TabIndex = 12
        Me.txtFlagType.Text = "txtFlagType"
        Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFlagType.Visible = False
        '
        'lblGroupMe
        '
        Me.lblGroupMe.AutoSize = True
        Me.lblGroupMe.Enabled = False
        Me.lblGroupMe.Location = New System.Drawing.Point(168, 268)
        Me.lblGroupMe.Name = "lblGroupMe"
        Me.lblGroupMe.Size = New System.Drawing.Size(62, 19)
        Me.lblGroupMe.TabIndex = 15
        Me.lblGroupMe.Text = "GroupMe"
        Me.lblGroupMe.Visible = False
        '
        'txtGroupMe
        '
        Me.txtGroupMe.Enabled = False
        Me.txtGroupMe.Location = New System.Drawing.Point(208, 258)
        Me.txtGroupMe.MaxLength = 30
        Me.txtGroupMe.Name = "txtGroupMe"
        Me.txtGroupMe.Size = New System.Drawing.Size(116, 23)
        Me.txtGroupMe.TabIndex = 14
        Me.txtGroupMe.Text = "txtGroupMe"
        Me.txtGroupMe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtGroupMe.Visible = False
        '
        'lblFolio
        '
        Me.lblFolio.AutoSize = True
        Me.lblFolio.Enabled = False
        Me.lblFolio.Location = New System.Drawing.Point(160, 252)
        Me.lblFolio.Name = "lblFolio"
        Me.lblFolio.Size = New System.Drawing.Size(35, 19)
        Me.lblFolio.TabIndex = 16
        Me.lblFolio.Text = "Folio"
        Me.lblFolio.Visible = False
        '
        'txtFolio
        '
        Me.txtFolio.Enabled = False
        Me.txtFolio.Location = New System.Drawing.Point(174, 270)
        Me.txtFolio.MaxLength = 30
        Me.txtFolio.Name = "txtFolio"
        Me.txtFolio.Size = New System.Drawing.Size(116, 23)
        Me.txtFolio.TabIndex = 15
        Me.txtFolio.Text = "txtFolio"
        Me.txtFolio.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFolio.Visible = False
        '
        'lblGuestName
        '
        Me.lblGuestName.AutoSize = True
        Me.lblGuestName.Location = New System.Drawing.Point(16, 50)
        Me.lblGuestName.Name = "lblGuestName"
        Me.lblGuestName.Size = New System.Drawing.Size(78, 19)
        Me.lblGuestName.TabIndex = 17
        Me.lblGuestName.Text = "GuestName"
        '
        'txtGuestName
        '
        Me.txtGuestName.Location = New System.Drawing.Point(102, 44)
        Me.txtGuestName.MaxLength = 50
        Me.txtGuestName.Name = "txtGuestName"
        Me.txtGuestName.Size = New System.Drawing.Size(116, 23)
        Me.txtGuestName.TabIndex = 16
        Me.txtGuestName.Text = "txtGuestName"
        '
        'lblCompany
        '
        Me.lblCompany.AutoSize = True
        Me.lblCompany.Location = New System.Drawing.Point(228, 48)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(64, 19)
        Me.lblCompany.TabIndex = 18
        Me.lblCompany.Text = "Company"
        '
        'txtCompany
        '
        Me.txtCompany.Location = New System.Drawing.Point(302, 44)
        Me.txtCompany.MaxLength = 100
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Size = New System.Drawing.Size(116, 23)
        Me.txtCompany.TabIndex = 17
        Me.txtCompany.Text = "txtCompany"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(20, 80)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(55, 19)
        Me.lblAddress.TabIndex = 19
        Me.lblAddress.Text = "Address"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(102, 80)
        Me.txtAddress.MaxLength = 100
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(116, 23)
        Me.txtAddress.TabIndex = 18
        Me.txtAddress.Text = "txtAddress"
        '
        'lblVATCode
        '
        Me.lblVATCode.AutoSize = True
        Me.lblVATCode.Location = New System.Drawing.Point(350, 80)
        Me.lblVATCode.Name = "lblVATCode"
        Me.lblVATCode.Size = New System.Drawing.Size(64, 19)
        Me.lblVATCode.TabIndex = 20
        Me.lblVATCode.Text = "VATCode"
        '
        'txtVATCode
        '
        Me.txtVATCode.Location = New System.Drawing.Point(428, 76)
        Me.txtVATCode.MaxLength = 20
        Me.txtVATCode.Name = "txtVATCode"
        Me.txtVATCode.Size = New System.Drawing.Size(116, 23)
        Me.txtVATCode.TabIndex = 19
        Me.txtVATCode.Text = "txtVATCode"
        '
        'lblInHouse
        '
        Me.lblInHouse.AutoSize = True
        Me.lblInHouse.Enabled = False
        Me.lblInHouse.Location = New System.Drawing.Point(154, 282)
        Me.lblInHouse.Name = "lblInHouse"
        Me.lblInHouse.Size = New System.Drawing.Size(56, 19)
        Me.lblInHouse.TabIndex = 21
        Me.lblInHouse.Text = "InHouse"
        Me.lblInHouse.Visible = False
        '
        'txtInHouse
        '
        Me.txtInHouse.Enabled = False
        Me.txtInHouse.Location = New System.Drawing.Point(190, 280)
        Me.txtInHouse.MaxLength = 30
        Me.txtInHouse.Name = "txtInHouse"
        Me.txtInHouse.Size = New System.Drawing.Size(116, 23)
        Me.txtInHouse.TabIndex = 20
        Me.txtInHouse.Text = "txtInHouse"
        Me.txtInHouse.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtInHouse.Visible = False
        '
        'chkIsContinue
        '
        Me.chkIsContinue.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIsContinue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkIsContinue.Location = New System.Drawing.Point(380, 10)
        Me.chkIsContinue.Name = "chkIsContinue"
        Me.chkIsContinue.Size = New System.Drawing.Size(158, 26)
        Me.chkIsContinue.TabIndex = 83
        Me.chkIsContinue.Text = "&Number Is Continue"
        '
        'frmInvoiceVAT
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(557, 199)
        Me.Controls.Add(Me.chkIsContinue)
        Me.Controls.Add(Me.txtParentRoot)
        Me.Controls.Add(Me.lblParentRoot)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtSo)
        Me.Controls.Add(Me.lblSo)
        Me.Controls.Add(Me.txtSoTien)
        Me.Controls.Add(Me.lblSoTien)
        Me.Controls.Add(Me.txtPTThanhToan)
        Me.Controls.Add(Me.lblPTThanhToan)
        Me.Controls.Add(Me.txtDVTienTe)
        Me.Controls.Add(Me.lblDVTienTe)
        Me.Controls.Add(Me.lblNguoiDung)
        Me.Controls.Add(Me.txtCapDo)
        Me.Controls.Add(Me.lblCapDo)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtFlagType)
        Me.Controls.Add(Me.lblFlagType)
        Me.Controls.Add(Me.txtGroupMe)
        Me.Controls.Add(Me.lblGroupMe)
        Me.Controls.Add(Me.txtFolio)
        Me.Controls.Add(Me.lblFolio)
        Me.Controls.Add(Me.txtGuestName)
        Me.Controls.Add(Me.lblGuestName)
        Me.Controls.Add(Me.txtCompany)
        Me.Controls.Add(Me.lblCompany)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.txtVATCode)
        Me.Controls.Add(Me.lblVATCode)
        Me.Controls.Add(Me.txtInHouse)
        Me.Controls.Add(Me.lblInHouse)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInvoiceVAT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmInvoiceVAT"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblParentRoot As System.Windows.Forms.Label
    Public WithEvents txtParentRoot As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblSo As System.Windows.Forms.Label
    Public WithEvents txtSo As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTien As System.Windows.Forms.Label
    Public WithEvents txtSoTien As System.Windows.Forms.TextBox
    Friend WithEvents lblPTThanhToan As System.Windows.Forms.Label
    Public WithEvents txtPTThanhToan As System.Windows.Forms.TextBox
    Friend WithEvents lblDVTienTe As System.Windows.Forms.Label
    Public WithEvents txtDVTienTe As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Friend WithEvents lblGroupMe As System.Windows.Forms.Label
    Public WithEvents txtGroupMe As System.Windows.Forms.TextBox
    Friend WithEvents lblFolio As System.Windows.Forms.Label
    Public WithEvents txtFolio As System.Windows.Forms.TextBox
    Friend WithEvents lblGuestName As System.Windows.Forms.Label
    Public WithEvents txtGuestName As System.Windows.Forms.TextBox
    Friend WithEvents lblCompany As System.Windows.Forms.Label
    Public WithEvents txtCompany As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Public WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblVATCode As System.Windows.Forms.Label
    Public WithEvents txtVATCode As System.Windows.Forms.TextBox
    Friend WithEvents lblInHouse As System.Windows.Forms.Label
    Public WithEvents txtInHouse As System.Windows.Forms.TextBox
    Public WithEvents chkIsContinue As System.Windows.Forms.CheckBox
End Class
