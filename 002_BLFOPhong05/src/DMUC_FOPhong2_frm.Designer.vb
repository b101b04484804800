Partial Class DMUC_FOPhong2_frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.lblID = New System.Windows.Forms.Label
        Me.txtID = New System.Windows.Forms.TextBox
        Me.lblHotelId = New System.Windows.Forms.Label
        Me.txtHotelId = New System.Windows.Forms.TextBox
        Me.lblGUID = New System.Windows.Forms.Label
        Me.txtGUID = New System.Windows.Forms.TextBox
        Me.lblConnectRType = New System.Windows.Forms.Label
        Me.txtConnectRType = New System.Windows.Forms.TextBox
        Me.lblConnectRTypeName = New System.Windows.Forms.Label
        Me.txtConnectRTypeName = New System.Windows.Forms.TextBox
        Me.lblConnectRoomNo = New System.Windows.Forms.Label
        Me.txtConnectRoomNo = New System.Windows.Forms.TextBox
        Me.lblRT1 = New System.Windows.Forms.Label
        Me.txtRT1 = New System.Windows.Forms.TextBox
        Me.lblRN1 = New System.Windows.Forms.Label
        Me.txtRN1 = New System.Windows.Forms.TextBox
        Me.lblRT2 = New System.Windows.Forms.Label
        Me.txtRT2 = New System.Windows.Forms.TextBox
        Me.lblRN2 = New System.Windows.Forms.Label
        Me.txtRN2 = New System.Windows.Forms.TextBox
        Me.lblRT3 = New System.Windows.Forms.Label
        Me.txtRT3 = New System.Windows.Forms.TextBox
        Me.lblRN3 = New System.Windows.Forms.Label
        Me.txtRN3 = New System.Windows.Forms.TextBox
        Me.lblRT4 = New System.Windows.Forms.Label
        Me.txtRT4 = New System.Windows.Forms.TextBox
        Me.lblRN4 = New System.Windows.Forms.Label
        Me.txtRN4 = New System.Windows.Forms.TextBox
        Me.lblRT5 = New System.Windows.Forms.Label
        Me.txtRT5 = New System.Windows.Forms.TextBox
        Me.lblRN5 = New System.Windows.Forms.Label
        Me.txtRN5 = New System.Windows.Forms.TextBox
        Me.lblRT6 = New System.Windows.Forms.Label
        Me.txtRT6 = New System.Windows.Forms.TextBox
        Me.lblRN6 = New System.Windows.Forms.Label
        Me.txtRN6 = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(375, 524)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(290, 524)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdNone
        '
        Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdNone.Location = New System.Drawing.Point(460, 524)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.Text = "&Done"
        '
        'cmdPrint
        '
        Me.cmdPrint.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdPrint.Location = New System.Drawing.Point(100, 524)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.Text = "&Print"
        '
        'cmdHelp
        '
        Me.cmdHelp.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdHelp.Location = New System.Drawing.Point(200, 524)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(80, 25)
        Me.cmdHelp.Text = "&Help"
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(12, 14)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(87, 19)
        Me.lblID.Text = "ID"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(147, 12)
        Me.txtID.MaxLength = 30
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(116, 23)
        Me.txtID.TabIndex = 0
        Me.txtID.Text = "txtID"
        '
        'lblHotelId
        '
        Me.lblHotelId.AutoSize = True
        Me.lblHotelId.Location = New System.Drawing.Point(12, 42)
        Me.lblHotelId.Name = "lblHotelId"
        Me.lblHotelId.Size = New System.Drawing.Size(87, 19)
        Me.lblHotelId.Text = "HotelId"
        '
        'txtHotelId
        '
        Me.txtHotelId.Location = New System.Drawing.Point(147, 40)
        Me.txtHotelId.Name = "txtHotelId"
        Me.txtHotelId.Size = New System.Drawing.Size(116, 23)
        Me.txtHotelId.TabIndex = 1
        Me.txtHotelId.Text = "txtHotelId"
        '
        'lblGUID
        '
        Me.lblGUID.AutoSize = True
        Me.lblGUID.Location = New System.Drawing.Point(12, 70)
        Me.lblGUID.Name = "lblGUID"
        Me.lblGUID.Size = New System.Drawing.Size(87, 19)
        Me.lblGUID.Text = "GUID"
        '
        'txtGUID
        '
        Me.txtGUID.Location = New System.Drawing.Point(147, 68)
        Me.txtGUID.Name = "txtGUID"
        Me.txtGUID.Size = New System.Drawing.Size(116, 23)
        Me.txtGUID.TabIndex = 2
        Me.txtGUID.Text = "txtGUID"
        '
        'lblConnectRType
        '
        Me.lblConnectRType.AutoSize = True
        Me.lblConnectRType.Location = New System.Drawing.Point(12, 98)
        Me.lblConnectRType.Name = "lblConnectRType"
        Me.lblConnectRType.Size = New System.Drawing.Size(87, 19)
        Me.lblConnectRType.Text = "ConnectRType"
        '
        'txtConnectRType
        '
        Me.txtConnectRType.Location = New System.Drawing.Point(147, 96)
        Me.txtConnectRType.MaxLength = 20
        Me.txtConnectRType.Name = "txtConnectRType"
        Me.txtConnectRType.Size = New System.Drawing.Size(116, 23)
        Me.txtConnectRType.TabIndex = 3
        Me.txtConnectRType.Text = "txtConnectRType"
        '
        'lblConnectRTypeName
        '
        Me.lblConnectRTypeName.AutoSize = True
        Me.lblConnectRTypeName.Location = New System.Drawing.Point(12, 126)
        Me.lblConnectRTypeName.Name = "lblConnectRTypeName"
        Me.lblConnectRTypeName.Size = New System.Drawing.Size(87, 19)
        Me.lblConnectRTypeName.Text = "ConnectRTypeName"
        '
        'txtConnectRTypeName
        '
        Me.txtConnectRTypeName.Location = New System.Drawing.Point(147, 124)
        Me.txtConnectRTypeName.MaxLength = 50
        Me.txtConnectRTypeName.Name = "txtConnectRTypeName"
        Me.txtConnectRTypeName.Size = New System.Drawing.Size(116, 23)
        Me.txtConnectRTypeName.TabIndex = 4
        Me.txtConnectRTypeName.Text = "txtConnectRTypeName"
        '
        'lblConnectRoomNo
        '
        Me.lblConnectRoomNo.AutoSize = True
        Me.lblConnectRoomNo.Location = New System.Drawing.Point(12, 154)
        Me.lblConnectRoomNo.Name = "lblConnectRoomNo"
        Me.lblConnectRoomNo.Size = New System.Drawing.Size(87, 19)
        Me.lblConnectRoomNo.Text = "ConnectRoomNo"
        '
        'txtConnectRoomNo
        '
        Me.txtConnectRoomNo.Location = New System.Drawing.Point(147, 152)
        Me.txtConnectRoomNo.MaxLength = 50
        Me.txtConnectRoomNo.Name = "txtConnectRoomNo"
        Me.txtConnectRoomNo.Size = New System.Drawing.Size(116, 23)
        Me.txtConnectRoomNo.TabIndex = 5
        Me.txtConnectRoomNo.Text = "txtConnectRoomNo"
        '
        'lblRT1
        '
        Me.lblRT1.AutoSize = True
        Me.lblRT1.Location = New System.Drawing.Point(12, 182)
        Me.lblRT1.Name = "lblRT1"
        Me.lblRT1.Size = New System.Drawing.Size(87, 19)
        Me.lblRT1.Text = "RT1"
        '
        'txtRT1
        '
        Me.txtRT1.Location = New System.Drawing.Point(147, 180)
        Me.txtRT1.MaxLength = 20
        Me.txtRT1.Name = "txtRT1"
        Me.txtRT1.Size = New System.Drawing.Size(116, 23)
        Me.txtRT1.TabIndex = 6
        Me.txtRT1.Text = "txtRT1"
        '
        'lblRN1
        '
        Me.lblRN1.AutoSize = True
        Me.lblRN1.Location = New System.Drawing.Point(12, 210)
        Me.lblRN1.Name = "lblRN1"
        Me.lblRN1.Size = New System.Drawing.Size(87, 19)
        Me.lblRN1.Text = "RN1"
        '
        'txtRN1
        '
        Me.txtRN1.Location = New System.Drawing.Point(147, 208)
        Me.txtRN1.MaxLength = 20
        Me.txtRN1.Name = "txtRN1"
        Me.txtRN1.Size = New System.Drawing.Size(116, 23)
        Me.txtRN1.TabIndex = 7
        Me.txtRN1.Text = "txtRN1"
        '
        'lblRT2
        '
        Me.lblRT2.AutoSize = True
        Me.lblRT2.Location = New System.Drawing.Point(12, 238)
        Me.lblRT2.Name = "lblRT2"
        Me.lblRT2.Size = New System.Drawing.Size(87, 19)
        Me.lblRT2.Text = "RT2"
        '
        'txtRT2
        '
        Me.txtRT2.Location = New System.Drawing.Point(147, 236)
        Me.txtRT2.MaxLength = 20
        Me.txtRT2.Name = "txtRT2"
        Me.txtRT2.Size = New System.Drawing.Size(116, 23)
        Me.txtRT2.TabIndex = 8
        Me.txtRT2.Text = "txtRT2"
        '
        'lblRN2
        '
        Me.lblRN2.AutoSize = True
        Me.lblRN2.Location = New System.Drawing.Point(12, 266)
        Me.lblRN2.Name = "lblRN2"
        Me.lblRN2.Size = New System.Drawing.Size(87, 19)
        Me.lblRN2.Text = "RN2"
        '
        'txtRN2
        '
        Me.txtRN2.Location = New System.Drawing.Point(147, 264)
        Me.txtRN2.MaxLength = 20
        Me.txtRN2.Name = "txtRN2"
        Me.txtRN2.Size = New System.Drawing.Size(116, 23)
        Me.txtRN2.TabIndex = 9
        Me.txtRN2.Text = "txtRN2"
        '
        'lblRT3
        '
        Me.lblRT3.AutoSize = True
        Me.lblRT3.Location = New System.Drawing.Point(12, 294)
        Me.lblRT3.Name = "lblRT3"
        Me.lblRT3.Size = New System.Drawing.Size(87, 19)
        Me.lblRT3.Text = "RT3"
        '
        'txtRT3
        '
        Me.txtRT3.Location = New System.Drawing.Point(147, 292)
        Me.txtRT3.MaxLength = 20
        Me.txtRT3.Name = "txtRT3"
        Me.txtRT3.Size = New System.Drawing.Size(116, 23)
        Me.txtRT3.TabIndex = 10
        Me.txtRT3.Text = "txtRT3"
        '
        'lblRN3
        '
        Me.lblRN3.AutoSize = True
        Me.lblRN3.Location = New System.Drawing.Point(12, 322)
        Me.lblRN3.Name = "lblRN3"
        Me.lblRN3.Size = New System.Drawing.Size(87, 19)
        Me.lblRN3.Text = "RN3"
        '
        'txtRN3
        '
        Me.txtRN3.Location = New System.Drawing.Point(147, 320)
        Me.txtRN3.MaxLength = 20
        Me.txtRN3.Name = "txtRN3"
        Me.txtRN3.Size = New System.Drawing.Size(116, 23)
        Me.txtRN3.TabIndex = 11
        Me.txtRN3.Text = "txtRN3"
        '
        'lblRT4
        '
        Me.lblRT4.AutoSize = True
        Me.lblRT4.Location = New System.Drawing.Point(12, 350)
        Me.lblRT4.Name = "lblRT4"
        Me.lblRT4.Size = New System.Drawing.Size(87, 19)
        Me.lblRT4.Text = "RT4"
        '
        'txtRT4
        '
        Me.txtRT4.Location = New System.Drawing.Point(147, 348)
        Me.txtRT4.MaxLength = 20
        Me.txtRT4.Name = "txtRT4"
        Me.txtRT4.Size = New System.Drawing.Size(116, 23)
        Me.txtRT4.TabIndex = 12
        Me.txtRT4.Text = "txtRT4"
        '
        'lblRN4
        '
        Me.lblRN4.AutoSize = True
        Me.lblRN4.Location = New System.Drawing.Point(12, 378)
        Me.lblRN4.Name = "lblRN4"
        Me.lblRN4.Size = New System.Drawing.Size(87, 19)
        Me.lblRN4.Text = "RN4"
        '
        'txtRN4
        '
        Me.txtRN4.Location = New System.Drawing.Point(147, 376)
        Me.txtRN4.MaxLength = 20
        Me.txtRN4.Name = "txtRN4"
        Me.txtRN4.Size = New System.Drawing.Size(116, 23)
        Me.txtRN4.TabIndex = 13
        Me.txtRN4.Text = "txtRN4"
        '
        'lblRT5
        '
        Me.lblRT5.AutoSize = True
        Me.lblRT5.Location = New System.Drawing.Point(12, 406)
        Me.lblRT5.Name = "lblRT5"
        Me.lblRT5.Size = New System.Drawing.Size(87, 19)
        Me.lblRT5.Text = "RT5"
        '
        'txtRT5
        '
        Me.txtRT5.Location = New System.Drawing.Point(147, 404)
        Me.txtRT5.MaxLength = 20
        Me.txtRT5.Name = "txtRT5"
        Me.txtRT5.Size = New System.Drawing.Size(116, 23)
        Me.txtRT5.TabIndex = 14
        Me.txtRT5.Text = "txtRT5"
        '
        'lblRN5
        '
        Me.lblRN5.AutoSize = True
        Me.lblRN5.Location = New System.Drawing.Point(12, 434)
        Me.lblRN5.Name = "lblRN5"
        Me.lblRN5.Size = New System.Drawing.Size(87, 19)
        Me.lblRN5.Text = "RN5"
        '
        'txtRN5
        '
        Me.txtRN5.Location = New System.Drawing.Point(147, 432)
        Me.txtRN5.MaxLength = 20
        Me.txtRN5.Name = "txtRN5"
        Me.txtRN5.Size = New System.Drawing.Size(116, 23)
        Me.txtRN5.TabIndex = 15
        Me.txtRN5.Text = "txtRN5"
        '
        'lblRT6
        '
        Me.lblRT6.AutoSize = True
        Me.lblRT6.Location = New System.Drawing.Point(12, 462)
        Me.lblRT6.Name = "lblRT6"
        Me.lblRT6.Size = New System.Drawing.Size(87, 19)
        Me.lblRT6.Text = "RT6"
        '
        'txtRT6
        '
        Me.txtRT6.Location = New System.Drawing.Point(147, 460)
        Me.txtRT6.MaxLength = 20
        Me.txtRT6.Name = "txtRT6"
        Me.txtRT6.Size = New System.Drawing.Size(116, 23)
        Me.txtRT6.TabIndex = 16
        Me.txtRT6.Text = "txtRT6"
        '
        'lblRN6
        '
        Me.lblRN6.AutoSize = True
        Me.lblRN6.Location = New System.Drawing.Point(12, 490)
        Me.lblRN6.Name = "lblRN6"
        Me.lblRN6.Size = New System.Drawing.Size(87, 19)
        Me.lblRN6.Text = "RN6"
        '
        'txtRN6
        '
        Me.txtRN6.Location = New System.Drawing.Point(147, 488)
        Me.txtRN6.MaxLength = 20
        Me.txtRN6.Name = "txtRN6"
        Me.txtRN6.Size = New System.Drawing.Size(116, 23)
        Me.txtRN6.TabIndex = 17
        Me.txtRN6.Text = "txtRN6"
        '
        'DMUC_FOPhong2_frm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 561)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtHotelId)
        Me.Controls.Add(Me.lblHotelId)
        Me.Controls.Add(Me.txtGUID)
        Me.Controls.Add(Me.lblGUID)
        Me.Controls.Add(Me.txtConnectRType)
        Me.Controls.Add(Me.lblConnectRType)
        Me.Controls.Add(Me.txtConnectRTypeName)
        Me.Controls.Add(Me.lblConnectRTypeName)
        Me.Controls.Add(Me.txtConnectRoomNo)
        Me.Controls.Add(Me.lblConnectRoomNo)
        Me.Controls.Add(Me.txtRT1)
        Me.Controls.Add(Me.lblRT1)
        Me.Controls.Add(Me.txtRN1)
        Me.Controls.Add(Me.lblRN1)
        Me.Controls.Add(Me.txtRT2)
        Me.Controls.Add(Me.lblRT2)
        Me.Controls.Add(Me.txtRN2)
        Me.Controls.Add(Me.lblRN2)
        Me.Controls.Add(Me.txtRT3)
        Me.Controls.Add(Me.lblRT3)
        Me.Controls.Add(Me.txtRN3)
        Me.Controls.Add(Me.lblRN3)
        Me.Controls.Add(Me.txtRT4)
        Me.Controls.Add(Me.lblRT4)
        Me.Controls.Add(Me.txtRN4)
        Me.Controls.Add(Me.lblRN4)
        Me.Controls.Add(Me.txtRT5)
        Me.Controls.Add(Me.lblRT5)
        Me.Controls.Add(Me.txtRN5)
        Me.Controls.Add(Me.lblRN5)
        Me.Controls.Add(Me.txtRT6)
        Me.Controls.Add(Me.lblRT6)
        Me.Controls.Add(Me.txtRN6)
        Me.Controls.Add(Me.lblRN6)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdHelp)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DMUC_FOPhong2_frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DMUC_FOPhong2_frm"
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents lblID As System.Windows.Forms.Label
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblHotelId As System.Windows.Forms.Label
    Public WithEvents txtHotelId As System.Windows.Forms.TextBox
    Friend WithEvents lblGUID As System.Windows.Forms.Label
    Public WithEvents txtGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblConnectRType As System.Windows.Forms.Label
    Public WithEvents txtConnectRType As System.Windows.Forms.TextBox
    Friend WithEvents lblConnectRTypeName As System.Windows.Forms.Label
    Public WithEvents txtConnectRTypeName As System.Windows.Forms.TextBox
    Friend WithEvents lblConnectRoomNo As System.Windows.Forms.Label
    Public WithEvents txtConnectRoomNo As System.Windows.Forms.TextBox
    Friend WithEvents lblRT1 As System.Windows.Forms.Label
    Public WithEvents txtRT1 As System.Windows.Forms.TextBox
    Friend WithEvents lblRN1 As System.Windows.Forms.Label
    Public WithEvents txtRN1 As System.Windows.Forms.TextBox
    Friend WithEvents lblRT2 As System.Windows.Forms.Label
    Public WithEvents txtRT2 As System.Windows.Forms.TextBox
    Friend WithEvents lblRN2 As System.Windows.Forms.Label
    Public WithEvents txtRN2 As System.Windows.Forms.TextBox
    Friend WithEvents lblRT3 As System.Windows.Forms.Label
    Public WithEvents txtRT3 As System.Windows.Forms.TextBox
    Friend WithEvents lblRN3 As System.Windows.Forms.Label
    Public WithEvents txtRN3 As System.Windows.Forms.TextBox
    Friend WithEvents lblRT4 As System.Windows.Forms.Label
    Public WithEvents txtRT4 As System.Windows.Forms.TextBox
    Friend WithEvents lblRN4 As System.Windows.Forms.Label
    Public WithEvents txtRN4 As System.Windows.Forms.TextBox
    Friend WithEvents lblRT5 As System.Windows.Forms.Label
    Public WithEvents txtRT5 As System.Windows.Forms.TextBox
    Friend WithEvents lblRN5 As System.Windows.Forms.Label
    Public WithEvents txtRN5 As System.Windows.Forms.TextBox
    Friend WithEvents lblRT6 As System.Windows.Forms.Label
    Public WithEvents txtRT6 As System.Windows.Forms.TextBox
    Friend WithEvents lblRN6 As System.Windows.Forms.Label
    Public WithEvents txtRN6 As System.Windows.Forms.TextBox
End Class
