Partial Class frmFOEvents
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
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung2 As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTGTN2 As System.Windows.Forms.Label
    Public WithEvents txtTGTN2 As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFOEvents))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.lblNguoiDung = New System.Windows.Forms.Label
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox
        Me.lblCapDo = New System.Windows.Forms.Label
        Me.txtCapDo = New System.Windows.Forms.TextBox
        Me.lblTGTN = New System.Windows.Forms.Label
        Me.txtTGTN = New System.Windows.Forms.TextBox
        Me.lblNguoiDung2 = New System.Windows.Forms.Label
        Me.cboNguoiDung2 = New System.Windows.Forms.ComboBox
        Me.lblTGTN2 = New System.Windows.Forms.Label
        Me.txtTGTN2 = New System.Windows.Forms.TextBox
        Me.txtTinhChat = New System.Windows.Forms.TextBox
        Me.lblTinhChat = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cboType = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.cboResSource = New System.Windows.Forms.ComboBox
        Me.txtAdministration = New System.Windows.Forms.TextBox
        Me.lblAdministration = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdTransferAccount = New System.Windows.Forms.Button
        Me.txtDeposit = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtArrivalTime = New System.Windows.Forms.TextBox
        Me.cboLocation = New System.Windows.Forms.ComboBox
        Me.txtFOC = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdRooms = New System.Windows.Forms.Button
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtRoomNo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPax = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPerson = New System.Windows.Forms.TextBox
        Me.lblPerson = New System.Windows.Forms.Label
        Me.txtContactPerson = New System.Windows.Forms.TextBox
        Me.lblContactPerson = New System.Windows.Forms.Label
        Me.txtContactTel = New System.Windows.Forms.TextBox
        Me.lblContactTel = New System.Windows.Forms.Label
        Me.txtNgayThang = New System.Windows.Forms.TextBox
        Me.lblNgayThang = New System.Windows.Forms.Label
        Me.txtDonVi = New System.Windows.Forms.TextBox
        Me.lblDonVi = New System.Windows.Forms.Label
        Me.txtNumberRef = New System.Windows.Forms.TextBox
        Me.lblNumberRef = New System.Windows.Forms.Label
        Me.txtTitle = New System.Windows.Forms.TextBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.txtSummaze = New System.Windows.Forms.TextBox
        Me.lblSummaze = New System.Windows.Forms.Label
        Me.txtDiaDiem = New System.Windows.Forms.TextBox
        Me.lblDiaDiem = New System.Windows.Forms.Label
        Me.txtRevenue = New System.Windows.Forms.TextBox
        Me.lblRevenue = New System.Windows.Forms.Label
        Me.txtPrice = New System.Windows.Forms.TextBox
        Me.lblPrice = New System.Windows.Forms.Label
        Me.txtContent = New System.Windows.Forms.TextBox
        Me.lblContent = New System.Windows.Forms.Label
        Me.txtFrontOffice = New System.Windows.Forms.TextBox
        Me.lblFrontOffice = New System.Windows.Forms.Label
        Me.txtReceptions = New System.Windows.Forms.TextBox
        Me.lblReceptions = New System.Windows.Forms.Label
        Me.txtBellDoor = New System.Windows.Forms.TextBox
        Me.lblBellDoor = New System.Windows.Forms.Label
        Me.txtSecuritie = New System.Windows.Forms.TextBox
        Me.lblSecuritie = New System.Windows.Forms.Label
        Me.txtStore = New System.Windows.Forms.TextBox
        Me.lblStore = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label9 = New System.Windows.Forms.Label
        Me.lblSelectedName = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.lvNorm = New System.Windows.Forms.ListView
        Me.cmdNorm = New System.Windows.Forms.Button
        Me.cmdPrintMenu = New System.Windows.Forms.Button
        Me.chkShowAllMenu = New System.Windows.Forms.CheckBox
        Me.lvMenuAll = New System.Windows.Forms.ListView
        Me.cmdSetmenuRemove = New System.Windows.Forms.Button
        Me.cmdSetMenuAdd = New System.Windows.Forms.Button
        Me.cmdSetmenuSave = New System.Windows.Forms.Button
        Me.lvMenuSelected = New System.Windows.Forms.ListView
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.lvDeposite = New System.Windows.Forms.ListView
        Me.Label6 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.txtAccount = New System.Windows.Forms.TextBox
        Me.lblAccount = New System.Windows.Forms.Label
        Me.txtContactMobile = New System.Windows.Forms.TextBox
        Me.lblContactMobile = New System.Windows.Forms.Label
        Me.txtContactFax = New System.Windows.Forms.TextBox
        Me.lblContactFax = New System.Windows.Forms.Label
        Me.txtRestaurant = New System.Windows.Forms.TextBox
        Me.lblRestaurant = New System.Windows.Forms.Label
        Me.txtHSKP = New System.Windows.Forms.TextBox
        Me.lblHSKP = New System.Windows.Forms.Label
        Me.txtIT = New System.Windows.Forms.TextBox
        Me.lblIT = New System.Windows.Forms.Label
        Me.txtEnginering = New System.Windows.Forms.TextBox
        Me.lblEnginering = New System.Windows.Forms.Label
        Me.txtKitchen = New System.Windows.Forms.TextBox
        Me.lblKitchen = New System.Windows.Forms.Label
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdOk
        '
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.Name = "cmdOk"
        '
        'lblNguoiDung
        '
        resources.ApplyResources(Me.lblNguoiDung, "lblNguoiDung")
        Me.lblNguoiDung.Name = "lblNguoiDung"
        '
        'cboNguoiDung
        '
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboNguoiDung, "cboNguoiDung")
        Me.cboNguoiDung.Name = "cboNguoiDung"
        '
        'lblCapDo
        '
        resources.ApplyResources(Me.lblCapDo, "lblCapDo")
        Me.lblCapDo.Name = "lblCapDo"
        '
        'txtCapDo
        '
        resources.ApplyResources(Me.txtCapDo, "txtCapDo")
        Me.txtCapDo.Name = "txtCapDo"
        '
        'lblTGTN
        '
        resources.ApplyResources(Me.lblTGTN, "lblTGTN")
        Me.lblTGTN.Name = "lblTGTN"
        '
        'txtTGTN
        '
        resources.ApplyResources(Me.txtTGTN, "txtTGTN")
        Me.txtTGTN.Name = "txtTGTN"
        '
        'lblNguoiDung2
        '
        resources.ApplyResources(Me.lblNguoiDung2, "lblNguoiDung2")
        Me.lblNguoiDung2.Name = "lblNguoiDung2"
        '
        'cboNguoiDung2
        '
        Me.cboNguoiDung2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboNguoiDung2, "cboNguoiDung2")
        Me.cboNguoiDung2.Name = "cboNguoiDung2"
        '
        'lblTGTN2
        '
        resources.ApplyResources(Me.lblTGTN2, "lblTGTN2")
        Me.lblTGTN2.Name = "lblTGTN2"
        '
        'txtTGTN2
        '
        resources.ApplyResources(Me.txtTGTN2, "txtTGTN2")
        Me.txtTGTN2.Name = "txtTGTN2"
        '
        'txtTinhChat
        '
        resources.ApplyResources(Me.txtTinhChat, "txtTinhChat")
        Me.txtTinhChat.Name = "txtTinhChat"
        '
        'lblTinhChat
        '
        resources.ApplyResources(Me.lblTinhChat, "lblTinhChat")
        Me.lblTinhChat.Name = "lblTinhChat"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cboType)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label10)
        Me.TabPage1.Controls.Add(Me.cboResSource)
        Me.TabPage1.Controls.Add(Me.txtAdministration)
        Me.TabPage1.Controls.Add(Me.lblAdministration)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.cmdTransferAccount)
        Me.TabPage1.Controls.Add(Me.txtDeposit)
        Me.TabPage1.Controls.Add(Me.Label16)
        Me.TabPage1.Controls.Add(Me.txtArrivalTime)
        Me.TabPage1.Controls.Add(Me.cboLocation)
        Me.TabPage1.Controls.Add(Me.txtFOC)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.cmdRooms)
        Me.TabPage1.Controls.Add(Me.txtCode)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.txtRoomNo)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtPax)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtPerson)
        Me.TabPage1.Controls.Add(Me.lblPerson)
        Me.TabPage1.Controls.Add(Me.txtContactPerson)
        Me.TabPage1.Controls.Add(Me.lblContactPerson)
        Me.TabPage1.Controls.Add(Me.txtContactTel)
        Me.TabPage1.Controls.Add(Me.lblContactTel)
        Me.TabPage1.Controls.Add(Me.txtNgayThang)
        Me.TabPage1.Controls.Add(Me.lblNgayThang)
        Me.TabPage1.Controls.Add(Me.txtDonVi)
        Me.TabPage1.Controls.Add(Me.lblDonVi)
        Me.TabPage1.Controls.Add(Me.txtNumberRef)
        Me.TabPage1.Controls.Add(Me.lblNumberRef)
        Me.TabPage1.Controls.Add(Me.txtTitle)
        Me.TabPage1.Controls.Add(Me.lblTitle)
        Me.TabPage1.Controls.Add(Me.txtSummaze)
        Me.TabPage1.Controls.Add(Me.lblSummaze)
        Me.TabPage1.Controls.Add(Me.txtDiaDiem)
        Me.TabPage1.Controls.Add(Me.lblDiaDiem)
        Me.TabPage1.Controls.Add(Me.txtRevenue)
        Me.TabPage1.Controls.Add(Me.lblRevenue)
        Me.TabPage1.Controls.Add(Me.txtPrice)
        Me.TabPage1.Controls.Add(Me.lblPrice)
        Me.TabPage1.Controls.Add(Me.txtContent)
        Me.TabPage1.Controls.Add(Me.lblContent)
        Me.TabPage1.Controls.Add(Me.txtFrontOffice)
        Me.TabPage1.Controls.Add(Me.lblFrontOffice)
        Me.TabPage1.Controls.Add(Me.txtReceptions)
        Me.TabPage1.Controls.Add(Me.lblReceptions)
        Me.TabPage1.Controls.Add(Me.txtBellDoor)
        Me.TabPage1.Controls.Add(Me.lblBellDoor)
        Me.TabPage1.Controls.Add(Me.txtSecuritie)
        Me.TabPage1.Controls.Add(Me.lblSecuritie)
        Me.TabPage1.Controls.Add(Me.txtStore)
        Me.TabPage1.Controls.Add(Me.lblStore)
        Me.TabPage1.Controls.Add(Me.txtGhiChu)
        Me.TabPage1.Controls.Add(Me.lblGhiChu)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cboType
        '
        Me.cboType.FormattingEnabled = True
        resources.ApplyResources(Me.cboType, "cboType")
        Me.cboType.Name = "cboType"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'cboResSource
        '
        Me.cboResSource.FormattingEnabled = True
        resources.ApplyResources(Me.cboResSource, "cboResSource")
        Me.cboResSource.Name = "cboResSource"
        '
        'txtAdministration
        '
        resources.ApplyResources(Me.txtAdministration, "txtAdministration")
        Me.txtAdministration.Name = "txtAdministration"
        '
        'lblAdministration
        '
        resources.ApplyResources(Me.lblAdministration, "lblAdministration")
        Me.lblAdministration.Name = "lblAdministration"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'cmdTransferAccount
        '
        resources.ApplyResources(Me.cmdTransferAccount, "cmdTransferAccount")
        Me.cmdTransferAccount.Name = "cmdTransferAccount"
        '
        'txtDeposit
        '
        resources.ApplyResources(Me.txtDeposit, "txtDeposit")
        Me.txtDeposit.Name = "txtDeposit"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'txtArrivalTime
        '
        resources.ApplyResources(Me.txtArrivalTime, "txtArrivalTime")
        Me.txtArrivalTime.Name = "txtArrivalTime"
        '
        'cboLocation
        '
        resources.ApplyResources(Me.cboLocation, "cboLocation")
        Me.cboLocation.FormattingEnabled = True
        Me.cboLocation.Name = "cboLocation"
        '
        'txtFOC
        '
        resources.ApplyResources(Me.txtFOC, "txtFOC")
        Me.txtFOC.Name = "txtFOC"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'cmdRooms
        '
        resources.ApplyResources(Me.cmdRooms, "cmdRooms")
        Me.cmdRooms.Name = "cmdRooms"
        '
        'txtCode
        '
        resources.ApplyResources(Me.txtCode, "txtCode")
        Me.txtCode.Name = "txtCode"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtRoomNo
        '
        resources.ApplyResources(Me.txtRoomNo, "txtRoomNo")
        Me.txtRoomNo.Name = "txtRoomNo"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtPax
        '
        resources.ApplyResources(Me.txtPax, "txtPax")
        Me.txtPax.Name = "txtPax"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtPerson
        '
        resources.ApplyResources(Me.txtPerson, "txtPerson")
        Me.txtPerson.Name = "txtPerson"
        '
        'lblPerson
        '
        resources.ApplyResources(Me.lblPerson, "lblPerson")
        Me.lblPerson.Name = "lblPerson"
        '
        'txtContactPerson
        '
        resources.ApplyResources(Me.txtContactPerson, "txtContactPerson")
        Me.txtContactPerson.Name = "txtContactPerson"
        '
        'lblContactPerson
        '
        resources.ApplyResources(Me.lblContactPerson, "lblContactPerson")
        Me.lblContactPerson.Name = "lblContactPerson"
        '
        'txtContactTel
        '
        resources.ApplyResources(Me.txtContactTel, "txtContactTel")
        Me.txtContactTel.Name = "txtContactTel"
        '
        'lblContactTel
        '
        resources.ApplyResources(Me.lblContactTel, "lblContactTel")
        Me.lblContactTel.Name = "lblContactTel"
        '
        'txtNgayThang
        '
        resources.ApplyResources(Me.txtNgayThang, "txtNgayThang")
        Me.txtNgayThang.Name = "txtNgayThang"
        '
        'lblNgayThang
        '
        resources.ApplyResources(Me.lblNgayThang, "lblNgayThang")
        Me.lblNgayThang.Name = "lblNgayThang"
        '
        'txtDonVi
        '
        resources.ApplyResources(Me.txtDonVi, "txtDonVi")
        Me.txtDonVi.Name = "txtDonVi"
        '
        'lblDonVi
        '
        resources.ApplyResources(Me.lblDonVi, "lblDonVi")
        Me.lblDonVi.Name = "lblDonVi"
        '
        'txtNumberRef
        '
        resources.ApplyResources(Me.txtNumberRef, "txtNumberRef")
        Me.txtNumberRef.Name = "txtNumberRef"
        '
        'lblNumberRef
        '
        resources.ApplyResources(Me.lblNumberRef, "lblNumberRef")
        Me.lblNumberRef.Name = "lblNumberRef"
        '
        'txtTitle
        '
        resources.ApplyResources(Me.txtTitle, "txtTitle")
        Me.txtTitle.Name = "txtTitle"
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'txtSummaze
        '
        resources.ApplyResources(Me.txtSummaze, "txtSummaze")
        Me.txtSummaze.Name = "txtSummaze"
        '
        'lblSummaze
        '
        resources.ApplyResources(Me.lblSummaze, "lblSummaze")
        Me.lblSummaze.Name = "lblSummaze"
        '
        'txtDiaDiem
        '
        resources.ApplyResources(Me.txtDiaDiem, "txtDiaDiem")
        Me.txtDiaDiem.Name = "txtDiaDiem"
        '
        'lblDiaDiem
        '
        resources.ApplyResources(Me.lblDiaDiem, "lblDiaDiem")
        Me.lblDiaDiem.Name = "lblDiaDiem"
        '
        'txtRevenue
        '
        resources.ApplyResources(Me.txtRevenue, "txtRevenue")
        Me.txtRevenue.Name = "txtRevenue"
        '
        'lblRevenue
        '
        resources.ApplyResources(Me.lblRevenue, "lblRevenue")
        Me.lblRevenue.Name = "lblRevenue"
        '
        'txtPrice
        '
        resources.ApplyResources(Me.txtPrice, "txtPrice")
        Me.txtPrice.Name = "txtPrice"
        '
        'lblPrice
        '
        resources.ApplyResources(Me.lblPrice, "lblPrice")
        Me.lblPrice.Name = "lblPrice"
        '
        'txtContent
        '
        resources.ApplyResources(Me.txtContent, "txtContent")
        Me.txtContent.Name = "txtContent"
        '
        'lblContent
        '
        resources.ApplyResources(Me.lblContent, "lblContent")
        Me.lblContent.Name = "lblContent"
        '
        'txtFrontOffice
        '
        resources.ApplyResources(Me.txtFrontOffice, "txtFrontOffice")
        Me.txtFrontOffice.Name = "txtFrontOffice"
        '
        'lblFrontOffice
        '
        resources.ApplyResources(Me.lblFrontOffice, "lblFrontOffice")
        Me.lblFrontOffice.Name = "lblFrontOffice"
        '
        'txtReceptions
        '
        resources.ApplyResources(Me.txtReceptions, "txtReceptions")
        Me.txtReceptions.Name = "txtReceptions"
        '
        'lblReceptions
        '
        resources.ApplyResources(Me.lblReceptions, "lblReceptions")
        Me.lblReceptions.Name = "lblReceptions"
        '
        'txtBellDoor
        '
        resources.ApplyResources(Me.txtBellDoor, "txtBellDoor")
        Me.txtBellDoor.Name = "txtBellDoor"
        '
        'lblBellDoor
        '
        resources.ApplyResources(Me.lblBellDoor, "lblBellDoor")
        Me.lblBellDoor.Name = "lblBellDoor"
        '
        'txtSecuritie
        '
        resources.ApplyResources(Me.txtSecuritie, "txtSecuritie")
        Me.txtSecuritie.Name = "txtSecuritie"
        '
        'lblSecuritie
        '
        resources.ApplyResources(Me.lblSecuritie, "lblSecuritie")
        Me.lblSecuritie.Name = "lblSecuritie"
        '
        'txtStore
        '
        resources.ApplyResources(Me.txtStore, "txtStore")
        Me.txtStore.Name = "txtStore"
        '
        'lblStore
        '
        resources.ApplyResources(Me.lblStore, "lblStore")
        Me.lblStore.Name = "lblStore"
        '
        'txtGhiChu
        '
        resources.ApplyResources(Me.txtGhiChu, "txtGhiChu")
        Me.txtGhiChu.Name = "txtGhiChu"
        '
        'lblGhiChu
        '
        resources.ApplyResources(Me.lblGhiChu, "lblGhiChu")
        Me.lblGhiChu.Name = "lblGhiChu"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.lblSelectedName)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.lvNorm)
        Me.TabPage2.Controls.Add(Me.cmdNorm)
        Me.TabPage2.Controls.Add(Me.cmdPrintMenu)
        Me.TabPage2.Controls.Add(Me.chkShowAllMenu)
        Me.TabPage2.Controls.Add(Me.lvMenuAll)
        Me.TabPage2.Controls.Add(Me.cmdSetmenuRemove)
        Me.TabPage2.Controls.Add(Me.cmdSetMenuAdd)
        Me.TabPage2.Controls.Add(Me.cmdSetmenuSave)
        Me.TabPage2.Controls.Add(Me.lvMenuSelected)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.txtSearch)
        Me.TabPage2.Controls.Add(Me.lvDeposite)
        Me.TabPage2.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'lblSelectedName
        '
        resources.ApplyResources(Me.lblSelectedName, "lblSelectedName")
        Me.lblSelectedName.ForeColor = System.Drawing.Color.Blue
        Me.lblSelectedName.Name = "lblSelectedName"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'lvNorm
        '
        Me.lvNorm.FullRowSelect = True
        Me.lvNorm.GridLines = True
        Me.lvNorm.HideSelection = False
        resources.ApplyResources(Me.lvNorm, "lvNorm")
        Me.lvNorm.Name = "lvNorm"
        Me.lvNorm.UseCompatibleStateImageBehavior = False
        Me.lvNorm.View = System.Windows.Forms.View.Details
        '
        'cmdNorm
        '
        resources.ApplyResources(Me.cmdNorm, "cmdNorm")
        Me.cmdNorm.Name = "cmdNorm"
        '
        'cmdPrintMenu
        '
        resources.ApplyResources(Me.cmdPrintMenu, "cmdPrintMenu")
        Me.cmdPrintMenu.Name = "cmdPrintMenu"
        '
        'chkShowAllMenu
        '
        resources.ApplyResources(Me.chkShowAllMenu, "chkShowAllMenu")
        Me.chkShowAllMenu.Name = "chkShowAllMenu"
        Me.chkShowAllMenu.UseVisualStyleBackColor = True
        '
        'lvMenuAll
        '
        Me.lvMenuAll.CheckBoxes = True
        Me.lvMenuAll.FullRowSelect = True
        Me.lvMenuAll.GridLines = True
        Me.lvMenuAll.HideSelection = False
        resources.ApplyResources(Me.lvMenuAll, "lvMenuAll")
        Me.lvMenuAll.Name = "lvMenuAll"
        Me.lvMenuAll.UseCompatibleStateImageBehavior = False
        Me.lvMenuAll.View = System.Windows.Forms.View.Details
        '
        'cmdSetmenuRemove
        '
        resources.ApplyResources(Me.cmdSetmenuRemove, "cmdSetmenuRemove")
        Me.cmdSetmenuRemove.Name = "cmdSetmenuRemove"
        '
        'cmdSetMenuAdd
        '
        resources.ApplyResources(Me.cmdSetMenuAdd, "cmdSetMenuAdd")
        Me.cmdSetMenuAdd.Name = "cmdSetMenuAdd"
        '
        'cmdSetmenuSave
        '
        resources.ApplyResources(Me.cmdSetmenuSave, "cmdSetmenuSave")
        Me.cmdSetmenuSave.Name = "cmdSetmenuSave"
        '
        'lvMenuSelected
        '
        Me.lvMenuSelected.FullRowSelect = True
        Me.lvMenuSelected.GridLines = True
        Me.lvMenuSelected.HideSelection = False
        resources.ApplyResources(Me.lvMenuSelected, "lvMenuSelected")
        Me.lvMenuSelected.Name = "lvMenuSelected"
        Me.lvMenuSelected.UseCompatibleStateImageBehavior = False
        Me.lvMenuSelected.View = System.Windows.Forms.View.Details
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'txtSearch
        '
        resources.ApplyResources(Me.txtSearch, "txtSearch")
        Me.txtSearch.Name = "txtSearch"
        '
        'lvDeposite
        '
        Me.lvDeposite.FullRowSelect = True
        Me.lvDeposite.GridLines = True
        Me.lvDeposite.HideSelection = False
        resources.ApplyResources(Me.lvDeposite, "lvDeposite")
        Me.lvDeposite.Name = "lvDeposite"
        Me.lvDeposite.UseCompatibleStateImageBehavior = False
        Me.lvDeposite.View = System.Windows.Forms.View.Details
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtAccount)
        Me.TabPage3.Controls.Add(Me.lblAccount)
        Me.TabPage3.Controls.Add(Me.txtContactMobile)
        Me.TabPage3.Controls.Add(Me.lblContactMobile)
        Me.TabPage3.Controls.Add(Me.txtContactFax)
        Me.TabPage3.Controls.Add(Me.lblContactFax)
        Me.TabPage3.Controls.Add(Me.txtRestaurant)
        Me.TabPage3.Controls.Add(Me.lblRestaurant)
        Me.TabPage3.Controls.Add(Me.txtHSKP)
        Me.TabPage3.Controls.Add(Me.lblHSKP)
        Me.TabPage3.Controls.Add(Me.txtIT)
        Me.TabPage3.Controls.Add(Me.lblIT)
        Me.TabPage3.Controls.Add(Me.txtEnginering)
        Me.TabPage3.Controls.Add(Me.lblEnginering)
        Me.TabPage3.Controls.Add(Me.txtKitchen)
        Me.TabPage3.Controls.Add(Me.lblKitchen)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtAccount
        '
        resources.ApplyResources(Me.txtAccount, "txtAccount")
        Me.txtAccount.Name = "txtAccount"
        '
        'lblAccount
        '
        resources.ApplyResources(Me.lblAccount, "lblAccount")
        Me.lblAccount.Name = "lblAccount"
        '
        'txtContactMobile
        '
        resources.ApplyResources(Me.txtContactMobile, "txtContactMobile")
        Me.txtContactMobile.Name = "txtContactMobile"
        '
        'lblContactMobile
        '
        resources.ApplyResources(Me.lblContactMobile, "lblContactMobile")
        Me.lblContactMobile.Name = "lblContactMobile"
        '
        'txtContactFax
        '
        resources.ApplyResources(Me.txtContactFax, "txtContactFax")
        Me.txtContactFax.Name = "txtContactFax"
        '
        'lblContactFax
        '
        resources.ApplyResources(Me.lblContactFax, "lblContactFax")
        Me.lblContactFax.Name = "lblContactFax"
        '
        'txtRestaurant
        '
        resources.ApplyResources(Me.txtRestaurant, "txtRestaurant")
        Me.txtRestaurant.Name = "txtRestaurant"
        '
        'lblRestaurant
        '
        resources.ApplyResources(Me.lblRestaurant, "lblRestaurant")
        Me.lblRestaurant.Name = "lblRestaurant"
        '
        'txtHSKP
        '
        resources.ApplyResources(Me.txtHSKP, "txtHSKP")
        Me.txtHSKP.Name = "txtHSKP"
        '
        'lblHSKP
        '
        resources.ApplyResources(Me.lblHSKP, "lblHSKP")
        Me.lblHSKP.Name = "lblHSKP"
        '
        'txtIT
        '
        resources.ApplyResources(Me.txtIT, "txtIT")
        Me.txtIT.Name = "txtIT"
        '
        'lblIT
        '
        resources.ApplyResources(Me.lblIT, "lblIT")
        Me.lblIT.Name = "lblIT"
        '
        'txtEnginering
        '
        resources.ApplyResources(Me.txtEnginering, "txtEnginering")
        Me.txtEnginering.Name = "txtEnginering"
        '
        'lblEnginering
        '
        resources.ApplyResources(Me.lblEnginering, "lblEnginering")
        Me.lblEnginering.Name = "lblEnginering"
        '
        'txtKitchen
        '
        resources.ApplyResources(Me.txtKitchen, "txtKitchen")
        Me.txtKitchen.Name = "txtKitchen"
        '
        'lblKitchen
        '
        resources.ApplyResources(Me.lblKitchen, "lblKitchen")
        Me.lblKitchen.Name = "lblKitchen"
        '
        'cmdPrint
        '
        resources.ApplyResources(Me.cmdPrint, "cmdPrint")
        Me.cmdPrint.Name = "cmdPrint"
        '
        'frmFOEvents
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtTinhChat)
        Me.Controls.Add(Me.lblTinhChat)
        Me.Controls.Add(Me.cboNguoiDung)
        Me.Controls.Add(Me.lblNguoiDung)
        Me.Controls.Add(Me.txtCapDo)
        Me.Controls.Add(Me.lblCapDo)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.cboNguoiDung2)
        Me.Controls.Add(Me.lblNguoiDung2)
        Me.Controls.Add(Me.txtTGTN2)
        Me.Controls.Add(Me.lblTGTN2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFOEvents"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents txtTinhChat As System.Windows.Forms.TextBox
    Friend WithEvents lblTinhChat As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents txtFOC As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents cmdRooms As System.Windows.Forms.Button
    Public WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents txtRoomNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtPax As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtPerson As System.Windows.Forms.TextBox
    Friend WithEvents lblPerson As System.Windows.Forms.Label
    Public WithEvents txtContactPerson As System.Windows.Forms.TextBox
    Friend WithEvents lblContactPerson As System.Windows.Forms.Label
    Public WithEvents txtContactTel As System.Windows.Forms.TextBox
    Friend WithEvents lblContactTel As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtDonVi As System.Windows.Forms.TextBox
    Friend WithEvents lblDonVi As System.Windows.Forms.Label
    Public WithEvents txtNumberRef As System.Windows.Forms.TextBox
    Friend WithEvents lblNumberRef As System.Windows.Forms.Label
    Public WithEvents txtTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents txtSummaze As System.Windows.Forms.TextBox
    Friend WithEvents lblSummaze As System.Windows.Forms.Label
    Public WithEvents txtDiaDiem As System.Windows.Forms.TextBox
    Friend WithEvents lblDiaDiem As System.Windows.Forms.Label
    Public WithEvents txtRevenue As System.Windows.Forms.TextBox
    Friend WithEvents lblRevenue As System.Windows.Forms.Label
    Public WithEvents txtPrice As System.Windows.Forms.TextBox
    Friend WithEvents lblPrice As System.Windows.Forms.Label
    Public WithEvents txtContent As System.Windows.Forms.TextBox
    Friend WithEvents lblContent As System.Windows.Forms.Label
    Public WithEvents txtFrontOffice As System.Windows.Forms.TextBox
    Friend WithEvents lblFrontOffice As System.Windows.Forms.Label
    Public WithEvents txtReceptions As System.Windows.Forms.TextBox
    Friend WithEvents lblReceptions As System.Windows.Forms.Label
    Public WithEvents txtBellDoor As System.Windows.Forms.TextBox
    Friend WithEvents lblBellDoor As System.Windows.Forms.Label
    Public WithEvents txtSecuritie As System.Windows.Forms.TextBox
    Friend WithEvents lblSecuritie As System.Windows.Forms.Label
    Public WithEvents txtStore As System.Windows.Forms.TextBox
    Friend WithEvents lblStore As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Friend WithEvents cboLocation As System.Windows.Forms.ComboBox
    Public WithEvents lvDeposite As System.Windows.Forms.ListView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents txtSearch As System.Windows.Forms.TextBox
    Public WithEvents cmdSetmenuSave As System.Windows.Forms.Button
    Public WithEvents lvMenuSelected As System.Windows.Forms.ListView
    Public WithEvents cmdSetmenuRemove As System.Windows.Forms.Button
    Public WithEvents cmdSetMenuAdd As System.Windows.Forms.Button
    Friend WithEvents lvMenuAll As System.Windows.Forms.ListView
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents chkShowAllMenu As System.Windows.Forms.CheckBox
    Public WithEvents cmdPrintMenu As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents lvNorm As System.Windows.Forms.ListView
    Friend WithEvents lblSelectedName As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents txtAccount As System.Windows.Forms.TextBox
    Friend WithEvents lblAccount As System.Windows.Forms.Label
    Public WithEvents txtContactMobile As System.Windows.Forms.TextBox
    Friend WithEvents lblContactMobile As System.Windows.Forms.Label
    Public WithEvents txtContactFax As System.Windows.Forms.TextBox
    Friend WithEvents lblContactFax As System.Windows.Forms.Label
    Public WithEvents txtRestaurant As System.Windows.Forms.TextBox
    Friend WithEvents lblRestaurant As System.Windows.Forms.Label
    Public WithEvents txtHSKP As System.Windows.Forms.TextBox
    Friend WithEvents lblHSKP As System.Windows.Forms.Label
    Public WithEvents txtIT As System.Windows.Forms.TextBox
    Friend WithEvents lblIT As System.Windows.Forms.Label
    Public WithEvents txtEnginering As System.Windows.Forms.TextBox
    Friend WithEvents lblEnginering As System.Windows.Forms.Label
    Public WithEvents txtKitchen As System.Windows.Forms.TextBox
    Friend WithEvents lblKitchen As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents txtArrivalTime As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents cmdTransferAccount As System.Windows.Forms.Button
    Public WithEvents txtDeposit As System.Windows.Forms.TextBox
    Public WithEvents txtAdministration As System.Windows.Forms.TextBox
    Friend WithEvents lblAdministration As System.Windows.Forms.Label
    Public WithEvents cmdNorm As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboType As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cboResSource As System.Windows.Forms.ComboBox
End Class
