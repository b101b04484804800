Partial Class DMUC_CHHotels_frm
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
    Friend WithEvents lblHotelGUID As System.Windows.Forms.Label
    Public WithEvents txtHotelGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblHotelCode As System.Windows.Forms.Label
    Public WithEvents txtHotelCode As System.Windows.Forms.TextBox
    Friend WithEvents lblHotelName As System.Windows.Forms.Label
    Public WithEvents txtHotelName As System.Windows.Forms.TextBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Public WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblAddressGUID As System.Windows.Forms.Label
    Public WithEvents txtAddressGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblDBName As System.Windows.Forms.Label
    Public WithEvents txtDBName As System.Windows.Forms.TextBox
    Friend WithEvents lblIPAddress As System.Windows.Forms.Label
    Public WithEvents txtIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblDBNameMELREMEX As System.Windows.Forms.Label
    Public WithEvents txtDBNameMELREMEX As System.Windows.Forms.TextBox
    Friend WithEvents lblIPAddressMELREMEX As System.Windows.Forms.Label
    Public WithEvents txtIPAddressMELREMEX As System.Windows.Forms.TextBox
    Friend WithEvents lblHotelNotes As System.Windows.Forms.Label
    Public WithEvents txtHotelNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblPortNo As System.Windows.Forms.Label
    Public WithEvents txtPortNo As System.Windows.Forms.TextBox
    Friend WithEvents lblHotelCode1 As System.Windows.Forms.Label
    Public WithEvents txtHotelCode1 As System.Windows.Forms.TextBox
    Friend WithEvents lblHotelCode2 As System.Windows.Forms.Label
    Public WithEvents txtHotelCode2 As System.Windows.Forms.TextBox
    Friend WithEvents lblHotelCode3 As System.Windows.Forms.Label
    Public WithEvents txtHotelCode3 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblID = New System.Windows.Forms.Label
        Me.txtID = New System.Windows.Forms.TextBox
        Me.lblHotelGUID = New System.Windows.Forms.Label
        Me.txtHotelGUID = New System.Windows.Forms.TextBox
        Me.lblHotelCode = New System.Windows.Forms.Label
        Me.txtHotelCode = New System.Windows.Forms.TextBox
        Me.lblHotelName = New System.Windows.Forms.Label
        Me.txtHotelName = New System.Windows.Forms.TextBox
        Me.lblAddress = New System.Windows.Forms.Label
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.lblAddressGUID = New System.Windows.Forms.Label
        Me.txtAddressGUID = New System.Windows.Forms.TextBox
        Me.lblDBName = New System.Windows.Forms.Label
        Me.txtDBName = New System.Windows.Forms.TextBox
        Me.lblIPAddress = New System.Windows.Forms.Label
        Me.txtIPAddress = New System.Windows.Forms.TextBox
        Me.lblDBNameMELREMEX = New System.Windows.Forms.Label
        Me.txtDBNameMELREMEX = New System.Windows.Forms.TextBox
        Me.lblIPAddressMELREMEX = New System.Windows.Forms.Label
        Me.txtIPAddressMELREMEX = New System.Windows.Forms.TextBox
        Me.lblHotelNotes = New System.Windows.Forms.Label
        Me.txtHotelNotes = New System.Windows.Forms.TextBox
        Me.lblPortNo = New System.Windows.Forms.Label
        Me.txtPortNo = New System.Windows.Forms.TextBox
        Me.lblHotelCode1 = New System.Windows.Forms.Label
        Me.txtHotelCode1 = New System.Windows.Forms.TextBox
        Me.lblHotelCode2 = New System.Windows.Forms.Label
        Me.txtHotelCode2 = New System.Windows.Forms.TextBox
        Me.lblHotelCode3 = New System.Windows.Forms.Label
        Me.txtHotelCode3 = New System.Windows.Forms.TextBox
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
        'cmdPrint
        '
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(100, 475)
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
        Me.txtID.Location = New System.Drawing.Point(190, 40)
        Me.txtID.MaxLength = 30
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(116, 23)
        Me.txtID.TabIndex = 0
        Me.txtID.Text = "txtID"
        '
        'lblHotelGUID
        '
        Me.lblHotelGUID.AutoSize = True
        Me.lblHotelGUID.Location = New System.Drawing.Point(37, 70)
        Me.lblHotelGUID.Name = "lblHotelGUID"
        Me.lblHotelGUID.Size = New System.Drawing.Size(87, 19)
        Me.lblHotelGUID.Text = "HotelGUID"
        '
        'txtHotelGUID
        '
        Me.txtHotelGUID.Location = New System.Drawing.Point(190, 68)
        Me.txtHotelGUID.Name = "txtHotelGUID"
        Me.txtHotelGUID.Size = New System.Drawing.Size(116, 23)
        Me.txtHotelGUID.TabIndex = 1
        Me.txtHotelGUID.Text = "txtHotelGUID"
        '
        'lblHotelCode
        '
        Me.lblHotelCode.AutoSize = True
        Me.lblHotelCode.Location = New System.Drawing.Point(37, 98)
        Me.lblHotelCode.Name = "lblHotelCode"
        Me.lblHotelCode.Size = New System.Drawing.Size(87, 19)
        Me.lblHotelCode.Text = "HotelCode"
        '
        'txtHotelCode
        '
        Me.txtHotelCode.Location = New System.Drawing.Point(190, 96)
        Me.txtHotelCode.MaxLength = 50
        Me.txtHotelCode.Name = "txtHotelCode"
        Me.txtHotelCode.Size = New System.Drawing.Size(116, 23)
        Me.txtHotelCode.TabIndex = 2
        Me.txtHotelCode.Text = "txtHotelCode"
        '
        'lblHotelName
        '
        Me.lblHotelName.AutoSize = True
        Me.lblHotelName.Location = New System.Drawing.Point(37, 126)
        Me.lblHotelName.Name = "lblHotelName"
        Me.lblHotelName.Size = New System.Drawing.Size(87, 19)
        Me.lblHotelName.Text = "HotelName"
        '
        'txtHotelName
        '
        Me.txtHotelName.Location = New System.Drawing.Point(190, 124)
        Me.txtHotelName.MaxLength = 250
        Me.txtHotelName.Name = "txtHotelName"
        Me.txtHotelName.Size = New System.Drawing.Size(116, 23)
        Me.txtHotelName.TabIndex = 3
        Me.txtHotelName.Text = "txtHotelName"
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Location = New System.Drawing.Point(37, 154)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(87, 19)
        Me.lblAddress.Text = "Address"
        '
        'txtAddress
        '
        Me.txtAddress.Location = New System.Drawing.Point(190, 152)
        Me.txtAddress.MaxLength = 50
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(116, 23)
        Me.txtAddress.TabIndex = 4
        Me.txtAddress.Text = "txtAddress"
        '
        'lblAddressGUID
        '
        Me.lblAddressGUID.AutoSize = True
        Me.lblAddressGUID.Location = New System.Drawing.Point(37, 182)
        Me.lblAddressGUID.Name = "lblAddressGUID"
        Me.lblAddressGUID.Size = New System.Drawing.Size(87, 19)
        Me.lblAddressGUID.Text = "AddressGUID"
        '
        'txtAddressGUID
        '
        Me.txtAddressGUID.Location = New System.Drawing.Point(190, 180)
        Me.txtAddressGUID.Name = "txtAddressGUID"
        Me.txtAddressGUID.Size = New System.Drawing.Size(116, 23)
        Me.txtAddressGUID.TabIndex = 5
        Me.txtAddressGUID.Text = "txtAddressGUID"
        '
        'lblDBName
        '
        Me.lblDBName.AutoSize = True
        Me.lblDBName.Location = New System.Drawing.Point(37, 210)
        Me.lblDBName.Name = "lblDBName"
        Me.lblDBName.Size = New System.Drawing.Size(87, 19)
        Me.lblDBName.Text = "DBName"
        '
        'txtDBName
        '
        Me.txtDBName.Location = New System.Drawing.Point(190, 208)
        Me.txtDBName.MaxLength = 50
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(116, 23)
        Me.txtDBName.TabIndex = 6
        Me.txtDBName.Text = "txtDBName"
        '
        'lblIPAddress
        '
        Me.lblIPAddress.AutoSize = True
        Me.lblIPAddress.Location = New System.Drawing.Point(37, 238)
        Me.lblIPAddress.Name = "lblIPAddress"
        Me.lblIPAddress.Size = New System.Drawing.Size(87, 19)
        Me.lblIPAddress.Text = "IPAddress"
        '
        'txtIPAddress
        '
        Me.txtIPAddress.Location = New System.Drawing.Point(190, 236)
        Me.txtIPAddress.MaxLength = 50
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.Size = New System.Drawing.Size(116, 23)
        Me.txtIPAddress.TabIndex = 7
        Me.txtIPAddress.Text = "txtIPAddress"
        '
        'lblDBNameMELREMEX
        '
        Me.lblDBNameMELREMEX.AutoSize = True
        Me.lblDBNameMELREMEX.Location = New System.Drawing.Point(37, 266)
        Me.lblDBNameMELREMEX.Name = "lblDBNameMELREMEX"
        Me.lblDBNameMELREMEX.Size = New System.Drawing.Size(87, 19)
        Me.lblDBNameMELREMEX.Text = "DBNameMELREMEX"
        '
        'txtDBNameMELREMEX
        '
        Me.txtDBNameMELREMEX.Location = New System.Drawing.Point(190, 264)
        Me.txtDBNameMELREMEX.MaxLength = 50
        Me.txtDBNameMELREMEX.Name = "txtDBNameMELREMEX"
        Me.txtDBNameMELREMEX.Size = New System.Drawing.Size(116, 23)
        Me.txtDBNameMELREMEX.TabIndex = 8
        Me.txtDBNameMELREMEX.Text = "txtDBNameMELREMEX"
        '
        'lblIPAddressMELREMEX
        '
        Me.lblIPAddressMELREMEX.AutoSize = True
        Me.lblIPAddressMELREMEX.Location = New System.Drawing.Point(37, 294)
        Me.lblIPAddressMELREMEX.Name = "lblIPAddressMELREMEX"
        Me.lblIPAddressMELREMEX.Size = New System.Drawing.Size(87, 19)
        Me.lblIPAddressMELREMEX.Text = "IPAddressMELREMEX"
        '
        'txtIPAddressMELREMEX
        '
        Me.txtIPAddressMELREMEX.Location = New System.Drawing.Point(190, 292)
        Me.txtIPAddressMELREMEX.MaxLength = 50
        Me.txtIPAddressMELREMEX.Name = "txtIPAddressMELREMEX"
        Me.txtIPAddressMELREMEX.Size = New System.Drawing.Size(116, 23)
        Me.txtIPAddressMELREMEX.TabIndex = 9
        Me.txtIPAddressMELREMEX.Text = "txtIPAddressMELREMEX"
        '
        'lblHotelNotes
        '
        Me.lblHotelNotes.AutoSize = True
        Me.lblHotelNotes.Location = New System.Drawing.Point(37, 322)
        Me.lblHotelNotes.Name = "lblHotelNotes"
        Me.lblHotelNotes.Size = New System.Drawing.Size(87, 19)
        Me.lblHotelNotes.Text = "HotelNotes"
        '
        'txtHotelNotes
        '
        Me.txtHotelNotes.Location = New System.Drawing.Point(190, 320)
        Me.txtHotelNotes.MaxLength = 500
        Me.txtHotelNotes.Name = "txtHotelNotes"
        Me.txtHotelNotes.Size = New System.Drawing.Size(116, 23)
        Me.txtHotelNotes.TabIndex = 10
        Me.txtHotelNotes.Text = "txtHotelNotes"
        '
        'lblPortNo
        '
        Me.lblPortNo.AutoSize = True
        Me.lblPortNo.Location = New System.Drawing.Point(37, 350)
        Me.lblPortNo.Name = "lblPortNo"
        Me.lblPortNo.Size = New System.Drawing.Size(87, 19)
        Me.lblPortNo.Text = "PortNo"
        '
        'txtPortNo
        '
        Me.txtPortNo.Location = New System.Drawing.Point(190, 348)
        Me.txtPortNo.MaxLength = 30
        Me.txtPortNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPortNo.Name = "txtPortNo"
        Me.txtPortNo.Size = New System.Drawing.Size(116, 23)
        Me.txtPortNo.TabIndex = 11
        Me.txtPortNo.Text = "txtPortNo"
        '
        'lblHotelCode1
        '
        Me.lblHotelCode1.AutoSize = True
        Me.lblHotelCode1.Location = New System.Drawing.Point(37, 378)
        Me.lblHotelCode1.Name = "lblHotelCode1"
        Me.lblHotelCode1.Size = New System.Drawing.Size(87, 19)
        Me.lblHotelCode1.Text = "HotelCode1"
        '
        'txtHotelCode1
        '
        Me.txtHotelCode1.Location = New System.Drawing.Point(190, 376)
        Me.txtHotelCode1.MaxLength = 200
        Me.txtHotelCode1.Name = "txtHotelCode1"
        Me.txtHotelCode1.Size = New System.Drawing.Size(116, 23)
        Me.txtHotelCode1.TabIndex = 12
        Me.txtHotelCode1.Text = "txtHotelCode1"
        '
        'lblHotelCode2
        '
        Me.lblHotelCode2.AutoSize = True
        Me.lblHotelCode2.Location = New System.Drawing.Point(37, 406)
        Me.lblHotelCode2.Name = "lblHotelCode2"
        Me.lblHotelCode2.Size = New System.Drawing.Size(87, 19)
        Me.lblHotelCode2.Text = "HotelCode2"
        '
        'txtHotelCode2
        '
        Me.txtHotelCode2.Location = New System.Drawing.Point(190, 404)
        Me.txtHotelCode2.MaxLength = 200
        Me.txtHotelCode2.Name = "txtHotelCode2"
        Me.txtHotelCode2.Size = New System.Drawing.Size(116, 23)
        Me.txtHotelCode2.TabIndex = 13
        Me.txtHotelCode2.Text = "txtHotelCode2"
        '
        'lblHotelCode3
        '
        Me.lblHotelCode3.AutoSize = True
        Me.lblHotelCode3.Location = New System.Drawing.Point(37, 434)
        Me.lblHotelCode3.Name = "lblHotelCode3"
        Me.lblHotelCode3.Size = New System.Drawing.Size(87, 19)
        Me.lblHotelCode3.Text = "HotelCode3"
        '
        'txtHotelCode3
        '
        Me.txtHotelCode3.Location = New System.Drawing.Point(190, 432)
        Me.txtHotelCode3.MaxLength = 200
        Me.txtHotelCode3.Name = "txtHotelCode3"
        Me.txtHotelCode3.Size = New System.Drawing.Size(116, 23)
        Me.txtHotelCode3.TabIndex = 14
        Me.txtHotelCode3.Text = "txtHotelCode3"
        '
        'DMUC_CHHotels_frm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 522)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtHotelGUID)
        Me.Controls.Add(Me.lblHotelGUID)
        Me.Controls.Add(Me.txtHotelCode)
        Me.Controls.Add(Me.lblHotelCode)
        Me.Controls.Add(Me.txtHotelName)
        Me.Controls.Add(Me.lblHotelName)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.txtAddressGUID)
        Me.Controls.Add(Me.lblAddressGUID)
        Me.Controls.Add(Me.txtDBName)
        Me.Controls.Add(Me.lblDBName)
        Me.Controls.Add(Me.txtIPAddress)
        Me.Controls.Add(Me.lblIPAddress)
        Me.Controls.Add(Me.txtDBNameMELREMEX)
        Me.Controls.Add(Me.lblDBNameMELREMEX)
        Me.Controls.Add(Me.txtIPAddressMELREMEX)
        Me.Controls.Add(Me.lblIPAddressMELREMEX)
        Me.Controls.Add(Me.txtHotelNotes)
        Me.Controls.Add(Me.lblHotelNotes)
        Me.Controls.Add(Me.txtPortNo)
        Me.Controls.Add(Me.lblPortNo)
        Me.Controls.Add(Me.txtHotelCode1)
        Me.Controls.Add(Me.lblHotelCode1)
        Me.Controls.Add(Me.txtHotelCode2)
        Me.Controls.Add(Me.lblHotelCode2)
        Me.Controls.Add(Me.txtHotelCode3)
        Me.Controls.Add(Me.lblHotelCode3)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DMUC_CHHotels_frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DMUC_CHHotels_frm"
        Me.ResumeLayout(False)

    End Sub

End Class
