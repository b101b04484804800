<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DATA_FOOccupied_Rooms_Frm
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
    Friend WithEvents lblHotelId As Label
    Public WithEvents txtHotelId As TextBox
    Friend WithEvents lblTSRoomID As Label
    Public WithEvents txtTSRoomID As TextBox
    Friend WithEvents lblTSRoomGuid As Label
    Public WithEvents txtTSRoomGuid As TextBox
    Friend WithEvents lblNgayThang As Label
    Public WithEvents txtNgayThang As TextBox
    Friend WithEvents lblArrivals As Label
    Public WithEvents txtArrivals As TextBox
    Friend WithEvents lblDepartures As Label
    Public WithEvents txtDepartures As TextBox
    Friend WithEvents lblDefinites As Label
    Public WithEvents txtDefinites As TextBox
    Friend WithEvents lblTentatives As Label
    Public WithEvents txtTentatives As TextBox
    Friend WithEvents lblParentMe As Label
    Public WithEvents txtParentMe As TextBox
    Friend WithEvents lblParentMeGuid As Label
    Public WithEvents txtParentMeGuid As TextBox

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
        Me.lblHotelId = New System.Windows.Forms.Label()
        Me.txtHotelId = New System.Windows.Forms.TextBox()
        Me.lblTSRoomID = New System.Windows.Forms.Label()
        Me.txtTSRoomID = New System.Windows.Forms.TextBox()
        Me.lblTSRoomGuid = New System.Windows.Forms.Label()
        Me.txtTSRoomGuid = New System.Windows.Forms.TextBox()
        Me.lblNgayThang = New System.Windows.Forms.Label()
        Me.txtNgayThang = New System.Windows.Forms.TextBox()
        Me.lblArrivals = New System.Windows.Forms.Label()
        Me.txtArrivals = New System.Windows.Forms.TextBox()
        Me.lblDepartures = New System.Windows.Forms.Label()
        Me.txtDepartures = New System.Windows.Forms.TextBox()
        Me.lblDefinites = New System.Windows.Forms.Label()
        Me.txtDefinites = New System.Windows.Forms.TextBox()
        Me.lblTentatives = New System.Windows.Forms.Label()
        Me.txtTentatives = New System.Windows.Forms.TextBox()
        Me.lblParentMe = New System.Windows.Forms.Label()
        Me.txtParentMe = New System.Windows.Forms.TextBox()
        Me.lblParentMeGuid = New System.Windows.Forms.Label()
        Me.txtParentMeGuid = New System.Windows.Forms.TextBox()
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
        'lblArrivals
        '
        Me.lblArrivals.AutoSize = True
        Me.lblArrivals.Location = New System.Drawing.Point(37, 42)
        Me.lblArrivals.Name = "lblArrivals"
        Me.lblArrivals.Size = New System.Drawing.Size(87, 19)
        Me.lblArrivals.Text = "Arrivals"
        '
        'txtArrivals
        '
        Me.txtArrivals.Location = New System.Drawing.Point(147, 40)
        Me.txtArrivals.MaxLength = 30
        Me.txtArrivals.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtArrivals.Name = "txtArrivals"
        Me.txtArrivals.Size = New System.Drawing.Size(116, 23)
        Me.txtArrivals.TabIndex = 6
        Me.txtArrivals.Text = "txtArrivals"
        '
        'lblDepartures
        '
        Me.lblDepartures.AutoSize = True
        Me.lblDepartures.Location = New System.Drawing.Point(37, 42)
        Me.lblDepartures.Name = "lblDepartures"
        Me.lblDepartures.Size = New System.Drawing.Size(87, 19)
        Me.lblDepartures.Text = "Departures"
        '
        'txtDepartures
        '
        Me.txtDepartures.Location = New System.Drawing.Point(147, 40)
        Me.txtDepartures.MaxLength = 30
        Me.txtDepartures.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDepartures.Name = "txtDepartures"
        Me.txtDepartures.Size = New System.Drawing.Size(116, 23)
        Me.txtDepartures.TabIndex = 7
        Me.txtDepartures.Text = "txtDepartures"
        '
        'lblDefinites
        '
        Me.lblDefinites.AutoSize = True
        Me.lblDefinites.Location = New System.Drawing.Point(37, 42)
        Me.lblDefinites.Name = "lblDefinites"
        Me.lblDefinites.Size = New System.Drawing.Size(87, 19)
        Me.lblDefinites.Text = "Definites"
        '
        'txtDefinites
        '
        Me.txtDefinites.Location = New System.Drawing.Point(147, 40)
        Me.txtDefinites.MaxLength = 30
        Me.txtDefinites.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDefinites.Name = "txtDefinites"
        Me.txtDefinites.Size = New System.Drawing.Size(116, 23)
        Me.txtDefinites.TabIndex = 8
        Me.txtDefinites.Text = "txtDefinites"
        '
        'lblTentatives
        '
        Me.lblTentatives.AutoSize = True
        Me.lblTentatives.Location = New System.Drawing.Point(37, 42)
        Me.lblTentatives.Name = "lblTentatives"
        Me.lblTentatives.Size = New System.Drawing.Size(87, 19)
        Me.lblTentatives.Text = "Tentatives"
        '
        'txtTentatives
        '
        Me.txtTentatives.Location = New System.Drawing.Point(147, 40)
        Me.txtTentatives.MaxLength = 30
        Me.txtTentatives.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTentatives.Name = "txtTentatives"
        Me.txtTentatives.Size = New System.Drawing.Size(116, 23)
        Me.txtTentatives.TabIndex = 9
        Me.txtTentatives.Text = "txtTentatives"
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
        Me.txtParentMe.TabIndex = 10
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
        Me.txtParentMeGuid.TabIndex = 11
        Me.txtParentMeGuid.Text = "txtParentMeGuid"
        '
        'DATA_FOOccupied_Rooms_Frm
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
        Me.Controls.Add(Me.txtArrivals)
        Me.Controls.Add(Me.lblArrivals)
        Me.Controls.Add(Me.txtDepartures)
        Me.Controls.Add(Me.lblDepartures)
        Me.Controls.Add(Me.txtDefinites)
        Me.Controls.Add(Me.lblDefinites)
        Me.Controls.Add(Me.txtTentatives)
        Me.Controls.Add(Me.lblTentatives)
        Me.Controls.Add(Me.txtParentMe)
        Me.Controls.Add(Me.lblParentMe)
        Me.Controls.Add(Me.txtParentMeGuid)
        Me.Controls.Add(Me.lblParentMeGuid)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DATA_FOOccupied_Rooms_Frm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DATA_FOOccupied_Rooms_Frm"
        Me.ResumeLayout(False)
    End Sub
End Class
