Partial Class DATA_FOTransactRooms_Pickup_Frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents cmdEdit As System.Windows.Forms.Button
    Public WithEvents cmdNew As System.Windows.Forms.Button
    Public WithEvents cboPickupVehicles As System.Windows.Forms.ComboBox
    Friend WithEvents dtpPickupTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cboPickupVehiclesDep As System.Windows.Forms.ComboBox
    Public WithEvents txtDiemTraKhach As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DATA_FOTransactRooms_Pickup_Frm))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.lblLongtitude = New System.Windows.Forms.Label()
        Me.txtLongtitude = New System.Windows.Forms.TextBox()
        Me.lblLatitude = New System.Windows.Forms.Label()
        Me.txtLatitude = New System.Windows.Forms.TextBox()
        Me.lblMaDiemDon = New System.Windows.Forms.Label()
        Me.txtMaDiemDon = New System.Windows.Forms.TextBox()
        Me.lblTenDiemDon = New System.Windows.Forms.Label()
        Me.txtTenDiemDon = New System.Windows.Forms.TextBox()
        Me.lblDienThoai = New System.Windows.Forms.Label()
        Me.txtDienThoai = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.lblPickUpTime = New System.Windows.Forms.Label()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cboPickupVehicles = New System.Windows.Forms.ComboBox()
        Me.dtpPickupTime = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboPickupVehiclesDep = New System.Windows.Forms.ComboBox()
        Me.txtDiemTraKhach = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdOk
        '
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        '
        'cmdNone
        '
        resources.ApplyResources(Me.cmdNone, "cmdNone")
        Me.cmdNone.Name = "cmdNone"
        '
        'lblLongtitude
        '
        resources.ApplyResources(Me.lblLongtitude, "lblLongtitude")
        Me.lblLongtitude.Name = "lblLongtitude"
        '
        'txtLongtitude
        '
        resources.ApplyResources(Me.txtLongtitude, "txtLongtitude")
        Me.txtLongtitude.Name = "txtLongtitude"
        '
        'lblLatitude
        '
        resources.ApplyResources(Me.lblLatitude, "lblLatitude")
        Me.lblLatitude.Name = "lblLatitude"
        '
        'txtLatitude
        '
        resources.ApplyResources(Me.txtLatitude, "txtLatitude")
        Me.txtLatitude.Name = "txtLatitude"
        '
        'lblMaDiemDon
        '
        resources.ApplyResources(Me.lblMaDiemDon, "lblMaDiemDon")
        Me.lblMaDiemDon.Name = "lblMaDiemDon"
        '
        'txtMaDiemDon
        '
        resources.ApplyResources(Me.txtMaDiemDon, "txtMaDiemDon")
        Me.txtMaDiemDon.Name = "txtMaDiemDon"
        '
        'lblTenDiemDon
        '
        resources.ApplyResources(Me.lblTenDiemDon, "lblTenDiemDon")
        Me.lblTenDiemDon.Name = "lblTenDiemDon"
        '
        'txtTenDiemDon
        '
        resources.ApplyResources(Me.txtTenDiemDon, "txtTenDiemDon")
        Me.txtTenDiemDon.Name = "txtTenDiemDon"
        '
        'lblDienThoai
        '
        resources.ApplyResources(Me.lblDienThoai, "lblDienThoai")
        Me.lblDienThoai.Name = "lblDienThoai"
        '
        'txtDienThoai
        '
        resources.ApplyResources(Me.txtDienThoai, "txtDienThoai")
        Me.txtDienThoai.Name = "txtDienThoai"
        '
        'lblGhiChu
        '
        resources.ApplyResources(Me.lblGhiChu, "lblGhiChu")
        Me.lblGhiChu.Name = "lblGhiChu"
        '
        'txtGhiChu
        '
        resources.ApplyResources(Me.txtGhiChu, "txtGhiChu")
        Me.txtGhiChu.Name = "txtGhiChu"
        '
        'lblPickUpTime
        '
        resources.ApplyResources(Me.lblPickUpTime, "lblPickUpTime")
        Me.lblPickUpTime.Name = "lblPickUpTime"
        '
        'cmdEdit
        '
        resources.ApplyResources(Me.cmdEdit, "cmdEdit")
        Me.cmdEdit.Name = "cmdEdit"
        '
        'cmdNew
        '
        resources.ApplyResources(Me.cmdNew, "cmdNew")
        Me.cmdNew.Name = "cmdNew"
        '
        'cboPickupVehicles
        '
        resources.ApplyResources(Me.cboPickupVehicles, "cboPickupVehicles")
        Me.cboPickupVehicles.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPickupVehicles.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPickupVehicles.Name = "cboPickupVehicles"
        '
        'dtpPickupTime
        '
        resources.ApplyResources(Me.dtpPickupTime, "dtpPickupTime")
        Me.dtpPickupTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtpPickupTime.Name = "dtpPickupTime"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cboPickupVehiclesDep
        '
        resources.ApplyResources(Me.cboPickupVehiclesDep, "cboPickupVehiclesDep")
        Me.cboPickupVehiclesDep.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPickupVehiclesDep.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPickupVehiclesDep.Name = "cboPickupVehiclesDep"
        '
        'txtDiemTraKhach
        '
        resources.ApplyResources(Me.txtDiemTraKhach, "txtDiemTraKhach")
        Me.txtDiemTraKhach.Name = "txtDiemTraKhach"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'DATA_FOTransactRooms_Pickup_Frm
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.cboPickupVehiclesDep)
        Me.Controls.Add(Me.txtDiemTraKhach)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpPickupTime)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.cboPickupVehicles)
        Me.Controls.Add(Me.txtLongtitude)
        Me.Controls.Add(Me.lblLongtitude)
        Me.Controls.Add(Me.txtLatitude)
        Me.Controls.Add(Me.lblLatitude)
        Me.Controls.Add(Me.txtMaDiemDon)
        Me.Controls.Add(Me.lblMaDiemDon)
        Me.Controls.Add(Me.txtTenDiemDon)
        Me.Controls.Add(Me.lblTenDiemDon)
        Me.Controls.Add(Me.txtDienThoai)
        Me.Controls.Add(Me.lblDienThoai)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.lblPickUpTime)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DATA_FOTransactRooms_Pickup_Frm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblLongtitude As System.Windows.Forms.Label
    Public WithEvents txtLongtitude As System.Windows.Forms.TextBox
    Friend WithEvents lblLatitude As System.Windows.Forms.Label
    Public WithEvents txtLatitude As System.Windows.Forms.TextBox
    Friend WithEvents lblMaDiemDon As System.Windows.Forms.Label
    Public WithEvents txtMaDiemDon As System.Windows.Forms.TextBox
    Friend WithEvents lblTenDiemDon As System.Windows.Forms.Label
    Public WithEvents txtTenDiemDon As System.Windows.Forms.TextBox
    Friend WithEvents lblDienThoai As System.Windows.Forms.Label
    Public WithEvents txtDienThoai As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblPickUpTime As System.Windows.Forms.Label

End Class
