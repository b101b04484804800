Partial Class DMUC_CHTaiKhoanThongKe_FRM
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.lblID = New System.Windows.Forms.Label
        Me.txtID = New System.Windows.Forms.TextBox
        Me.lblParent = New System.Windows.Forms.Label
        Me.txtParent = New System.Windows.Forms.TextBox
        Me.lblMa = New System.Windows.Forms.Label
        Me.txtMa = New System.Windows.Forms.TextBox
        Me.lblTen = New System.Windows.Forms.Label
        Me.txtTen = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.lblMaTK1 = New System.Windows.Forms.Label
        Me.txtMaTK1 = New System.Windows.Forms.TextBox
        Me.lblMaTK2 = New System.Windows.Forms.Label
        Me.txtMaTK2 = New System.Windows.Forms.TextBox
        Me.lblMaTK3 = New System.Windows.Forms.Label
        Me.txtMaTK3 = New System.Windows.Forms.TextBox
        Me.lblMaTk4 = New System.Windows.Forms.Label
        Me.txtMaTk4 = New System.Windows.Forms.TextBox
        Me.lblSoTK1 = New System.Windows.Forms.Label
        Me.txtSoTK1 = New System.Windows.Forms.TextBox
        Me.lblSoTK2 = New System.Windows.Forms.Label
        Me.txtSoTK2 = New System.Windows.Forms.TextBox
        Me.lblFlagType = New System.Windows.Forms.Label
        Me.txtFlagType = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.lblTinhChat = New System.Windows.Forms.Label
        Me.txtTinhChat = New System.Windows.Forms.TextBox
        Me.lblMaTK5 = New System.Windows.Forms.Label
        Me.txtMaTK5 = New System.Windows.Forms.TextBox
        Me.lblMaTK6 = New System.Windows.Forms.Label
        Me.txtMaTK6 = New System.Windows.Forms.TextBox
        Me.lblMaTK7 = New System.Windows.Forms.Label
        Me.txtMaTK7 = New System.Windows.Forms.TextBox
        Me.lblMaTK8 = New System.Windows.Forms.Label
        Me.txtMaTK8 = New System.Windows.Forms.TextBox
        Me.lblMaTK9 = New System.Windows.Forms.Label
        Me.txtMaTK9 = New System.Windows.Forms.TextBox
        Me.lblMaTK10 = New System.Windows.Forms.Label
        Me.txtMaTK10 = New System.Windows.Forms.TextBox
        Me.lblMaTK11 = New System.Windows.Forms.Label
        Me.txtMaTK11 = New System.Windows.Forms.TextBox
        Me.lblMaTK12 = New System.Windows.Forms.Label
        Me.txtMaTK12 = New System.Windows.Forms.TextBox
        Me.lblSoTK3 = New System.Windows.Forms.Label
        Me.txtSoTK3 = New System.Windows.Forms.TextBox
        Me.lblSoTK4 = New System.Windows.Forms.Label
        Me.txtSoTK4 = New System.Windows.Forms.TextBox
        Me.lblSoTK5 = New System.Windows.Forms.Label
        Me.txtSoTK5 = New System.Windows.Forms.TextBox
        Me.lblSoTK6 = New System.Windows.Forms.Label
        Me.txtSoTK6 = New System.Windows.Forms.TextBox
        Me.lblSoTK7 = New System.Windows.Forms.Label
        Me.txtSoTK7 = New System.Windows.Forms.TextBox
        Me.lblSoTK8 = New System.Windows.Forms.Label
        Me.txtSoTK8 = New System.Windows.Forms.TextBox
        Me.lblSoTK9 = New System.Windows.Forms.Label
        Me.txtSoTK9 = New System.Windows.Forms.TextBox
        Me.lblSoTK10 = New System.Windows.Forms.Label
        Me.txtSoTK10 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(452, 475)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(373, 475)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdNone
        '
        Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNone.Location = New System.Drawing.Point(294, 475)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.Text = "&Done"
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(37, 42)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(87, 19)
        Me.lblID.Text = "Id"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(147, 40)
        Me.txtID.MaxLength = 30
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(116, 23)
        Me.txtID.TabIndex = 0
        Me.txtID.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtID.Text = "Id"
        '
        'lblParent
        '
        Me.lblParent.AutoSize = True
        Me.lblParent.Location = New System.Drawing.Point(37, 70)
        Me.lblParent.Name = "lblParent"
        Me.lblParent.Size = New System.Drawing.Size(87, 19)
        Me.lblParent.Text = "Parent"
        '
        'txtParent
        '
        Me.txtParent.Location = New System.Drawing.Point(147, 68)
        Me.txtParent.MaxLength = 30
        Me.txtParent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtParent.Name = "txtParent"
        Me.txtParent.Size = New System.Drawing.Size(116, 23)
        Me.txtParent.TabIndex = 1
        Me.txtParent.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtParent.Text = "Parent"
        '
        'lblMa
        '
        Me.lblMa.AutoSize = True
        Me.lblMa.Location = New System.Drawing.Point(37, 98)
        Me.lblMa.Name = "lblMa"
        Me.lblMa.Size = New System.Drawing.Size(87, 19)
        Me.lblMa.Text = "Ma"
        '
        'txtMa
        '
        Me.txtMa.Location = New System.Drawing.Point(147, 96)
        Me.txtMa.MaxLength = 10
        Me.txtMa.Name = "txtMa"
        Me.txtMa.Size = New System.Drawing.Size(116, 23)
        Me.txtMa.TabIndex = 2
        Me.txtMa.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMa.Text = "Ma"
        '
        'lblTen
        '
        Me.lblTen.AutoSize = True
        Me.lblTen.Location = New System.Drawing.Point(37, 126)
        Me.lblTen.Name = "lblTen"
        Me.lblTen.Size = New System.Drawing.Size(87, 19)
        Me.lblTen.Text = "Ten"
        '
        'txtTen
        '
        Me.txtTen.Location = New System.Drawing.Point(147, 124)
        Me.txtTen.MaxLength = 50
        Me.txtTen.Name = "txtTen"
        Me.txtTen.Size = New System.Drawing.Size(116, 23)
        Me.txtTen.TabIndex = 3
        Me.txtTen.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTen.Text = "Ten"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(37, 154)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(87, 19)
        Me.lblGhiChu.Text = "Ghichu"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(147, 152)
        Me.txtGhiChu.MaxLength = 100
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(116, 23)
        Me.txtGhiChu.TabIndex = 4
        Me.txtGhiChu.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtGhiChu.Text = "Ghichu"
        Me.txtGhiChu.Multiline = True
        '
        'lblMaTK1
        '
        Me.lblMaTK1.AutoSize = True
        Me.lblMaTK1.Location = New System.Drawing.Point(37, 182)
        Me.lblMaTK1.Name = "lblMaTK1"
        Me.lblMaTK1.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK1.Text = "Matk1"
        '
        'txtMaTK1
        '
        Me.txtMaTK1.Location = New System.Drawing.Point(147, 180)
        Me.txtMaTK1.MaxLength = 10
        Me.txtMaTK1.Name = "txtMaTK1"
        Me.txtMaTK1.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK1.TabIndex = 5
        Me.txtMaTK1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK1.Text = "Matk1"
        '
        'lblMaTK2
        '
        Me.lblMaTK2.AutoSize = True
        Me.lblMaTK2.Location = New System.Drawing.Point(37, 210)
        Me.lblMaTK2.Name = "lblMaTK2"
        Me.lblMaTK2.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK2.Text = "Matk2"
        '
        'txtMaTK2
        '
        Me.txtMaTK2.Location = New System.Drawing.Point(147, 208)
        Me.txtMaTK2.MaxLength = 10
        Me.txtMaTK2.Name = "txtMaTK2"
        Me.txtMaTK2.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK2.TabIndex = 6
        Me.txtMaTK2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK2.Text = "Matk2"
        '
        'lblMaTK3
        '
        Me.lblMaTK3.AutoSize = True
        Me.lblMaTK3.Location = New System.Drawing.Point(37, 238)
        Me.lblMaTK3.Name = "lblMaTK3"
        Me.lblMaTK3.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK3.Text = "Matk3"
        '
        'txtMaTK3
        '
        Me.txtMaTK3.Location = New System.Drawing.Point(147, 236)
        Me.txtMaTK3.MaxLength = 10
        Me.txtMaTK3.Name = "txtMaTK3"
        Me.txtMaTK3.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK3.TabIndex = 7
        Me.txtMaTK3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK3.Text = "Matk3"
        '
        'lblMaTk4
        '
        Me.lblMaTk4.AutoSize = True
        Me.lblMaTk4.Location = New System.Drawing.Point(37, 266)
        Me.lblMaTk4.Name = "lblMaTk4"
        Me.lblMaTk4.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTk4.Text = "Matk4"
        '
        'txtMaTk4
        '
        Me.txtMaTk4.Location = New System.Drawing.Point(147, 264)
        Me.txtMaTk4.MaxLength = 30
        Me.txtMaTk4.Name = "txtMaTk4"
        Me.txtMaTk4.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTk4.TabIndex = 8
        Me.txtMaTk4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTk4.Text = "Matk4"
        '
        'lblSoTK1
        '
        Me.lblSoTK1.AutoSize = True
        Me.lblSoTK1.Location = New System.Drawing.Point(37, 294)
        Me.lblSoTK1.Name = "lblSoTK1"
        Me.lblSoTK1.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTK1.Text = "Sotk1"
        '
        'txtSoTK1
        '
        Me.txtSoTK1.Location = New System.Drawing.Point(147, 292)
        Me.txtSoTK1.MaxLength = 30
        Me.txtSoTK1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoTK1.Name = "txtSoTK1"
        Me.txtSoTK1.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTK1.TabIndex = 9
        Me.txtSoTK1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoTK1.Text = "Sotk1"
        '
        'lblSoTK2
        '
        Me.lblSoTK2.AutoSize = True
        Me.lblSoTK2.Location = New System.Drawing.Point(37, 322)
        Me.lblSoTK2.Name = "lblSoTK2"
        Me.lblSoTK2.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTK2.Text = "Sotk2"
        '
        'txtSoTK2
        '
        Me.txtSoTK2.Location = New System.Drawing.Point(147, 320)
        Me.txtSoTK2.MaxLength = 30
        Me.txtSoTK2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoTK2.Name = "txtSoTK2"
        Me.txtSoTK2.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTK2.TabIndex = 10
        Me.txtSoTK2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoTK2.Text = "Sotk2"
        '
        'lblFlagType
        '
        Me.lblFlagType.AutoSize = True
        Me.lblFlagType.Location = New System.Drawing.Point(37, 350)
        Me.lblFlagType.Name = "lblFlagType"
        Me.lblFlagType.Size = New System.Drawing.Size(87, 19)
        Me.lblFlagType.Text = "Flagtype"
        '
        'txtFlagType
        '
        Me.txtFlagType.Location = New System.Drawing.Point(147, 348)
        Me.txtFlagType.MaxLength = 30
        Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFlagType.Name = "txtFlagType"
        Me.txtFlagType.Size = New System.Drawing.Size(116, 23)
        Me.txtFlagType.TabIndex = 11
        Me.txtFlagType.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtFlagType.Text = "Flagtype"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(37, 378)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(87, 19)
        Me.lblStatus.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(147, 376)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtStatus.TabIndex = 12
        Me.txtStatus.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtStatus.Text = "Status"
        '
        'lblTinhChat
        '
        Me.lblTinhChat.AutoSize = True
        Me.lblTinhChat.Location = New System.Drawing.Point(37, 406)
        Me.lblTinhChat.Name = "lblTinhChat"
        Me.lblTinhChat.Size = New System.Drawing.Size(87, 19)
        Me.lblTinhChat.Text = "Tinhchat"
        '
        'txtTinhChat
        '
        Me.txtTinhChat.Location = New System.Drawing.Point(147, 404)
        Me.txtTinhChat.MaxLength = 2
        Me.txtTinhChat.Name = "txtTinhChat"
        Me.txtTinhChat.Size = New System.Drawing.Size(116, 23)
        Me.txtTinhChat.TabIndex = 13
        Me.txtTinhChat.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtTinhChat.Text = "Tinhchat"
        '
        'lblMaTK5
        '
        Me.lblMaTK5.AutoSize = True
        Me.lblMaTK5.Location = New System.Drawing.Point(37, 434)
        Me.lblMaTK5.Name = "lblMaTK5"
        Me.lblMaTK5.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK5.Text = "Matk5"
        '
        'txtMaTK5
        '
        Me.txtMaTK5.Location = New System.Drawing.Point(147, 432)
        Me.txtMaTK5.MaxLength = 30
        Me.txtMaTK5.Name = "txtMaTK5"
        Me.txtMaTK5.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK5.TabIndex = 14
        Me.txtMaTK5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK5.Text = "Matk5"
        '
        'lblMaTK6
        '
        Me.lblMaTK6.AutoSize = True
        Me.lblMaTK6.Location = New System.Drawing.Point(290, 42)
        Me.lblMaTK6.Name = "lblMaTK6"
        Me.lblMaTK6.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK6.Text = "Matk6"
        '
        'txtMaTK6
        '
        Me.txtMaTK6.Location = New System.Drawing.Point(400, 40)
        Me.txtMaTK6.MaxLength = 30
        Me.txtMaTK6.Name = "txtMaTK6"
        Me.txtMaTK6.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK6.TabIndex = 15
        Me.txtMaTK6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK6.Text = "Matk6"
        '
        'lblMaTK7
        '
        Me.lblMaTK7.AutoSize = True
        Me.lblMaTK7.Location = New System.Drawing.Point(290, 70)
        Me.lblMaTK7.Name = "lblMaTK7"
        Me.lblMaTK7.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK7.Text = "Matk7"
        '
        'txtMaTK7
        '
        Me.txtMaTK7.Location = New System.Drawing.Point(400, 68)
        Me.txtMaTK7.MaxLength = 30
        Me.txtMaTK7.Name = "txtMaTK7"
        Me.txtMaTK7.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK7.TabIndex = 16
        Me.txtMaTK7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK7.Text = "Matk7"
        '
        'lblMaTK8
        '
        Me.lblMaTK8.AutoSize = True
        Me.lblMaTK8.Location = New System.Drawing.Point(290, 98)
        Me.lblMaTK8.Name = "lblMaTK8"
        Me.lblMaTK8.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK8.Text = "Matk8"
        '
        'txtMaTK8
        '
        Me.txtMaTK8.Location = New System.Drawing.Point(400, 96)
        Me.txtMaTK8.MaxLength = 30
        Me.txtMaTK8.Name = "txtMaTK8"
        Me.txtMaTK8.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK8.TabIndex = 17
        Me.txtMaTK8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK8.Text = "Matk8"
        '
        'lblMaTK9
        '
        Me.lblMaTK9.AutoSize = True
        Me.lblMaTK9.Location = New System.Drawing.Point(290, 126)
        Me.lblMaTK9.Name = "lblMaTK9"
        Me.lblMaTK9.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK9.Text = "Matk9"
        '
        'txtMaTK9
        '
        Me.txtMaTK9.Location = New System.Drawing.Point(400, 124)
        Me.txtMaTK9.MaxLength = 30
        Me.txtMaTK9.Name = "txtMaTK9"
        Me.txtMaTK9.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK9.TabIndex = 18
        Me.txtMaTK9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK9.Text = "Matk9"
        '
        'lblMaTK10
        '
        Me.lblMaTK10.AutoSize = True
        Me.lblMaTK10.Location = New System.Drawing.Point(290, 154)
        Me.lblMaTK10.Name = "lblMaTK10"
        Me.lblMaTK10.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK10.Text = "Matk10"
        '
        'txtMaTK10
        '
        Me.txtMaTK10.Location = New System.Drawing.Point(400, 152)
        Me.txtMaTK10.MaxLength = 30
        Me.txtMaTK10.Name = "txtMaTK10"
        Me.txtMaTK10.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK10.TabIndex = 19
        Me.txtMaTK10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK10.Text = "Matk10"
        '
        'lblMaTK11
        '
        Me.lblMaTK11.AutoSize = True
        Me.lblMaTK11.Location = New System.Drawing.Point(290, 182)
        Me.lblMaTK11.Name = "lblMaTK11"
        Me.lblMaTK11.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK11.Text = "Matk11"
        '
        'txtMaTK11
        '
        Me.txtMaTK11.Location = New System.Drawing.Point(400, 180)
        Me.txtMaTK11.MaxLength = 30
        Me.txtMaTK11.Name = "txtMaTK11"
        Me.txtMaTK11.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK11.TabIndex = 20
        Me.txtMaTK11.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK11.Text = "Matk11"
        '
        'lblMaTK12
        '
        Me.lblMaTK12.AutoSize = True
        Me.lblMaTK12.Location = New System.Drawing.Point(290, 210)
        Me.lblMaTK12.Name = "lblMaTK12"
        Me.lblMaTK12.Size = New System.Drawing.Size(87, 19)
        Me.lblMaTK12.Text = "Matk12"
        '
        'txtMaTK12
        '
        Me.txtMaTK12.Location = New System.Drawing.Point(400, 208)
        Me.txtMaTK12.MaxLength = 30
        Me.txtMaTK12.Name = "txtMaTK12"
        Me.txtMaTK12.Size = New System.Drawing.Size(116, 23)
        Me.txtMaTK12.TabIndex = 21
        Me.txtMaTK12.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtMaTK12.Text = "Matk12"
        '
        'lblSoTK3
        '
        Me.lblSoTK3.AutoSize = True
        Me.lblSoTK3.Location = New System.Drawing.Point(290, 238)
        Me.lblSoTK3.Name = "lblSoTK3"
        Me.lblSoTK3.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTK3.Text = "Sotk3"
        '
        'txtSoTK3
        '
        Me.txtSoTK3.Location = New System.Drawing.Point(400, 236)
        Me.txtSoTK3.MaxLength = 30
        Me.txtSoTK3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoTK3.Name = "txtSoTK3"
        Me.txtSoTK3.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTK3.TabIndex = 22
        Me.txtSoTK3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoTK3.Text = "Sotk3"
        '
        'lblSoTK4
        '
        Me.lblSoTK4.AutoSize = True
        Me.lblSoTK4.Location = New System.Drawing.Point(290, 266)
        Me.lblSoTK4.Name = "lblSoTK4"
        Me.lblSoTK4.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTK4.Text = "Sotk4"
        '
        'txtSoTK4
        '
        Me.txtSoTK4.Location = New System.Drawing.Point(400, 264)
        Me.txtSoTK4.MaxLength = 30
        Me.txtSoTK4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoTK4.Name = "txtSoTK4"
        Me.txtSoTK4.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTK4.TabIndex = 23
        Me.txtSoTK4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoTK4.Text = "Sotk4"
        '
        'lblSoTK5
        '
        Me.lblSoTK5.AutoSize = True
        Me.lblSoTK5.Location = New System.Drawing.Point(290, 294)
        Me.lblSoTK5.Name = "lblSoTK5"
        Me.lblSoTK5.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTK5.Text = "Sotk5"
        '
        'txtSoTK5
        '
        Me.txtSoTK5.Location = New System.Drawing.Point(400, 292)
        Me.txtSoTK5.MaxLength = 30
        Me.txtSoTK5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoTK5.Name = "txtSoTK5"
        Me.txtSoTK5.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTK5.TabIndex = 24
        Me.txtSoTK5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoTK5.Text = "Sotk5"
        '
        'lblSoTK6
        '
        Me.lblSoTK6.AutoSize = True
        Me.lblSoTK6.Location = New System.Drawing.Point(290, 322)
        Me.lblSoTK6.Name = "lblSoTK6"
        Me.lblSoTK6.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTK6.Text = "Sotk6"
        '
        'txtSoTK6
        '
        Me.txtSoTK6.Location = New System.Drawing.Point(400, 320)
        Me.txtSoTK6.MaxLength = 30
        Me.txtSoTK6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoTK6.Name = "txtSoTK6"
        Me.txtSoTK6.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTK6.TabIndex = 25
        Me.txtSoTK6.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoTK6.Text = "Sotk6"
        '
        'lblSoTK7
        '
        Me.lblSoTK7.AutoSize = True
        Me.lblSoTK7.Location = New System.Drawing.Point(290, 350)
        Me.lblSoTK7.Name = "lblSoTK7"
        Me.lblSoTK7.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTK7.Text = "Sotk7"
        '
        'txtSoTK7
        '
        Me.txtSoTK7.Location = New System.Drawing.Point(400, 348)
        Me.txtSoTK7.MaxLength = 30
        Me.txtSoTK7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoTK7.Name = "txtSoTK7"
        Me.txtSoTK7.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTK7.TabIndex = 26
        Me.txtSoTK7.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoTK7.Text = "Sotk7"
        '
        'lblSoTK8
        '
        Me.lblSoTK8.AutoSize = True
        Me.lblSoTK8.Location = New System.Drawing.Point(290, 378)
        Me.lblSoTK8.Name = "lblSoTK8"
        Me.lblSoTK8.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTK8.Text = "Sotk8"
        '
        'txtSoTK8
        '
        Me.txtSoTK8.Location = New System.Drawing.Point(400, 376)
        Me.txtSoTK8.MaxLength = 30
        Me.txtSoTK8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoTK8.Name = "txtSoTK8"
        Me.txtSoTK8.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTK8.TabIndex = 27
        Me.txtSoTK8.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoTK8.Text = "Sotk8"
        '
        'lblSoTK9
        '
        Me.lblSoTK9.AutoSize = True
        Me.lblSoTK9.Location = New System.Drawing.Point(290, 406)
        Me.lblSoTK9.Name = "lblSoTK9"
        Me.lblSoTK9.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTK9.Text = "Sotk9"
        '
        'txtSoTK9
        '
        Me.txtSoTK9.Location = New System.Drawing.Point(400, 404)
        Me.txtSoTK9.MaxLength = 30
        Me.txtSoTK9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoTK9.Name = "txtSoTK9"
        Me.txtSoTK9.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTK9.TabIndex = 28
        Me.txtSoTK9.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoTK9.Text = "Sotk9"
        '
        'lblSoTK10
        '
        Me.lblSoTK10.AutoSize = True
        Me.lblSoTK10.Location = New System.Drawing.Point(290, 434)
        Me.lblSoTK10.Name = "lblSoTK10"
        Me.lblSoTK10.Size = New System.Drawing.Size(87, 19)
        Me.lblSoTK10.Text = "Sotk10"
        '
        'txtSoTK10
        '
        Me.txtSoTK10.Location = New System.Drawing.Point(400, 432)
        Me.txtSoTK10.MaxLength = 30
        Me.txtSoTK10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoTK10.Name = "txtSoTK10"
        Me.txtSoTK10.Size = New System.Drawing.Size(116, 23)
        Me.txtSoTK10.TabIndex = 29
        Me.txtSoTK10.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtSoTK10.Text = "Sotk10"
        '
        'DMUC_CHTaiKhoanThongKe_FRM
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 522)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtParent)
        Me.Controls.Add(Me.lblParent)
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtTen)
        Me.Controls.Add(Me.lblTen)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtMaTK1)
        Me.Controls.Add(Me.lblMaTK1)
        Me.Controls.Add(Me.txtMaTK2)
        Me.Controls.Add(Me.lblMaTK2)
        Me.Controls.Add(Me.txtMaTK3)
        Me.Controls.Add(Me.lblMaTK3)
        Me.Controls.Add(Me.txtMaTk4)
        Me.Controls.Add(Me.lblMaTk4)
        Me.Controls.Add(Me.txtSoTK1)
        Me.Controls.Add(Me.lblSoTK1)
        Me.Controls.Add(Me.txtSoTK2)
        Me.Controls.Add(Me.lblSoTK2)
        Me.Controls.Add(Me.txtFlagType)
        Me.Controls.Add(Me.lblFlagType)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtTinhChat)
        Me.Controls.Add(Me.lblTinhChat)
        Me.Controls.Add(Me.txtMaTK5)
        Me.Controls.Add(Me.lblMaTK5)
        Me.Controls.Add(Me.txtMaTK6)
        Me.Controls.Add(Me.lblMaTK6)
        Me.Controls.Add(Me.txtMaTK7)
        Me.Controls.Add(Me.lblMaTK7)
        Me.Controls.Add(Me.txtMaTK8)
        Me.Controls.Add(Me.lblMaTK8)
        Me.Controls.Add(Me.txtMaTK9)
        Me.Controls.Add(Me.lblMaTK9)
        Me.Controls.Add(Me.txtMaTK10)
        Me.Controls.Add(Me.lblMaTK10)
        Me.Controls.Add(Me.txtMaTK11)
        Me.Controls.Add(Me.lblMaTK11)
        Me.Controls.Add(Me.txtMaTK12)
        Me.Controls.Add(Me.lblMaTK12)
        Me.Controls.Add(Me.txtSoTK3)
        Me.Controls.Add(Me.lblSoTK3)
        Me.Controls.Add(Me.txtSoTK4)
        Me.Controls.Add(Me.lblSoTK4)
        Me.Controls.Add(Me.txtSoTK5)
        Me.Controls.Add(Me.lblSoTK5)
        Me.Controls.Add(Me.txtSoTK6)
        Me.Controls.Add(Me.lblSoTK6)
        Me.Controls.Add(Me.txtSoTK7)
        Me.Controls.Add(Me.lblSoTK7)
        Me.Controls.Add(Me.txtSoTK8)
        Me.Controls.Add(Me.lblSoTK8)
        Me.Controls.Add(Me.txtSoTK9)
        Me.Controls.Add(Me.lblSoTK9)
        Me.Controls.Add(Me.txtSoTK10)
        Me.Controls.Add(Me.lblSoTK10)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DMUC_CHTaiKhoanThongKe_FRM"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DMUC_CHTaiKhoanThongKe_FRM"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Friend WithEvents lblID As System.Windows.Forms.Label
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblParent As System.Windows.Forms.Label
    Public WithEvents txtParent As System.Windows.Forms.TextBox
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Public WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblTen As System.Windows.Forms.Label
    Public WithEvents txtTen As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK1 As System.Windows.Forms.Label
    Public WithEvents txtMaTK1 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK2 As System.Windows.Forms.Label
    Public WithEvents txtMaTK2 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK3 As System.Windows.Forms.Label
    Public WithEvents txtMaTK3 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTk4 As System.Windows.Forms.Label
    Public WithEvents txtMaTk4 As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTK1 As System.Windows.Forms.Label
    Public WithEvents txtSoTK1 As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTK2 As System.Windows.Forms.Label
    Public WithEvents txtSoTK2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblTinhChat As System.Windows.Forms.Label
    Public WithEvents txtTinhChat As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK5 As System.Windows.Forms.Label
    Public WithEvents txtMaTK5 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK6 As System.Windows.Forms.Label
    Public WithEvents txtMaTK6 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK7 As System.Windows.Forms.Label
    Public WithEvents txtMaTK7 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK8 As System.Windows.Forms.Label
    Public WithEvents txtMaTK8 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK9 As System.Windows.Forms.Label
    Public WithEvents txtMaTK9 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK10 As System.Windows.Forms.Label
    Public WithEvents txtMaTK10 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK11 As System.Windows.Forms.Label
    Public WithEvents txtMaTK11 As System.Windows.Forms.TextBox
    Friend WithEvents lblMaTK12 As System.Windows.Forms.Label
    Public WithEvents txtMaTK12 As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTK3 As System.Windows.Forms.Label
    Public WithEvents txtSoTK3 As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTK4 As System.Windows.Forms.Label
    Public WithEvents txtSoTK4 As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTK5 As System.Windows.Forms.Label
    Public WithEvents txtSoTK5 As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTK6 As System.Windows.Forms.Label
    Public WithEvents txtSoTK6 As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTK7 As System.Windows.Forms.Label
    Public WithEvents txtSoTK7 As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTK8 As System.Windows.Forms.Label
    Public WithEvents txtSoTK8 As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTK9 As System.Windows.Forms.Label
    Public WithEvents txtSoTK9 As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTK10 As System.Windows.Forms.Label
    Public WithEvents txtSoTK10 As System.Windows.Forms.TextBox
End Class
