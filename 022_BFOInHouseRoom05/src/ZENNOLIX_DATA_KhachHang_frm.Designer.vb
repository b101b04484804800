<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZENNOLIX_DATA_KhachHang_frm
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

    Public WithEvents cmdCancel As Button
    Public WithEvents cmdOk As Button
    Public WithEvents cmdNone As Button
    Public WithEvents cmdPrint As Button
    Friend WithEvents lblID As Label
    Public WithEvents txtID As TextBox
    Friend WithEvents lblGUID As Label
    Public WithEvents txtGUID As TextBox
    Friend WithEvents lblMa As Label
    Public WithEvents txtMa As TextBox
    Friend WithEvents lblTen As Label
    Public WithEvents txtTen As TextBox
    Friend WithEvents lblTenNN As Label
    Public WithEvents txtTenNN As TextBox
    Friend WithEvents lblGhiChu As Label
    Public WithEvents txtGhiChu As TextBox
    Friend WithEvents lblIsDeleted As Label
    Public WithEvents txtIsDeleted As TextBox
    Friend WithEvents lblCreateDate As Label
    Public WithEvents txtCreateDate As TextBox
    Friend WithEvents lblUserID As Label
    Public WithEvents txtUserID As TextBox
    Friend WithEvents lblAutoID As Label
    Public WithEvents txtAutoID As TextBox
    Friend WithEvents lblNgayBatDau As Label
    Public WithEvents txtNgayBatDau As TextBox
    Friend WithEvents lblNgayKetThuc As Label
    Public WithEvents txtNgayKetThuc As TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblGUID = New System.Windows.Forms.Label()
        Me.txtGUID = New System.Windows.Forms.TextBox()
        Me.lblMa = New System.Windows.Forms.Label()
        Me.txtMa = New System.Windows.Forms.TextBox()
        Me.lblTen = New System.Windows.Forms.Label()
        Me.txtTen = New System.Windows.Forms.TextBox()
        Me.lblTenNN = New System.Windows.Forms.Label()
        Me.txtTenNN = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.lblIsDeleted = New System.Windows.Forms.Label()
        Me.txtIsDeleted = New System.Windows.Forms.TextBox()
        Me.lblCreateDate = New System.Windows.Forms.Label()
        Me.txtCreateDate = New System.Windows.Forms.TextBox()
        Me.lblUserID = New System.Windows.Forms.Label()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.lblAutoID = New System.Windows.Forms.Label()
        Me.txtAutoID = New System.Windows.Forms.TextBox()
        Me.lblNgayBatDau = New System.Windows.Forms.Label()
        Me.txtNgayBatDau = New System.Windows.Forms.TextBox()
        Me.lblNgayKetThuc = New System.Windows.Forms.Label()
        Me.txtNgayKetThuc = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(452, 410)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(373, 410)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdNone
        '
        Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNone.Location = New System.Drawing.Point(294, 410)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.Text = "&Done"
        '
        'cmdPrint
        '
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(100, 410)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.Text = "&Print"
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
        Me.lblGUID.Location = New System.Drawing.Point(37, 72)
        Me.lblGUID.Name = "lblGUID"
        Me.lblGUID.Size = New System.Drawing.Size(87, 19)
        Me.lblGUID.Text = "GUID"
        '
        'txtGUID
        '
        Me.txtGUID.Location = New System.Drawing.Point(147, 70)
        Me.txtGUID.Name = "txtGUID"
        Me.txtGUID.Size = New System.Drawing.Size(116, 23)
        Me.txtGUID.TabIndex = 1
        Me.txtGUID.Text = "txtGUID"
        '
        'lblMa
        '
        Me.lblMa.AutoSize = True
        Me.lblMa.Location = New System.Drawing.Point(37, 102)
        Me.lblMa.Name = "lblMa"
        Me.lblMa.Size = New System.Drawing.Size(87, 19)
        Me.lblMa.Text = "Ma"
        '
        'txtMa
        '
        Me.txtMa.Location = New System.Drawing.Point(147, 100)
        Me.txtMa.MaxLength = 50
        Me.txtMa.Name = "txtMa"
        Me.txtMa.Size = New System.Drawing.Size(116, 23)
        Me.txtMa.TabIndex = 2
        Me.txtMa.Text = "txtMa"
        '
        'lblTen
        '
        Me.lblTen.AutoSize = True
        Me.lblTen.Location = New System.Drawing.Point(37, 132)
        Me.lblTen.Name = "lblTen"
        Me.lblTen.Size = New System.Drawing.Size(87, 19)
        Me.lblTen.Text = "Ten"
        '
        'txtTen
        '
        Me.txtTen.Location = New System.Drawing.Point(147, 130)
        Me.txtTen.MaxLength = 250
        Me.txtTen.Name = "txtTen"
        Me.txtTen.Size = New System.Drawing.Size(116, 23)
        Me.txtTen.TabIndex = 3
        Me.txtTen.Text = "txtTen"
        '
        'lblTenNN
        '
        Me.lblTenNN.AutoSize = True
        Me.lblTenNN.Location = New System.Drawing.Point(37, 162)
        Me.lblTenNN.Name = "lblTenNN"
        Me.lblTenNN.Size = New System.Drawing.Size(87, 19)
        Me.lblTenNN.Text = "TenNN"
        '
        'txtTenNN
        '
        Me.txtTenNN.Location = New System.Drawing.Point(147, 160)
        Me.txtTenNN.MaxLength = 250
        Me.txtTenNN.Name = "txtTenNN"
        Me.txtTenNN.Size = New System.Drawing.Size(116, 23)
        Me.txtTenNN.TabIndex = 4
        Me.txtTenNN.Text = "txtTenNN"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(37, 192)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(87, 19)
        Me.lblGhiChu.Text = "GhiChu"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(147, 190)
        Me.txtGhiChu.MaxLength = 500
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(116, 23)
        Me.txtGhiChu.TabIndex = 5
        Me.txtGhiChu.Text = "txtGhiChu"
        Me.txtGhiChu.Multiline = True
        '
        'lblIsDeleted
        '
        Me.lblIsDeleted.AutoSize = True
        Me.lblIsDeleted.Location = New System.Drawing.Point(37, 222)
        Me.lblIsDeleted.Name = "lblIsDeleted"
        Me.lblIsDeleted.Size = New System.Drawing.Size(87, 19)
        Me.lblIsDeleted.Text = "IsDeleted"
        '
        'txtIsDeleted
        '
        Me.txtIsDeleted.Location = New System.Drawing.Point(147, 220)
        Me.txtIsDeleted.Name = "txtIsDeleted"
        Me.txtIsDeleted.Size = New System.Drawing.Size(116, 23)
        Me.txtIsDeleted.TabIndex = 6
        Me.txtIsDeleted.Text = "txtIsDeleted"
        '
        'lblCreateDate
        '
        Me.lblCreateDate.AutoSize = True
        Me.lblCreateDate.Location = New System.Drawing.Point(37, 252)
        Me.lblCreateDate.Name = "lblCreateDate"
        Me.lblCreateDate.Size = New System.Drawing.Size(87, 19)
        Me.lblCreateDate.Text = "CreateDate"
        '
        'txtCreateDate
        '
        Me.txtCreateDate.Location = New System.Drawing.Point(147, 250)
        Me.txtCreateDate.MaxLength = 15
        Me.txtCreateDate.Name = "txtCreateDate"
        Me.txtCreateDate.Size = New System.Drawing.Size(116, 23)
        Me.txtCreateDate.TabIndex = 7
        Me.txtCreateDate.Text = "txtCreateDate"
        '
        'lblUserID
        '
        Me.lblUserID.AutoSize = True
        Me.lblUserID.Location = New System.Drawing.Point(37, 282)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(87, 19)
        Me.lblUserID.Text = "UserID"
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(147, 280)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(116, 23)
        Me.txtUserID.TabIndex = 8
        Me.txtUserID.Text = "txtUserID"
        '
        'lblAutoID
        '
        Me.lblAutoID.AutoSize = True
        Me.lblAutoID.Location = New System.Drawing.Point(37, 312)
        Me.lblAutoID.Name = "lblAutoID"
        Me.lblAutoID.Size = New System.Drawing.Size(87, 19)
        Me.lblAutoID.Text = "AutoID"
        '
        'txtAutoID
        '
        Me.txtAutoID.Location = New System.Drawing.Point(147, 310)
        Me.txtAutoID.MaxLength = 30
        Me.txtAutoID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAutoID.Name = "txtAutoID"
        Me.txtAutoID.Size = New System.Drawing.Size(116, 23)
        Me.txtAutoID.TabIndex = 9
        Me.txtAutoID.Text = "txtAutoID"
        '
        'lblNgayBatDau
        '
        Me.lblNgayBatDau.AutoSize = True
        Me.lblNgayBatDau.Location = New System.Drawing.Point(37, 342)
        Me.lblNgayBatDau.Name = "lblNgayBatDau"
        Me.lblNgayBatDau.Size = New System.Drawing.Size(87, 19)
        Me.lblNgayBatDau.Text = "NgayBatDau"
        '
        'txtNgayBatDau
        '
        Me.txtNgayBatDau.Location = New System.Drawing.Point(147, 340)
        Me.txtNgayBatDau.MaxLength = 15
        Me.txtNgayBatDau.Name = "txtNgayBatDau"
        Me.txtNgayBatDau.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayBatDau.TabIndex = 10
        Me.txtNgayBatDau.Text = "txtNgayBatDau"
        '
        'lblNgayKetThuc
        '
        Me.lblNgayKetThuc.AutoSize = True
        Me.lblNgayKetThuc.Location = New System.Drawing.Point(37, 372)
        Me.lblNgayKetThuc.Name = "lblNgayKetThuc"
        Me.lblNgayKetThuc.Size = New System.Drawing.Size(87, 19)
        Me.lblNgayKetThuc.Text = "NgayKetThuc"
        '
        'txtNgayKetThuc
        '
        Me.txtNgayKetThuc.Location = New System.Drawing.Point(147, 370)
        Me.txtNgayKetThuc.MaxLength = 15
        Me.txtNgayKetThuc.Name = "txtNgayKetThuc"
        Me.txtNgayKetThuc.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayKetThuc.TabIndex = 11
        Me.txtNgayKetThuc.Text = "txtNgayKetThuc"
        '
        'ZENNOLIX_DATA_KhachHang_frm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 457)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtGUID)
        Me.Controls.Add(Me.lblGUID)
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtTen)
        Me.Controls.Add(Me.lblTen)
        Me.Controls.Add(Me.txtTenNN)
        Me.Controls.Add(Me.lblTenNN)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtIsDeleted)
        Me.Controls.Add(Me.lblIsDeleted)
        Me.Controls.Add(Me.txtCreateDate)
        Me.Controls.Add(Me.lblCreateDate)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.lblUserID)
        Me.Controls.Add(Me.txtAutoID)
        Me.Controls.Add(Me.lblAutoID)
        Me.Controls.Add(Me.txtNgayBatDau)
        Me.Controls.Add(Me.lblNgayBatDau)
        Me.Controls.Add(Me.txtNgayKetThuc)
        Me.Controls.Add(Me.lblNgayKetThuc)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ZENNOLIX_DATA_KhachHang_frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZENNOLIX_DATA_KhachHang_frm"
        Me.ResumeLayout(False)
    End Sub
End Class
