<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DMUC_FOPackagesDetails_Frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblGuid = New System.Windows.Forms.Label()
        Me.txtGuid = New System.Windows.Forms.TextBox()
        Me.lblParent = New System.Windows.Forms.Label()
        Me.txtParent = New System.Windows.Forms.TextBox()
        Me.lblParentGuid = New System.Windows.Forms.Label()
        Me.txtParentGuid = New System.Windows.Forms.TextBox()
        Me.lblPackageCode = New System.Windows.Forms.Label()
        Me.txtPackageCode = New System.Windows.Forms.TextBox()
        Me.lblNgayThang = New System.Windows.Forms.Label()
        Me.txtNgayThang = New System.Windows.Forms.TextBox()
        Me.lblMaTK = New System.Windows.Forms.Label()
        Me.cboMaTK = New System.Windows.Forms.ComboBox()
        Me.lblDonGia = New System.Windows.Forms.Label()
        Me.txtDonGia = New System.Windows.Forms.TextBox()
        Me.lblSoLuong = New System.Windows.Forms.Label()
        Me.txtSoLuong = New System.Windows.Forms.TextBox()
        Me.lblThanhTien = New System.Windows.Forms.Label()
        Me.txtThanhTien = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(329, 176)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(239, 176)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(81, 24)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(413, 176)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(81, 24)
        Me.cmdNone.TabIndex = 12
        Me.cmdNone.Text = "&Done"
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(104, 176)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(79, 24)
        Me.cmdPrint.TabIndex = 13
        Me.cmdPrint.Text = "&Help"
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(4, 26)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(21, 17)
        Me.lblID.TabIndex = 1
        Me.lblID.Text = "ID"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(69, 21)
        Me.txtID.MaxLength = 30
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(116, 23)
        Me.txtID.TabIndex = 0
        Me.txtID.Text = "txtID"
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGuid
        '
        Me.lblGuid.AutoSize = True
        Me.lblGuid.Location = New System.Drawing.Point(13, 43)
        Me.lblGuid.Name = "lblGuid"
        Me.lblGuid.Size = New System.Drawing.Size(38, 17)
        Me.lblGuid.TabIndex = 2
        Me.lblGuid.Text = "Guid"
        '
        'txtGuid
        '
        Me.txtGuid.Location = New System.Drawing.Point(79, 48)
        Me.txtGuid.Name = "txtGuid"
        Me.txtGuid.Size = New System.Drawing.Size(116, 23)
        Me.txtGuid.TabIndex = 1
        Me.txtGuid.Text = "txtGuid"
        '
        'lblParent
        '
        Me.lblParent.AutoSize = True
        Me.lblParent.Location = New System.Drawing.Point(13, 60)
        Me.lblParent.Name = "lblParent"
        Me.lblParent.Size = New System.Drawing.Size(50, 17)
        Me.lblParent.TabIndex = 3
        Me.lblParent.Text = "Parent"
        '
        'txtParent
        '
        Me.txtParent.Location = New System.Drawing.Point(61, 60)
        Me.txtParent.MaxLength = 30
        Me.txtParent.Name = "txtParent"
        Me.txtParent.Size = New System.Drawing.Size(116, 23)
        Me.txtParent.TabIndex = 2
        Me.txtParent.Text = "txtParent"
        Me.txtParent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblParentGuid
        '
        Me.lblParentGuid.AutoSize = True
        Me.lblParentGuid.Location = New System.Drawing.Point(23, 60)
        Me.lblParentGuid.Name = "lblParentGuid"
        Me.lblParentGuid.Size = New System.Drawing.Size(80, 17)
        Me.lblParentGuid.TabIndex = 4
        Me.lblParentGuid.Text = "ParentGuid"
        '
        'txtParentGuid
        '
        Me.txtParentGuid.Location = New System.Drawing.Point(116, 48)
        Me.txtParentGuid.Name = "txtParentGuid"
        Me.txtParentGuid.Size = New System.Drawing.Size(116, 23)
        Me.txtParentGuid.TabIndex = 3
        Me.txtParentGuid.Text = "txtParentGuid"
        '
        'lblPackageCode
        '
        Me.lblPackageCode.AutoSize = True
        Me.lblPackageCode.Location = New System.Drawing.Point(9, 8)
        Me.lblPackageCode.Name = "lblPackageCode"
        Me.lblPackageCode.Size = New System.Drawing.Size(100, 17)
        Me.lblPackageCode.TabIndex = 5
        Me.lblPackageCode.Text = "Package Code"
        '
        'txtPackageCode
        '
        Me.txtPackageCode.Location = New System.Drawing.Point(99, 8)
        Me.txtPackageCode.MaxLength = 10
        Me.txtPackageCode.Name = "txtPackageCode"
        Me.txtPackageCode.Size = New System.Drawing.Size(106, 23)
        Me.txtPackageCode.TabIndex = 4
        Me.txtPackageCode.Text = "txtPackageCode"
        '
        'lblNgayThang
        '
        Me.lblNgayThang.AutoSize = True
        Me.lblNgayThang.Location = New System.Drawing.Point(13, 77)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Size = New System.Drawing.Size(82, 17)
        Me.lblNgayThang.TabIndex = 6
        Me.lblNgayThang.Text = "NgayThang"
        '
        'txtNgayThang
        '
        Me.txtNgayThang.Location = New System.Drawing.Point(87, 79)
        Me.txtNgayThang.MaxLength = 10
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayThang.TabIndex = 5
        Me.txtNgayThang.Text = "txtNgayThang"
        '
        'lblMaTK
        '
        Me.lblMaTK.AutoSize = True
        Me.lblMaTK.Location = New System.Drawing.Point(9, 37)
        Me.lblMaTK.Name = "lblMaTK"
        Me.lblMaTK.Size = New System.Drawing.Size(96, 17)
        Me.lblMaTK.TabIndex = 7
        Me.lblMaTK.Text = "Account Code"
        '
        'cboMaTK
        '
        Me.cboMaTK.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMaTK.Location = New System.Drawing.Point(99, 35)
        Me.cboMaTK.Name = "cboMaTK"
        Me.cboMaTK.Size = New System.Drawing.Size(395, 24)
        Me.cboMaTK.TabIndex = 6
        '
        'lblDonGia
        '
        Me.lblDonGia.AutoSize = True
        Me.lblDonGia.Location = New System.Drawing.Point(154, 66)
        Me.lblDonGia.Name = "lblDonGia"
        Me.lblDonGia.Size = New System.Drawing.Size(69, 17)
        Me.lblDonGia.TabIndex = 8
        Me.lblDonGia.Text = "Unit Price"
        '
        'txtDonGia
        '
        Me.txtDonGia.Location = New System.Drawing.Point(220, 66)
        Me.txtDonGia.MaxLength = 30
        Me.txtDonGia.Name = "txtDonGia"
        Me.txtDonGia.Size = New System.Drawing.Size(89, 23)
        Me.txtDonGia.TabIndex = 7
        Me.txtDonGia.Text = "txtDonGia"
        Me.txtDonGia.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSoLuong
        '
        Me.lblSoLuong.AutoSize = True
        Me.lblSoLuong.Location = New System.Drawing.Point(9, 68)
        Me.lblSoLuong.Name = "lblSoLuong"
        Me.lblSoLuong.Size = New System.Drawing.Size(60, 17)
        Me.lblSoLuong.TabIndex = 9
        Me.lblSoLuong.Text = "Quanlity"
        '
        'txtSoLuong
        '
        Me.txtSoLuong.Location = New System.Drawing.Point(99, 63)
        Me.txtSoLuong.MaxLength = 30
        Me.txtSoLuong.Name = "txtSoLuong"
        Me.txtSoLuong.Size = New System.Drawing.Size(49, 23)
        Me.txtSoLuong.TabIndex = 8
        Me.txtSoLuong.Text = "txtSoLuong"
        Me.txtSoLuong.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThanhTien
        '
        Me.lblThanhTien.AutoSize = True
        Me.lblThanhTien.Location = New System.Drawing.Point(323, 66)
        Me.lblThanhTien.Name = "lblThanhTien"
        Me.lblThanhTien.Size = New System.Drawing.Size(56, 17)
        Me.lblThanhTien.TabIndex = 10
        Me.lblThanhTien.Text = "Amount"
        '
        'txtThanhTien
        '
        Me.txtThanhTien.Location = New System.Drawing.Point(393, 66)
        Me.txtThanhTien.MaxLength = 30
        Me.txtThanhTien.Name = "txtThanhTien"
        Me.txtThanhTien.Size = New System.Drawing.Size(101, 23)
        Me.txtThanhTien.TabIndex = 9
        Me.txtThanhTien.Text = "txtThanhTien"
        Me.txtThanhTien.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(9, 98)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(67, 17)
        Me.lblGhiChu.TabIndex = 11
        Me.lblGhiChu.Text = "Comment"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(99, 95)
        Me.txtGhiChu.MaxLength = 255
        Me.txtGhiChu.Multiline = True
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(395, 68)
        Me.txtGhiChu.TabIndex = 10
        Me.txtGhiChu.Text = "txtGhiChu"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblID)
        Me.GroupBox1.Controls.Add(Me.txtParentGuid)
        Me.GroupBox1.Controls.Add(Me.txtParent)
        Me.GroupBox1.Controls.Add(Me.txtNgayThang)
        Me.GroupBox1.Controls.Add(Me.lblParentGuid)
        Me.GroupBox1.Controls.Add(Me.lblNgayThang)
        Me.GroupBox1.Controls.Add(Me.txtGuid)
        Me.GroupBox1.Controls.Add(Me.lblParent)
        Me.GroupBox1.Controls.Add(Me.txtID)
        Me.GroupBox1.Controls.Add(Me.lblGuid)
        Me.GroupBox1.Location = New System.Drawing.Point(148, 323)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(253, 106)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        Me.GroupBox1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(351, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 17)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Price apply for one night"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DMUC_FOPackagesDetails_Frm
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(515, 209)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtPackageCode)
        Me.Controls.Add(Me.lblPackageCode)
        Me.Controls.Add(Me.cboMaTK)
        Me.Controls.Add(Me.lblMaTK)
        Me.Controls.Add(Me.txtDonGia)
        Me.Controls.Add(Me.lblDonGia)
        Me.Controls.Add(Me.txtSoLuong)
        Me.Controls.Add(Me.lblSoLuong)
        Me.Controls.Add(Me.txtThanhTien)
        Me.Controls.Add(Me.lblThanhTien)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DMUC_FOPackagesDetails_Frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DMUC_FOPackagesDetails_Frm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblID As System.Windows.Forms.Label
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblGuid As System.Windows.Forms.Label
    Public WithEvents txtGuid As System.Windows.Forms.TextBox
    Friend WithEvents lblParent As System.Windows.Forms.Label
    Public WithEvents txtParent As System.Windows.Forms.TextBox
    Friend WithEvents lblParentGuid As System.Windows.Forms.Label
    Public WithEvents txtParentGuid As System.Windows.Forms.TextBox
    Friend WithEvents lblPackageCode As System.Windows.Forms.Label
    Public WithEvents txtPackageCode As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK As System.Windows.Forms.Label
    Public WithEvents cboMaTK As System.Windows.Forms.ComboBox
    Friend WithEvents lblDonGia As System.Windows.Forms.Label
    Public WithEvents txtDonGia As System.Windows.Forms.TextBox
    Friend WithEvents lblSoLuong As System.Windows.Forms.Label
    Public WithEvents txtSoLuong As System.Windows.Forms.TextBox
    Friend WithEvents lblThanhTien As System.Windows.Forms.Label
    Public WithEvents txtThanhTien As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
End Class
