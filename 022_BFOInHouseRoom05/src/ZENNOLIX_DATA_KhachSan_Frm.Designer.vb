<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ZENNOLIX_DATA_KhachSan_Frm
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblID As System.Windows.Forms.Label
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblGUID As System.Windows.Forms.Label
    Public WithEvents txtGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblParent As System.Windows.Forms.Label
    Public WithEvents txtParent As System.Windows.Forms.TextBox
    Friend WithEvents lblParentGUID As System.Windows.Forms.Label
    Public WithEvents txtParentGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblSequency As System.Windows.Forms.Label
    Public WithEvents txtSequency As System.Windows.Forms.TextBox
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Public WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblHotelName As System.Windows.Forms.Label
    Public WithEvents txtHotelName As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblDBName As System.Windows.Forms.Label
    Public WithEvents txtDBName As System.Windows.Forms.TextBox
    Friend WithEvents lblIPAddress As System.Windows.Forms.Label
    Public WithEvents txtIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblIsDeleted As System.Windows.Forms.Label
    Public WithEvents txtIsDeleted As System.Windows.Forms.TextBox
    Friend WithEvents lblCreateDate As System.Windows.Forms.Label
    Public WithEvents txtCreateDate As System.Windows.Forms.TextBox
    Friend WithEvents lblUserID As System.Windows.Forms.Label
    Public WithEvents txtUserID As System.Windows.Forms.TextBox
    Friend WithEvents lblAutoID As System.Windows.Forms.Label
    Public WithEvents txtAutoID As System.Windows.Forms.TextBox
    Friend WithEvents lblMELREMEX_DBName As System.Windows.Forms.Label
    Public WithEvents txtMELREMEX_DBName As System.Windows.Forms.TextBox
    Friend WithEvents lblMELREMEX_IPAddress As System.Windows.Forms.Label
    Public WithEvents txtMELREMEX_IPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayBatDau As System.Windows.Forms.Label
    Public WithEvents txtNgayBatDau As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayKetThuc As System.Windows.Forms.Label
    Public WithEvents txtNgayKetThuc As System.Windows.Forms.TextBox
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
        Me.lblParent = New System.Windows.Forms.Label()
        Me.txtParent = New System.Windows.Forms.TextBox()
        Me.lblParentGUID = New System.Windows.Forms.Label()
        Me.txtParentGUID = New System.Windows.Forms.TextBox()
        Me.lblSequency = New System.Windows.Forms.Label()
        Me.txtSequency = New System.Windows.Forms.TextBox()
        Me.lblMa = New System.Windows.Forms.Label()
        Me.txtMa = New System.Windows.Forms.TextBox()
        Me.lblHotelName = New System.Windows.Forms.Label()
        Me.txtHotelName = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.lblDBName = New System.Windows.Forms.Label()
        Me.txtDBName = New System.Windows.Forms.TextBox()
        Me.lblIPAddress = New System.Windows.Forms.Label()
        Me.txtIPAddress = New System.Windows.Forms.TextBox()
        Me.lblIsDeleted = New System.Windows.Forms.Label()
        Me.txtIsDeleted = New System.Windows.Forms.TextBox()
        Me.lblCreateDate = New System.Windows.Forms.Label()
        Me.txtCreateDate = New System.Windows.Forms.TextBox()
        Me.lblUserID = New System.Windows.Forms.Label()
        Me.txtUserID = New System.Windows.Forms.TextBox()
        Me.lblAutoID = New System.Windows.Forms.Label()
        Me.txtAutoID = New System.Windows.Forms.TextBox()
        Me.lblMELREMEX_DBName = New System.Windows.Forms.Label()
        Me.txtMELREMEX_DBName = New System.Windows.Forms.TextBox()
        Me.lblMELREMEX_IPAddress = New System.Windows.Forms.Label()
        Me.txtMELREMEX_IPAddress = New System.Windows.Forms.TextBox()
        Me.lblNgayBatDau = New System.Windows.Forms.Label()
        Me.txtNgayBatDau = New System.Windows.Forms.TextBox()
        Me.lblNgayKetThuc = New System.Windows.Forms.Label()
        Me.txtNgayKetThuc = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(452, 147)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(373, 147)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdNone
        '
        Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNone.Location = New System.Drawing.Point(294, 147)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.Text = "&Done"
        '
        'cmdPrint
        '
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(100, 147)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.Text = "&Print"
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(100, 147)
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
        Me.lblGUID.Location = New System.Drawing.Point(37, 42)
        Me.lblGUID.Name = "lblGUID"
        Me.lblGUID.Size = New System.Drawing.Size(87, 19)
        Me.lblGUID.Text = "GUID"
        '
        'txtGUID
        '
        Me.txtGUID.Location = New System.Drawing.Point(147, 40)
        Me.txtGUID.Name = "txtGUID"
        Me.txtGUID.Size = New System.Drawing.Size(116, 23)
        Me.txtGUID.TabIndex = 1
        Me.txtGUID.Text = "txtGUID"
        '
        'lblParent
        '
        Me.lblParent.AutoSize = True
        Me.lblParent.Location = New System.Drawing.Point(37, 42)
        Me.lblParent.Name = "lblParent"
        Me.lblParent.Size = New System.Drawing.Size(87, 19)
        Me.lblParent.Text = "Parent"
        '
        'txtParent
        '
        Me.txtParent.Location = New System.Drawing.Point(147, 40)
        Me.txtParent.MaxLength = 30
        Me.txtParent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtParent.Name = "txtParent"
        Me.txtParent.Size = New System.Drawing.Size(116, 23)
        Me.txtParent.TabIndex = 2
        Me.txtParent.Text = "txtParent"
        '
        'lblParentGUID
        '
        Me.lblParentGUID.AutoSize = True
        Me.lblParentGUID.Location = New System.Drawing.Point(37, 42)
        Me.lblParentGUID.Name = "lblParentGUID"
        Me.lblParentGUID.Size = New System.Drawing.Size(87, 19)
        Me.lblParentGUID.Text = "ParentGUID"
        '
        'txtParentGUID
        '
        Me.txtParentGUID.Location = New System.Drawing.Point(147, 40)
        Me.txtParentGUID.Name = "txtParentGUID"
        Me.txtParentGUID.Size = New System.Drawing.Size(116, 23)
        Me.txtParentGUID.TabIndex = 3
        Me.txtParentGUID.Text = "txtParentGUID"
        '
        'lblSequency
        '
        Me.lblSequency.AutoSize = True
        Me.lblSequency.Location = New System.Drawing.Point(37, 42)
        Me.lblSequency.Name = "lblSequency"
        Me.lblSequency.Size = New System.Drawing.Size(87, 19)
        Me.lblSequency.Text = "Sequency"
        '
        'txtSequency
        '
        Me.txtSequency.Location = New System.Drawing.Point(147, 40)
        Me.txtSequency.MaxLength = 30
        Me.txtSequency.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSequency.Name = "txtSequency"
        Me.txtSequency.Size = New System.Drawing.Size(116, 23)
        Me.txtSequency.TabIndex = 4
        Me.txtSequency.Text = "txtSequency"
        '
        'lblMa
        '
        Me.lblMa.AutoSize = True
        Me.lblMa.Location = New System.Drawing.Point(37, 42)
        Me.lblMa.Name = "lblMa"
        Me.lblMa.Size = New System.Drawing.Size(87, 19)
        Me.lblMa.Text = "Ma"
        '
        'txtMa
        '
        Me.txtMa.Location = New System.Drawing.Point(147, 40)
        Me.txtMa.MaxLength = 50
        Me.txtMa.Name = "txtMa"
        Me.txtMa.Size = New System.Drawing.Size(116, 23)
        Me.txtMa.TabIndex = 5
        Me.txtMa.Text = "txtMa"
        '
        'lblHotelName
        '
        Me.lblHotelName.AutoSize = True
        Me.lblHotelName.Location = New System.Drawing.Point(37, 42)
        Me.lblHotelName.Name = "lblHotelName"
        Me.lblHotelName.Size = New System.Drawing.Size(87, 19)
        Me.lblHotelName.Text = "HotelName"
        '
        'txtHotelName
        '
        Me.txtHotelName.Location = New System.Drawing.Point(147, 40)
        Me.txtHotelName.MaxLength = 200
        Me.txtHotelName.Name = "txtHotelName"
        Me.txtHotelName.Size = New System.Drawing.Size(116, 23)
        Me.txtHotelName.TabIndex = 6
        Me.txtHotelName.Text = "txtHotelName"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(37, 42)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(87, 19)
        Me.lblGhiChu.Text = "GhiChu"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(147, 40)
        Me.txtGhiChu.MaxLength = 500
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(116, 23)
        Me.txtGhiChu.TabIndex = 7
        Me.txtGhiChu.Text = "txtGhiChu"
        Me.txtGhiChu.Multiline = True
        '
        'lblDBName
        '
        Me.lblDBName.AutoSize = True
        Me.lblDBName.Location = New System.Drawing.Point(37, 42)
        Me.lblDBName.Name = "lblDBName"
        Me.lblDBName.Size = New System.Drawing.Size(87, 19)
        Me.lblDBName.Text = "DBName"
        '
        'txtDBName
        '
        Me.txtDBName.Location = New System.Drawing.Point(147, 40)
        Me.txtDBName.MaxLength = 100
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(116, 23)
        Me.txtDBName.TabIndex = 8
        Me.txtDBName.Text = "txtDBName"
        '
        'lblIPAddress
        '
        Me.lblIPAddress.AutoSize = True
        Me.lblIPAddress.Location = New System.Drawing.Point(37, 42)
        Me.lblIPAddress.Name = "lblIPAddress"
        Me.lblIPAddress.Size = New System.Drawing.Size(87, 19)
        Me.lblIPAddress.Text = "IPAddress"
        '
        'txtIPAddress
        '
        Me.txtIPAddress.Location = New System.Drawing.Point(147, 40)
        Me.txtIPAddress.MaxLength = 500
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.Size = New System.Drawing.Size(116, 23)
        Me.txtIPAddress.TabIndex = 9
        Me.txtIPAddress.Text = "txtIPAddress"
        '
        'lblIsDeleted
        '
        Me.lblIsDeleted.AutoSize = True
        Me.lblIsDeleted.Location = New System.Drawing.Point(37, 42)
        Me.lblIsDeleted.Name = "lblIsDeleted"
        Me.lblIsDeleted.Size = New System.Drawing.Size(87, 19)
        Me.lblIsDeleted.Text = "IsDeleted"
        '
        'txtIsDeleted
        '
        Me.txtIsDeleted.Location = New System.Drawing.Point(147, 40)
        Me.txtIsDeleted.Name = "txtIsDeleted"
        Me.txtIsDeleted.Size = New System.Drawing.Size(116, 23)
        Me.txtIsDeleted.TabIndex = 10
        Me.txtIsDeleted.Text = "txtIsDeleted"
        '
        'lblCreateDate
        '
        Me.lblCreateDate.AutoSize = True
        Me.lblCreateDate.Location = New System.Drawing.Point(37, 42)
        Me.lblCreateDate.Name = "lblCreateDate"
        Me.lblCreateDate.Size = New System.Drawing.Size(87, 19)
        Me.lblCreateDate.Text = "CreateDate"
        '
        'txtCreateDate
        '
        Me.txtCreateDate.Location = New System.Drawing.Point(147, 40)
        Me.txtCreateDate.MaxLength = 15
        Me.txtCreateDate.Name = "txtCreateDate"
        Me.txtCreateDate.Size = New System.Drawing.Size(116, 23)
        Me.txtCreateDate.TabIndex = 11
        Me.txtCreateDate.Text = "txtCreateDate"
        '
        'lblUserID
        '
        Me.lblUserID.AutoSize = True
        Me.lblUserID.Location = New System.Drawing.Point(37, 42)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(87, 19)
        Me.lblUserID.Text = "UserID"
        '
        'txtUserID
        '
        Me.txtUserID.Location = New System.Drawing.Point(147, 40)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(116, 23)
        Me.txtUserID.TabIndex = 12
        Me.txtUserID.Text = "txtUserID"
        '
        'lblAutoID
        '
        Me.lblAutoID.AutoSize = True
        Me.lblAutoID.Location = New System.Drawing.Point(37, 42)
        Me.lblAutoID.Name = "lblAutoID"
        Me.lblAutoID.Size = New System.Drawing.Size(87, 19)
        Me.lblAutoID.Text = "AutoID"
        '
        'txtAutoID
        '
        Me.txtAutoID.Location = New System.Drawing.Point(147, 40)
        Me.txtAutoID.MaxLength = 30
        Me.txtAutoID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAutoID.Name = "txtAutoID"
        Me.txtAutoID.Size = New System.Drawing.Size(116, 23)
        Me.txtAutoID.TabIndex = 13
        Me.txtAutoID.Text = "txtAutoID"
        '
        'lblMELREMEX_DBName
        '
        Me.lblMELREMEX_DBName.AutoSize = True
        Me.lblMELREMEX_DBName.Location = New System.Drawing.Point(37, 42)
        Me.lblMELREMEX_DBName.Name = "lblMELREMEX_DBName"
        Me.lblMELREMEX_DBName.Size = New System.Drawing.Size(87, 19)
        Me.lblMELREMEX_DBName.Text = "MELREMEX_DBName"
        '
        'txtMELREMEX_DBName
        '
        Me.txtMELREMEX_DBName.Location = New System.Drawing.Point(147, 40)
        Me.txtMELREMEX_DBName.MaxLength = 50
        Me.txtMELREMEX_DBName.Name = "txtMELREMEX_DBName"
        Me.txtMELREMEX_DBName.Size = New System.Drawing.Size(116, 23)
        Me.txtMELREMEX_DBName.TabIndex = 14
        Me.txtMELREMEX_DBName.Text = "txtMELREMEX_DBName"
        '
        'lblMELREMEX_IPAddress
        '
        Me.lblMELREMEX_IPAddress.AutoSize = True
        Me.lblMELREMEX_IPAddress.Location = New System.Drawing.Point(37, 42)
        Me.lblMELREMEX_IPAddress.Name = "lblMELREMEX_IPAddress"
        Me.lblMELREMEX_IPAddress.Size = New System.Drawing.Size(87, 19)
        Me.lblMELREMEX_IPAddress.Text = "MELREMEX_IPAddress"
        '
        'txtMELREMEX_IPAddress
        '
        Me.txtMELREMEX_IPAddress.Location = New System.Drawing.Point(147, 40)
        Me.txtMELREMEX_IPAddress.MaxLength = 500
        Me.txtMELREMEX_IPAddress.Name = "txtMELREMEX_IPAddress"
        Me.txtMELREMEX_IPAddress.Size = New System.Drawing.Size(116, 23)
        Me.txtMELREMEX_IPAddress.TabIndex = 15
        Me.txtMELREMEX_IPAddress.Text = "txtMELREMEX_IPAddress"
        '
        'lblNgayBatDau
        '
        Me.lblNgayBatDau.AutoSize = True
        Me.lblNgayBatDau.Location = New System.Drawing.Point(37, 42)
        Me.lblNgayBatDau.Name = "lblNgayBatDau"
        Me.lblNgayBatDau.Size = New System.Drawing.Size(87, 19)
        Me.lblNgayBatDau.Text = "NgayBatDau"
        '
        'txtNgayBatDau
        '
        Me.txtNgayBatDau.Location = New System.Drawing.Point(147, 40)
        Me.txtNgayBatDau.MaxLength = 15
        Me.txtNgayBatDau.Name = "txtNgayBatDau"
        Me.txtNgayBatDau.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayBatDau.TabIndex = 16
        Me.txtNgayBatDau.Text = "txtNgayBatDau"
        '
        'lblNgayKetThuc
        '
        Me.lblNgayKetThuc.AutoSize = True
        Me.lblNgayKetThuc.Location = New System.Drawing.Point(37, 42)
        Me.lblNgayKetThuc.Name = "lblNgayKetThuc"
        Me.lblNgayKetThuc.Size = New System.Drawing.Size(87, 19)
        Me.lblNgayKetThuc.Text = "NgayKetThuc"
        '
        'txtNgayKetThuc
        '
        Me.txtNgayKetThuc.Location = New System.Drawing.Point(147, 40)
        Me.txtNgayKetThuc.MaxLength = 15
        Me.txtNgayKetThuc.Name = "txtNgayKetThuc"
        Me.txtNgayKetThuc.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayKetThuc.TabIndex = 17
        Me.txtNgayKetThuc.Text = "txtNgayKetThuc"
        '
        'ZENNOLIX_DATA_KhachSan_Frm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 194)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtGUID)
        Me.Controls.Add(Me.lblGUID)
        Me.Controls.Add(Me.txtParent)
        Me.Controls.Add(Me.lblParent)
        Me.Controls.Add(Me.txtParentGUID)
        Me.Controls.Add(Me.lblParentGUID)
        Me.Controls.Add(Me.txtSequency)
        Me.Controls.Add(Me.lblSequency)
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtHotelName)
        Me.Controls.Add(Me.lblHotelName)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtDBName)
        Me.Controls.Add(Me.lblDBName)
        Me.Controls.Add(Me.txtIPAddress)
        Me.Controls.Add(Me.lblIPAddress)
        Me.Controls.Add(Me.txtIsDeleted)
        Me.Controls.Add(Me.lblIsDeleted)
        Me.Controls.Add(Me.txtCreateDate)
        Me.Controls.Add(Me.lblCreateDate)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.lblUserID)
        Me.Controls.Add(Me.txtAutoID)
        Me.Controls.Add(Me.lblAutoID)
        Me.Controls.Add(Me.txtMELREMEX_DBName)
        Me.Controls.Add(Me.lblMELREMEX_DBName)
        Me.Controls.Add(Me.txtMELREMEX_IPAddress)
        Me.Controls.Add(Me.lblMELREMEX_IPAddress)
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
        Me.Name = "ZENNOLIX_DATA_KhachSan_Frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZENNOLIX_DATA_KhachSan_Frm"
        Me.ResumeLayout(False)

    End Sub

End Class
