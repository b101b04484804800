<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DATA_FOOccupied_frm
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

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Public WithEvents cmdHelp As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Friend WithEvents lblID As System.Windows.Forms.Label
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblGUID As System.Windows.Forms.Label
    Public WithEvents txtGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblHotelId As System.Windows.Forms.Label
    Public WithEvents txtHotelId As System.Windows.Forms.TextBox
    Friend WithEvents lblTSRoomID As System.Windows.Forms.Label
    Public WithEvents txtTSRoomID As System.Windows.Forms.TextBox
    Friend WithEvents lblTSRoomGuid As System.Windows.Forms.Label
    Public WithEvents txtTSRoomGuid As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblRoomTypeID As System.Windows.Forms.Label
    Public WithEvents txtRoomTypeID As System.Windows.Forms.TextBox
    Friend WithEvents lblRoomTypeCode As System.Windows.Forms.Label
    Public WithEvents txtRoomTypeCode As System.Windows.Forms.TextBox
    Friend WithEvents lblRoomTypeName As System.Windows.Forms.Label
    Public WithEvents txtRoomTypeName As System.Windows.Forms.TextBox
    Friend WithEvents lblSoLuong As System.Windows.Forms.Label
    Public WithEvents txtSoLuong As System.Windows.Forms.TextBox
    Friend WithEvents lblRoomRate As System.Windows.Forms.Label
    Public WithEvents txtRoomRate As System.Windows.Forms.TextBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Friend WithEvents lblParentMe As System.Windows.Forms.Label
    Public WithEvents txtParentMe As System.Windows.Forms.TextBox
    Friend WithEvents lblParentMeGuid As System.Windows.Forms.Label
    Public WithEvents txtParentMeGuid As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.cmdHelp = New System.Windows.Forms.Button
        Me.lblID = New System.Windows.Forms.Label
        Me.txtID = New System.Windows.Forms.TextBox
        Me.lblGUID = New System.Windows.Forms.Label
        Me.txtGUID = New System.Windows.Forms.TextBox
        Me.lblHotelId = New System.Windows.Forms.Label
        Me.txtHotelId = New System.Windows.Forms.TextBox
        Me.lblTSRoomID = New System.Windows.Forms.Label
        Me.txtTSRoomID = New System.Windows.Forms.TextBox
        Me.lblTSRoomGuid = New System.Windows.Forms.Label
        Me.txtTSRoomGuid = New System.Windows.Forms.TextBox
        Me.lblNgayThang = New System.Windows.Forms.Label
        Me.txtNgayThang = New System.Windows.Forms.TextBox
        Me.lblRoomTypeID = New System.Windows.Forms.Label
        Me.txtRoomTypeID = New System.Windows.Forms.TextBox
        Me.lblRoomTypeCode = New System.Windows.Forms.Label
        Me.txtRoomTypeCode = New System.Windows.Forms.TextBox
        Me.lblRoomTypeName = New System.Windows.Forms.Label
        Me.txtRoomTypeName = New System.Windows.Forms.TextBox
        Me.lblSoLuong = New System.Windows.Forms.Label
        Me.txtSoLuong = New System.Windows.Forms.TextBox
        Me.lblRoomRate = New System.Windows.Forms.Label
        Me.txtRoomRate = New System.Windows.Forms.TextBox
        Me.lblTGTN = New System.Windows.Forms.Label
        Me.txtTGTN = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.lblFlagType = New System.Windows.Forms.Label
        Me.txtFlagType = New System.Windows.Forms.TextBox
        Me.lblParentMe = New System.Windows.Forms.Label
        Me.txtParentMe = New System.Windows.Forms.TextBox
        Me.lblParentMeGuid = New System.Windows.Forms.Label
        Me.txtParentMeGuid = New System.Windows.Forms.TextBox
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
        '
        'cmdHelp
        '
        Me.cmdHelp.DialogResult = System.Windows.Forms.DialogResult.None
        Me.cmdHelp.Location = New System.Drawing.Point(200, 147)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(80, 25)
        Me.cmdHelp.Text = "&Help"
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
        'lblHotelId
        '
        Me.lblHotelId.AutoSize = True
        Me.lblHotelId.Location = New System.Drawing.Point(37, 42)
        Me.lblHotelId.Name = "lblHotelId"
        Me.lblHotelId.Size = New System.Drawing.Size(87, 19)
        Me.lblHotelId.Text = "HotelId"
        '
        'txtHotelId
        '
        Me.txtHotelId.Location = New System.Drawing.Point(147, 40)
        Me.txtHotelId.Name = "txtHotelId"
        Me.txtHotelId.Size = New System.Drawing.Size(116, 23)
        Me.txtHotelId.TabIndex = 2
        Me.txtHotelId.Text = "txtHotelId"
        '
        'lblTSRoomID
        '
        Me.lblTSRoomID.AutoSize = True
        Me.lblTSRoomID.Location = New System.Drawing.Point(37, 42)
        Me.lblTSRoomID.Name = "lblTSRoomID"
        Me.lblTSRoomID.Size = New System.Drawing.Size(87, 19)
        Me.lblTSRoomID.Text = "TSRoomID"
        '
        'txtTSRoomID
        '
        Me.txtTSRoomID.Location = New System.Drawing.Point(147, 40)
        Me.txtTSRoomID.MaxLength = 30
        Me.txtTSRoomID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTSRoomID.Name = "txtTSRoomID"
        Me.txtTSRoomID.Size = New System.Drawing.Size(116, 23)
        Me.txtTSRoomID.TabIndex = 3
        Me.txtTSRoomID.Text = "txtTSRoomID"
        '
        'lblTSRoomGuid
        '
        Me.lblTSRoomGuid.AutoSize = True
        Me.lblTSRoomGuid.Location = New System.Drawing.Point(37, 42)
        Me.lblTSRoomGuid.Name = "lblTSRoomGuid"
        Me.lblTSRoomGuid.Size = New System.Drawing.Size(87, 19)
        Me.lblTSRoomGuid.Text = "TSRoomGuid"
        '
        'txtTSRoomGuid
        '
        Me.txtTSRoomGuid.Location = New System.Drawing.Point(147, 40)
        Me.txtTSRoomGuid.Name = "txtTSRoomGuid"
        Me.txtTSRoomGuid.Size = New System.Drawing.Size(116, 23)
        Me.txtTSRoomGuid.TabIndex = 4
        Me.txtTSRoomGuid.Text = "txtTSRoomGuid"
        '
        'lblNgayThang
        '
        Me.lblNgayThang.AutoSize = True
        Me.lblNgayThang.Location = New System.Drawing.Point(37, 42)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Size = New System.Drawing.Size(87, 19)
        Me.lblNgayThang.Text = "NgayThang"
        '
        'txtNgayThang
        '
        Me.txtNgayThang.Location = New System.Drawing.Point(147, 40)
        Me.txtNgayThang.MaxLength = 15
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayThang.TabIndex = 5
        Me.txtNgayThang.Text = "txtNgayThang"
        '
        'lblRoomTypeID
        '
        Me.lblRoomTypeID.AutoSize = True
        Me.lblRoomTypeID.Location = New System.Drawing.Point(37, 42)
        Me.lblRoomTypeID.Name = "lblRoomTypeID"
        Me.lblRoomTypeID.Size = New System.Drawing.Size(87, 19)
        Me.lblRoomTypeID.Text = "RoomTypeID"
        '
        'txtRoomTypeID
        '
        Me.txtRoomTypeID.Location = New System.Drawing.Point(147, 40)
        Me.txtRoomTypeID.MaxLength = 30
        Me.txtRoomTypeID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRoomTypeID.Name = "txtRoomTypeID"
        Me.txtRoomTypeID.Size = New System.Drawing.Size(116, 23)
        Me.txtRoomTypeID.TabIndex = 6
        Me.txtRoomTypeID.Text = "txtRoomTypeID"
        '
        'lblRoomTypeCode
        '
        Me.lblRoomTypeCode.AutoSize = True
        Me.lblRoomTypeCode.Location = New System.Drawing.Point(37, 42)
        Me.lblRoomTypeCode.Name = "lblRoomTypeCode"
        Me.lblRoomTypeCode.Size = New System.Drawing.Size(87, 19)
        Me.lblRoomTypeCode.Text = "RoomTypeCode"
        '
        'txtRoomTypeCode
        '
        Me.txtRoomTypeCode.Location = New System.Drawing.Point(147, 40)
        Me.txtRoomTypeCode.MaxLength = 30
        Me.txtRoomTypeCode.Name = "txtRoomTypeCode"
        Me.txtRoomTypeCode.Size = New System.Drawing.Size(116, 23)
        Me.txtRoomTypeCode.TabIndex = 7
        Me.txtRoomTypeCode.Text = "txtRoomTypeCode"
        '
        'lblRoomTypeName
        '
        Me.lblRoomTypeName.AutoSize = True
        Me.lblRoomTypeName.Location = New System.Drawing.Point(37, 42)
        Me.lblRoomTypeName.Name = "lblRoomTypeName"
        Me.lblRoomTypeName.Size = New System.Drawing.Size(87, 19)
        Me.lblRoomTypeName.Text = "RoomTypeName"
        '
        'txtRoomTypeName
        '
        Me.txtRoomTypeName.Location = New System.Drawing.Point(147, 40)
        Me.txtRoomTypeName.MaxLength = 50
        Me.txtRoomTypeName.Name = "txtRoomTypeName"
        Me.txtRoomTypeName.Size = New System.Drawing.Size(116, 23)
        Me.txtRoomTypeName.TabIndex = 8
        Me.txtRoomTypeName.Text = "txtRoomTypeName"
        '
        'lblSoLuong
        '
        Me.lblSoLuong.AutoSize = True
        Me.lblSoLuong.Location = New System.Drawing.Point(37, 42)
        Me.lblSoLuong.Name = "lblSoLuong"
        Me.lblSoLuong.Size = New System.Drawing.Size(87, 19)
        Me.lblSoLuong.Text = "SoLuong"
        '
        'txtSoLuong
        '
        Me.txtSoLuong.Location = New System.Drawing.Point(147, 40)
        Me.txtSoLuong.MaxLength = 30
        Me.txtSoLuong.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSoLuong.Name = "txtSoLuong"
        Me.txtSoLuong.Size = New System.Drawing.Size(116, 23)
        Me.txtSoLuong.TabIndex = 9
        Me.txtSoLuong.Text = "txtSoLuong"
        '
        'lblRoomRate
        '
        Me.lblRoomRate.AutoSize = True
        Me.lblRoomRate.Location = New System.Drawing.Point(37, 42)
        Me.lblRoomRate.Name = "lblRoomRate"
        Me.lblRoomRate.Size = New System.Drawing.Size(87, 19)
        Me.lblRoomRate.Text = "RoomRate"
        '
        'txtRoomRate
        '
        Me.txtRoomRate.Location = New System.Drawing.Point(147, 40)
        Me.txtRoomRate.MaxLength = 30
        Me.txtRoomRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRoomRate.Name = "txtRoomRate"
        Me.txtRoomRate.Size = New System.Drawing.Size(116, 23)
        Me.txtRoomRate.TabIndex = 10
        Me.txtRoomRate.Text = "txtRoomRate"
        '
        'lblTGTN
        '
        Me.lblTGTN.AutoSize = True
        Me.lblTGTN.Location = New System.Drawing.Point(37, 42)
        Me.lblTGTN.Name = "lblTGTN"
        Me.lblTGTN.Size = New System.Drawing.Size(87, 19)
        Me.lblTGTN.Text = "TGTN"
        '
        'txtTGTN
        '
        Me.txtTGTN.Location = New System.Drawing.Point(147, 40)
        Me.txtTGTN.MaxLength = 15
        Me.txtTGTN.Name = "txtTGTN"
        Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN.TabIndex = 11
        Me.txtTGTN.Text = "txtTGTN"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(37, 42)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(87, 19)
        Me.lblStatus.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(147, 40)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtStatus.TabIndex = 12
        Me.txtStatus.Text = "txtStatus"
        '
        'lblFlagType
        '
        Me.lblFlagType.AutoSize = True
        Me.lblFlagType.Location = New System.Drawing.Point(37, 42)
        Me.lblFlagType.Name = "lblFlagType"
        Me.lblFlagType.Size = New System.Drawing.Size(87, 19)
        Me.lblFlagType.Text = "FlagType"
        '
        'txtFlagType
        '
        Me.txtFlagType.Location = New System.Drawing.Point(147, 40)
        Me.txtFlagType.MaxLength = 30
        Me.txtFlagType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFlagType.Name = "txtFlagType"
        Me.txtFlagType.Size = New System.Drawing.Size(116, 23)
        Me.txtFlagType.TabIndex = 13
        Me.txtFlagType.Text = "txtFlagType"
        '
        'lblParentMe
        '
        Me.lblParentMe.AutoSize = True
        Me.lblParentMe.Location = New System.Drawing.Point(37, 42)
        Me.lblParentMe.Name = "lblParentMe"
        Me.lblParentMe.Size = New System.Drawing.Size(87, 19)
        Me.lblParentMe.Text = "ParentMe"
        '
        'txtParentMe
        '
        Me.txtParentMe.Location = New System.Drawing.Point(147, 40)
        Me.txtParentMe.MaxLength = 30
        Me.txtParentMe.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtParentMe.Name = "txtParentMe"
        Me.txtParentMe.Size = New System.Drawing.Size(116, 23)
        Me.txtParentMe.TabIndex = 14
        Me.txtParentMe.Text = "txtParentMe"
        '
        'lblParentMeGuid
        '
        Me.lblParentMeGuid.AutoSize = True
        Me.lblParentMeGuid.Location = New System.Drawing.Point(37, 42)
        Me.lblParentMeGuid.Name = "lblParentMeGuid"
        Me.lblParentMeGuid.Size = New System.Drawing.Size(87, 19)
        Me.lblParentMeGuid.Text = "ParentMeGuid"
        '
        'txtParentMeGuid
        '
        Me.txtParentMeGuid.Location = New System.Drawing.Point(147, 40)
        Me.txtParentMeGuid.Name = "txtParentMeGuid"
        Me.txtParentMeGuid.Size = New System.Drawing.Size(116, 23)
        Me.txtParentMeGuid.TabIndex = 15
        Me.txtParentMeGuid.Text = "txtParentMeGuid"
        '
        'DATA_FOOccupied_frm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.AcceptButton = Me.cmdOk
        Me.ClientSize = New System.Drawing.Size(557, 194)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtGUID)
        Me.Controls.Add(Me.lblGUID)
        Me.Controls.Add(Me.txtHotelId)
        Me.Controls.Add(Me.lblHotelId)
        Me.Controls.Add(Me.txtTSRoomID)
        Me.Controls.Add(Me.lblTSRoomID)
        Me.Controls.Add(Me.txtTSRoomGuid)
        Me.Controls.Add(Me.lblTSRoomGuid)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtRoomTypeID)
        Me.Controls.Add(Me.lblRoomTypeID)
        Me.Controls.Add(Me.txtRoomTypeCode)
        Me.Controls.Add(Me.lblRoomTypeCode)
        Me.Controls.Add(Me.txtRoomTypeName)
        Me.Controls.Add(Me.lblRoomTypeName)
        Me.Controls.Add(Me.txtSoLuong)
        Me.Controls.Add(Me.lblSoLuong)
        Me.Controls.Add(Me.txtRoomRate)
        Me.Controls.Add(Me.lblRoomRate)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtFlagType)
        Me.Controls.Add(Me.lblFlagType)
        Me.Controls.Add(Me.txtParentMe)
        Me.Controls.Add(Me.lblParentMe)
        Me.Controls.Add(Me.txtParentMeGuid)
        Me.Controls.Add(Me.lblParentMeGuid)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdHelp)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DATA_FOOccupied_frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DATA_FOOccupied_frm"
        Me.ResumeLayout(False)

    End Sub


End Class
