Partial Class DATA_FOQueueRooms_Frm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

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
    Friend WithEvents lblID As System.Windows.Forms.Label
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblParent As System.Windows.Forms.Label
    Public WithEvents txtParent As System.Windows.Forms.TextBox
    Friend WithEvents lblGUID As System.Windows.Forms.Label
    Public WithEvents txtGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblParentGUID As System.Windows.Forms.Label
    Public WithEvents txtParentGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblInHouse As System.Windows.Forms.Label
    Public WithEvents txtInHouse As System.Windows.Forms.TextBox
    Friend WithEvents lblInHouseGUID As System.Windows.Forms.Label
    Public WithEvents txtInHouseGUID As System.Windows.Forms.TextBox
    Friend WithEvents lblGuestsFullName As System.Windows.Forms.Label
    Public WithEvents txtGuestsFullName As System.Windows.Forms.TextBox
    Friend WithEvents lblRoomNo As System.Windows.Forms.Label
    Public WithEvents txtRoomNo As System.Windows.Forms.TextBox
    Friend WithEvents lblRoomID As System.Windows.Forms.Label
    Public WithEvents txtRoomID As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayGioDen As System.Windows.Forms.Label
    Public WithEvents txtNgayGioDen As System.Windows.Forms.TextBox
    Friend WithEvents lblSegPriority As System.Windows.Forms.Label
    Public WithEvents txtSegPriority As System.Windows.Forms.TextBox
    Friend WithEvents lblCheckedIn As System.Windows.Forms.Label
    Public WithEvents txtCheckedIn As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblStatusAssign As System.Windows.Forms.Label
    Public WithEvents txtStatusAssign As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung2 As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTGTN2 As System.Windows.Forms.Label
    Public WithEvents txtTGTN2 As System.Windows.Forms.TextBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblParent = New System.Windows.Forms.Label()
        Me.txtParent = New System.Windows.Forms.TextBox()
        Me.lblGUID = New System.Windows.Forms.Label()
        Me.txtGUID = New System.Windows.Forms.TextBox()
        Me.lblParentGUID = New System.Windows.Forms.Label()
        Me.txtParentGUID = New System.Windows.Forms.TextBox()
        Me.lblNgayThang = New System.Windows.Forms.Label()
        Me.txtNgayThang = New System.Windows.Forms.TextBox()
        Me.lblInHouse = New System.Windows.Forms.Label()
        Me.txtInHouse = New System.Windows.Forms.TextBox()
        Me.lblInHouseGUID = New System.Windows.Forms.Label()
        Me.txtInHouseGUID = New System.Windows.Forms.TextBox()
        Me.lblGuestsFullName = New System.Windows.Forms.Label()
        Me.txtGuestsFullName = New System.Windows.Forms.TextBox()
        Me.lblRoomNo = New System.Windows.Forms.Label()
        Me.txtRoomNo = New System.Windows.Forms.TextBox()
        Me.lblRoomID = New System.Windows.Forms.Label()
        Me.txtRoomID = New System.Windows.Forms.TextBox()
        Me.lblNgayGioDen = New System.Windows.Forms.Label()
        Me.txtNgayGioDen = New System.Windows.Forms.TextBox()
        Me.lblSegPriority = New System.Windows.Forms.Label()
        Me.txtSegPriority = New System.Windows.Forms.TextBox()
        Me.lblCheckedIn = New System.Windows.Forms.Label()
        Me.txtCheckedIn = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblStatusAssign = New System.Windows.Forms.Label()
        Me.txtStatusAssign = New System.Windows.Forms.TextBox()
        Me.lblNguoiDung = New System.Windows.Forms.Label()
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox()
        Me.lblTGTN = New System.Windows.Forms.Label()
        Me.txtTGTN = New System.Windows.Forms.TextBox()
        Me.lblNguoiDung2 = New System.Windows.Forms.Label()
        Me.cboNguoiDung2 = New System.Windows.Forms.ComboBox()
        Me.lblTGTN2 = New System.Windows.Forms.Label()
        Me.txtTGTN2 = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(284, 111)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(205, 111)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 25)
        Me.cmdOk.TabIndex = 4
        Me.cmdOk.Text = "&OK"
        '
        'cmdNone
        '
        Me.cmdNone.Location = New System.Drawing.Point(342, 111)
        Me.cmdNone.Name = "cmdNone"
        Me.cmdNone.Size = New System.Drawing.Size(80, 25)
        Me.cmdNone.TabIndex = 21
        Me.cmdNone.Text = "&Done"
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(32, 111)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
        Me.cmdPrint.TabIndex = 22
        Me.cmdPrint.Text = "&Help"
        '
        'lblID
        '
        Me.lblID.AutoSize = True
        Me.lblID.Location = New System.Drawing.Point(37, 42)
        Me.lblID.Name = "lblID"
        Me.lblID.Size = New System.Drawing.Size(21, 17)
        Me.lblID.TabIndex = 1
        Me.lblID.Text = "ID"
        '
        'txtID
        '
        Me.txtID.Location = New System.Drawing.Point(147, 40)
        Me.txtID.MaxLength = 30
        Me.txtID.Name = "txtID"
        Me.txtID.Size = New System.Drawing.Size(116, 23)
        Me.txtID.TabIndex = 0
        Me.txtID.Text = "txtID"
        Me.txtID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblParent
        '
        Me.lblParent.AutoSize = True
        Me.lblParent.Location = New System.Drawing.Point(37, 42)
        Me.lblParent.Name = "lblParent"
        Me.lblParent.Size = New System.Drawing.Size(50, 17)
        Me.lblParent.TabIndex = 2
        Me.lblParent.Text = "Parent"
        '
        'txtParent
        '
        Me.txtParent.Location = New System.Drawing.Point(147, 40)
        Me.txtParent.MaxLength = 30
        Me.txtParent.Name = "txtParent"
        Me.txtParent.Size = New System.Drawing.Size(116, 23)
        Me.txtParent.TabIndex = 1
        Me.txtParent.Text = "txtParent"
        Me.txtParent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGUID
        '
        Me.lblGUID.AutoSize = True
        Me.lblGUID.Location = New System.Drawing.Point(37, 42)
        Me.lblGUID.Name = "lblGUID"
        Me.lblGUID.Size = New System.Drawing.Size(42, 17)
        Me.lblGUID.TabIndex = 3
        Me.lblGUID.Text = "GUID"
        '
        'txtGUID
        '
        Me.txtGUID.Location = New System.Drawing.Point(147, 40)
        Me.txtGUID.Name = "txtGUID"
        Me.txtGUID.Size = New System.Drawing.Size(116, 23)
        Me.txtGUID.TabIndex = 2
        Me.txtGUID.Text = "txtGUID"
        '
        'lblParentGUID
        '
        Me.lblParentGUID.AutoSize = True
        Me.lblParentGUID.Location = New System.Drawing.Point(37, 42)
        Me.lblParentGUID.Name = "lblParentGUID"
        Me.lblParentGUID.Size = New System.Drawing.Size(84, 17)
        Me.lblParentGUID.TabIndex = 4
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
        'lblNgayThang
        '
        Me.lblNgayThang.AutoSize = True
        Me.lblNgayThang.Location = New System.Drawing.Point(37, 42)
        Me.lblNgayThang.Name = "lblNgayThang"
        Me.lblNgayThang.Size = New System.Drawing.Size(82, 17)
        Me.lblNgayThang.TabIndex = 5
        Me.lblNgayThang.Text = "NgayThang"
        '
        'txtNgayThang
        '
        Me.txtNgayThang.Location = New System.Drawing.Point(147, 40)
        Me.txtNgayThang.MaxLength = 15
        Me.txtNgayThang.Name = "txtNgayThang"
        Me.txtNgayThang.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayThang.TabIndex = 4
        Me.txtNgayThang.Text = "txtNgayThang"
        '
        'lblInHouse
        '
        Me.lblInHouse.AutoSize = True
        Me.lblInHouse.Location = New System.Drawing.Point(37, 42)
        Me.lblInHouse.Name = "lblInHouse"
        Me.lblInHouse.Size = New System.Drawing.Size(60, 17)
        Me.lblInHouse.TabIndex = 6
        Me.lblInHouse.Text = "InHouse"
        '
        'txtInHouse
        '
        Me.txtInHouse.Location = New System.Drawing.Point(147, 40)
        Me.txtInHouse.MaxLength = 30
        Me.txtInHouse.Name = "txtInHouse"
        Me.txtInHouse.Size = New System.Drawing.Size(116, 23)
        Me.txtInHouse.TabIndex = 5
        Me.txtInHouse.Text = "txtInHouse"
        Me.txtInHouse.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblInHouseGUID
        '
        Me.lblInHouseGUID.AutoSize = True
        Me.lblInHouseGUID.Location = New System.Drawing.Point(37, 42)
        Me.lblInHouseGUID.Name = "lblInHouseGUID"
        Me.lblInHouseGUID.Size = New System.Drawing.Size(94, 17)
        Me.lblInHouseGUID.TabIndex = 7
        Me.lblInHouseGUID.Text = "InHouseGUID"
        '
        'txtInHouseGUID
        '
        Me.txtInHouseGUID.Location = New System.Drawing.Point(147, 40)
        Me.txtInHouseGUID.Name = "txtInHouseGUID"
        Me.txtInHouseGUID.Size = New System.Drawing.Size(116, 23)
        Me.txtInHouseGUID.TabIndex = 6
        Me.txtInHouseGUID.Text = "txtInHouseGUID"
        '
        'lblGuestsFullName
        '
        Me.lblGuestsFullName.AutoSize = True
        Me.lblGuestsFullName.Location = New System.Drawing.Point(37, 42)
        Me.lblGuestsFullName.Name = "lblGuestsFullName"
        Me.lblGuestsFullName.Size = New System.Drawing.Size(112, 17)
        Me.lblGuestsFullName.TabIndex = 8
        Me.lblGuestsFullName.Text = "GuestsFullName"
        '
        'txtGuestsFullName
        '
        Me.txtGuestsFullName.Location = New System.Drawing.Point(147, 40)
        Me.txtGuestsFullName.MaxLength = 250
        Me.txtGuestsFullName.Name = "txtGuestsFullName"
        Me.txtGuestsFullName.Size = New System.Drawing.Size(116, 23)
        Me.txtGuestsFullName.TabIndex = 7
        Me.txtGuestsFullName.Text = "txtGuestsFullName"
        '
        'lblRoomNo
        '
        Me.lblRoomNo.AutoSize = True
        Me.lblRoomNo.Location = New System.Drawing.Point(37, 42)
        Me.lblRoomNo.Name = "lblRoomNo"
        Me.lblRoomNo.Size = New System.Drawing.Size(63, 17)
        Me.lblRoomNo.TabIndex = 9
        Me.lblRoomNo.Text = "RoomNo"
        '
        'txtRoomNo
        '
        Me.txtRoomNo.Location = New System.Drawing.Point(147, 40)
        Me.txtRoomNo.MaxLength = 10
        Me.txtRoomNo.Name = "txtRoomNo"
        Me.txtRoomNo.Size = New System.Drawing.Size(116, 23)
        Me.txtRoomNo.TabIndex = 8
        Me.txtRoomNo.Text = "txtRoomNo"
        '
        'lblRoomID
        '
        Me.lblRoomID.AutoSize = True
        Me.lblRoomID.Location = New System.Drawing.Point(37, 42)
        Me.lblRoomID.Name = "lblRoomID"
        Me.lblRoomID.Size = New System.Drawing.Size(58, 17)
        Me.lblRoomID.TabIndex = 10
        Me.lblRoomID.Text = "RoomID"
        '
        'txtRoomID
        '
        Me.txtRoomID.Location = New System.Drawing.Point(147, 40)
        Me.txtRoomID.MaxLength = 30
        Me.txtRoomID.Name = "txtRoomID"
        Me.txtRoomID.Size = New System.Drawing.Size(116, 23)
        Me.txtRoomID.TabIndex = 9
        Me.txtRoomID.Text = "txtRoomID"
        Me.txtRoomID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNgayGioDen
        '
        Me.lblNgayGioDen.AutoSize = True
        Me.lblNgayGioDen.Location = New System.Drawing.Point(37, 42)
        Me.lblNgayGioDen.Name = "lblNgayGioDen"
        Me.lblNgayGioDen.Size = New System.Drawing.Size(89, 17)
        Me.lblNgayGioDen.TabIndex = 11
        Me.lblNgayGioDen.Text = "NgayGioDen"
        '
        'txtNgayGioDen
        '
        Me.txtNgayGioDen.Location = New System.Drawing.Point(147, 40)
        Me.txtNgayGioDen.MaxLength = 15
        Me.txtNgayGioDen.Name = "txtNgayGioDen"
        Me.txtNgayGioDen.Size = New System.Drawing.Size(116, 23)
        Me.txtNgayGioDen.TabIndex = 10
        Me.txtNgayGioDen.Text = "txtNgayGioDen"
        '
        'lblSegPriority
        '
        Me.lblSegPriority.AutoSize = True
        Me.lblSegPriority.Location = New System.Drawing.Point(37, 42)
        Me.lblSegPriority.Name = "lblSegPriority"
        Me.lblSegPriority.Size = New System.Drawing.Size(77, 17)
        Me.lblSegPriority.TabIndex = 12
        Me.lblSegPriority.Text = "SegPriority"
        '
        'txtSegPriority
        '
        Me.txtSegPriority.Location = New System.Drawing.Point(147, 40)
        Me.txtSegPriority.MaxLength = 30
        Me.txtSegPriority.Name = "txtSegPriority"
        Me.txtSegPriority.Size = New System.Drawing.Size(116, 23)
        Me.txtSegPriority.TabIndex = 11
        Me.txtSegPriority.Text = "txtSegPriority"
        Me.txtSegPriority.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCheckedIn
        '
        Me.lblCheckedIn.AutoSize = True
        Me.lblCheckedIn.Location = New System.Drawing.Point(37, 42)
        Me.lblCheckedIn.Name = "lblCheckedIn"
        Me.lblCheckedIn.Size = New System.Drawing.Size(74, 17)
        Me.lblCheckedIn.TabIndex = 13
        Me.lblCheckedIn.Text = "CheckedIn"
        '
        'txtCheckedIn
        '
        Me.txtCheckedIn.Location = New System.Drawing.Point(147, 40)
        Me.txtCheckedIn.Name = "txtCheckedIn"
        Me.txtCheckedIn.Size = New System.Drawing.Size(116, 23)
        Me.txtCheckedIn.TabIndex = 12
        Me.txtCheckedIn.Text = "txtCheckedIn"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AutoSize = True
        Me.lblGhiChu.Location = New System.Drawing.Point(37, 42)
        Me.lblGhiChu.Name = "lblGhiChu"
        Me.lblGhiChu.Size = New System.Drawing.Size(55, 17)
        Me.lblGhiChu.TabIndex = 14
        Me.lblGhiChu.Text = "GhiChu"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.Location = New System.Drawing.Point(147, 40)
        Me.txtGhiChu.MaxLength = 500
        Me.txtGhiChu.Multiline = True
        Me.txtGhiChu.Name = "txtGhiChu"
        Me.txtGhiChu.Size = New System.Drawing.Size(116, 23)
        Me.txtGhiChu.TabIndex = 13
        Me.txtGhiChu.Text = "txtGhiChu"
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(37, 42)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(48, 17)
        Me.lblStatus.TabIndex = 15
        Me.lblStatus.Text = "Status"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(147, 40)
        Me.txtStatus.MaxLength = 30
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(116, 23)
        Me.txtStatus.TabIndex = 14
        Me.txtStatus.Text = "txtStatus"
        Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblStatusAssign
        '
        Me.lblStatusAssign.AutoSize = True
        Me.lblStatusAssign.Location = New System.Drawing.Point(37, 42)
        Me.lblStatusAssign.Name = "lblStatusAssign"
        Me.lblStatusAssign.Size = New System.Drawing.Size(90, 17)
        Me.lblStatusAssign.TabIndex = 16
        Me.lblStatusAssign.Text = "StatusAssign"
        '
        'txtStatusAssign
        '
        Me.txtStatusAssign.Location = New System.Drawing.Point(147, 40)
        Me.txtStatusAssign.MaxLength = 30
        Me.txtStatusAssign.Name = "txtStatusAssign"
        Me.txtStatusAssign.Size = New System.Drawing.Size(116, 23)
        Me.txtStatusAssign.TabIndex = 15
        Me.txtStatusAssign.Text = "txtStatusAssign"
        Me.txtStatusAssign.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNguoiDung
        '
        Me.lblNguoiDung.AutoSize = True
        Me.lblNguoiDung.Location = New System.Drawing.Point(37, 42)
        Me.lblNguoiDung.Name = "lblNguoiDung"
        Me.lblNguoiDung.Size = New System.Drawing.Size(79, 17)
        Me.lblNguoiDung.TabIndex = 17
        Me.lblNguoiDung.Text = "NguoiDung"
        '
        'cboNguoiDung
        '
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung.Location = New System.Drawing.Point(147, 40)
        Me.cboNguoiDung.Name = "cboNguoiDung"
        Me.cboNguoiDung.Size = New System.Drawing.Size(116, 24)
        Me.cboNguoiDung.TabIndex = 16
        '
        'lblTGTN
        '
        Me.lblTGTN.AutoSize = True
        Me.lblTGTN.Location = New System.Drawing.Point(37, 42)
        Me.lblTGTN.Name = "lblTGTN"
        Me.lblTGTN.Size = New System.Drawing.Size(47, 17)
        Me.lblTGTN.TabIndex = 18
        Me.lblTGTN.Text = "TGTN"
        '
        'txtTGTN
        '
        Me.txtTGTN.Location = New System.Drawing.Point(147, 40)
        Me.txtTGTN.MaxLength = 15
        Me.txtTGTN.Name = "txtTGTN"
        Me.txtTGTN.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN.TabIndex = 17
        Me.txtTGTN.Text = "txtTGTN"
        '
        'lblNguoiDung2
        '
        Me.lblNguoiDung2.AutoSize = True
        Me.lblNguoiDung2.Location = New System.Drawing.Point(37, 42)
        Me.lblNguoiDung2.Name = "lblNguoiDung2"
        Me.lblNguoiDung2.Size = New System.Drawing.Size(87, 17)
        Me.lblNguoiDung2.TabIndex = 19
        Me.lblNguoiDung2.Text = "NguoiDung2"
        '
        'cboNguoiDung2
        '
        Me.cboNguoiDung2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNguoiDung2.Location = New System.Drawing.Point(147, 40)
        Me.cboNguoiDung2.Name = "cboNguoiDung2"
        Me.cboNguoiDung2.Size = New System.Drawing.Size(116, 24)
        Me.cboNguoiDung2.TabIndex = 18
        '
        'lblTGTN2
        '
        Me.lblTGTN2.AutoSize = True
        Me.lblTGTN2.Location = New System.Drawing.Point(37, 42)
        Me.lblTGTN2.Name = "lblTGTN2"
        Me.lblTGTN2.Size = New System.Drawing.Size(55, 17)
        Me.lblTGTN2.TabIndex = 20
        Me.lblTGTN2.Text = "TGTN2"
        '
        'txtTGTN2
        '
        Me.txtTGTN2.Location = New System.Drawing.Point(147, 40)
        Me.txtTGTN2.MaxLength = 15
        Me.txtTGTN2.Name = "txtTGTN2"
        Me.txtTGTN2.Size = New System.Drawing.Size(116, 23)
        Me.txtTGTN2.TabIndex = 19
        Me.txtTGTN2.Text = "txtTGTN2"
        '
        'DATA_FOQueueRooms_Frm
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(557, 194)
        Me.Controls.Add(Me.txtID)
        Me.Controls.Add(Me.lblID)
        Me.Controls.Add(Me.txtParent)
        Me.Controls.Add(Me.lblParent)
        Me.Controls.Add(Me.txtGUID)
        Me.Controls.Add(Me.lblGUID)
        Me.Controls.Add(Me.txtParentGUID)
        Me.Controls.Add(Me.lblParentGUID)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtInHouse)
        Me.Controls.Add(Me.lblInHouse)
        Me.Controls.Add(Me.txtInHouseGUID)
        Me.Controls.Add(Me.lblInHouseGUID)
        Me.Controls.Add(Me.txtGuestsFullName)
        Me.Controls.Add(Me.lblGuestsFullName)
        Me.Controls.Add(Me.txtRoomNo)
        Me.Controls.Add(Me.lblRoomNo)
        Me.Controls.Add(Me.txtRoomID)
        Me.Controls.Add(Me.lblRoomID)
        Me.Controls.Add(Me.txtNgayGioDen)
        Me.Controls.Add(Me.lblNgayGioDen)
        Me.Controls.Add(Me.txtSegPriority)
        Me.Controls.Add(Me.lblSegPriority)
        Me.Controls.Add(Me.txtCheckedIn)
        Me.Controls.Add(Me.lblCheckedIn)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtStatusAssign)
        Me.Controls.Add(Me.lblStatusAssign)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.lblNguoiDung)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.cboNguoiDung2)
        Me.Controls.Add(Me.lblNguoiDung2)
        Me.Controls.Add(Me.txtTGTN2)
        Me.Controls.Add(Me.lblTGTN2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DATA_FOQueueRooms_Frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DATA_FOQueueRooms_Frm"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
