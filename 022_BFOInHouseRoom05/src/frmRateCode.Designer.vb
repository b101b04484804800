<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmRateCode
    Inherits System.Windows.Forms.Form

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents lvListview As System.Windows.Forms.ListView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDepDate As System.Windows.Forms.Label
    Friend WithEvents lblFrom As System.Windows.Forms.Label
    Public WithEvents dtpDeparture As System.Windows.Forms.DateTimePicker
    Public WithEvents dtpArrival As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cboMarket As System.Windows.Forms.ComboBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private components As System.ComponentModel.IContainer
#Region "Designer Code"

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRateCode))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.lblID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.lblParrent = New System.Windows.Forms.Label()
        Me.txtParrent = New System.Windows.Forms.TextBox()
        Me.lblMa = New System.Windows.Forms.Label()
        Me.txtMa = New System.Windows.Forms.TextBox()
        Me.lblTen = New System.Windows.Forms.Label()
        Me.txtTen = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.lblDiscountFB = New System.Windows.Forms.Label()
        Me.txtDiscountFB = New System.Windows.Forms.TextBox()
        Me.lblDiscountLaundry = New System.Windows.Forms.Label()
        Me.txtDiscountLaundry = New System.Windows.Forms.TextBox()
        Me.lblDiscountOther = New System.Windows.Forms.Label()
        Me.txtDiscountOther = New System.Windows.Forms.TextBox()
        Me.lblDiscountMinibar = New System.Windows.Forms.Label()
        Me.txtDiscountMinibar = New System.Windows.Forms.TextBox()
        Me.lblNguoiDung = New System.Windows.Forms.Label()
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox()
        Me.lblCapDo = New System.Windows.Forms.Label()
        Me.txtCapDo = New System.Windows.Forms.TextBox()
        Me.lblTGTN = New System.Windows.Forms.Label()
        Me.txtTGTN = New System.Windows.Forms.TextBox()
        Me.lblNguoiDung2 = New System.Windows.Forms.Label()
        Me.cboNguoiDung2 = New System.Windows.Forms.ComboBox()
        Me.lblTGTN2 = New System.Windows.Forms.Label()
        Me.txtTGTN2 = New System.Windows.Forms.TextBox()
        Me.lblRateCodeDetails = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lvListview = New System.Windows.Forms.ListView()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblDepDate = New System.Windows.Forms.Label()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.dtpDeparture = New System.Windows.Forms.DateTimePicker()
        Me.dtpArrival = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboMarket = New System.Windows.Forms.ComboBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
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
        'lblID
        '
        resources.ApplyResources(Me.lblID, "lblID")
        Me.lblID.Name = "lblID"
        '
        'txtID
        '
        resources.ApplyResources(Me.txtID, "txtID")
        Me.txtID.Name = "txtID"
        '
        'lblParrent
        '
        resources.ApplyResources(Me.lblParrent, "lblParrent")
        Me.lblParrent.Name = "lblParrent"
        '
        'txtParrent
        '
        resources.ApplyResources(Me.txtParrent, "txtParrent")
        Me.txtParrent.Name = "txtParrent"
        '
        'lblMa
        '
        resources.ApplyResources(Me.lblMa, "lblMa")
        Me.lblMa.Name = "lblMa"
        '
        'txtMa
        '
        resources.ApplyResources(Me.txtMa, "txtMa")
        Me.txtMa.Name = "txtMa"
        '
        'lblTen
        '
        resources.ApplyResources(Me.lblTen, "lblTen")
        Me.lblTen.Name = "lblTen"
        '
        'txtTen
        '
        resources.ApplyResources(Me.txtTen, "txtTen")
        Me.txtTen.Name = "txtTen"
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
        'lblDiscountFB
        '
        resources.ApplyResources(Me.lblDiscountFB, "lblDiscountFB")
        Me.lblDiscountFB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiscountFB.Name = "lblDiscountFB"
        '
        'txtDiscountFB
        '
        resources.ApplyResources(Me.txtDiscountFB, "txtDiscountFB")
        Me.txtDiscountFB.Name = "txtDiscountFB"
        '
        'lblDiscountLaundry
        '
        resources.ApplyResources(Me.lblDiscountLaundry, "lblDiscountLaundry")
        Me.lblDiscountLaundry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiscountLaundry.Name = "lblDiscountLaundry"
        '
        'txtDiscountLaundry
        '
        resources.ApplyResources(Me.txtDiscountLaundry, "txtDiscountLaundry")
        Me.txtDiscountLaundry.Name = "txtDiscountLaundry"
        '
        'lblDiscountOther
        '
        resources.ApplyResources(Me.lblDiscountOther, "lblDiscountOther")
        Me.lblDiscountOther.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiscountOther.Name = "lblDiscountOther"
        '
        'txtDiscountOther
        '
        resources.ApplyResources(Me.txtDiscountOther, "txtDiscountOther")
        Me.txtDiscountOther.Name = "txtDiscountOther"
        '
        'lblDiscountMinibar
        '
        resources.ApplyResources(Me.lblDiscountMinibar, "lblDiscountMinibar")
        Me.lblDiscountMinibar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiscountMinibar.Name = "lblDiscountMinibar"
        '
        'txtDiscountMinibar
        '
        resources.ApplyResources(Me.txtDiscountMinibar, "txtDiscountMinibar")
        Me.txtDiscountMinibar.Name = "txtDiscountMinibar"
        '
        'lblNguoiDung
        '
        resources.ApplyResources(Me.lblNguoiDung, "lblNguoiDung")
        Me.lblNguoiDung.Name = "lblNguoiDung"
        '
        'cboNguoiDung
        '
        resources.ApplyResources(Me.cboNguoiDung, "cboNguoiDung")
        Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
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
        resources.ApplyResources(Me.cboNguoiDung2, "cboNguoiDung2")
        Me.cboNguoiDung2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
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
        'lblRateCodeDetails
        '
        resources.ApplyResources(Me.lblRateCodeDetails, "lblRateCodeDetails")
        Me.lblRateCodeDetails.Name = "lblRateCodeDetails"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.lblParrent)
        Me.GroupBox1.Controls.Add(Me.txtParrent)
        Me.GroupBox1.Controls.Add(Me.txtID)
        Me.GroupBox1.Controls.Add(Me.lblID)
        Me.GroupBox1.Controls.Add(Me.lblNguoiDung)
        Me.GroupBox1.Controls.Add(Me.lblCapDo)
        Me.GroupBox1.Controls.Add(Me.lblTGTN)
        Me.GroupBox1.Controls.Add(Me.cboNguoiDung)
        Me.GroupBox1.Controls.Add(Me.txtCapDo)
        Me.GroupBox1.Controls.Add(Me.lblRateCodeDetails)
        Me.GroupBox1.Controls.Add(Me.txtTGTN)
        Me.GroupBox1.Controls.Add(Me.cboNguoiDung2)
        Me.GroupBox1.Controls.Add(Me.txtTGTN2)
        Me.GroupBox1.Controls.Add(Me.lblNguoiDung2)
        Me.GroupBox1.Controls.Add(Me.lblTGTN2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'lvListview
        '
        resources.ApplyResources(Me.lvListview, "lvListview")
        Me.lvListview.FullRowSelect = True
        Me.lvListview.GridLines = True
        Me.lvListview.HideSelection = False
        Me.lvListview.Name = "lvListview"
        Me.lvListview.UseCompatibleStateImageBehavior = False
        Me.lvListview.View = System.Windows.Forms.View.Details
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.lblDiscountMinibar)
        Me.GroupBox2.Controls.Add(Me.lblDiscountLaundry)
        Me.GroupBox2.Controls.Add(Me.lblDiscountFB)
        Me.GroupBox2.Controls.Add(Me.lblDiscountOther)
        Me.GroupBox2.Controls.Add(Me.txtDiscountFB)
        Me.GroupBox2.Controls.Add(Me.txtDiscountLaundry)
        Me.GroupBox2.Controls.Add(Me.txtDiscountMinibar)
        Me.GroupBox2.Controls.Add(Me.txtDiscountOther)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Blue
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'lblDepDate
        '
        resources.ApplyResources(Me.lblDepDate, "lblDepDate")
        Me.lblDepDate.Name = "lblDepDate"
        '
        'lblFrom
        '
        resources.ApplyResources(Me.lblFrom, "lblFrom")
        Me.lblFrom.Name = "lblFrom"
        '
        'dtpDeparture
        '
        resources.ApplyResources(Me.dtpDeparture, "dtpDeparture")
        Me.dtpDeparture.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDeparture.Name = "dtpDeparture"
        Me.dtpDeparture.Value = New Date(2010, 3, 6, 0, 0, 0, 0)
        '
        'dtpArrival
        '
        resources.ApplyResources(Me.dtpArrival, "dtpArrival")
        Me.dtpArrival.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpArrival.Name = "dtpArrival"
        Me.dtpArrival.Value = New Date(2009, 11, 8, 0, 0, 0, 0)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cboMarket
        '
        resources.ApplyResources(Me.cboMarket, "cboMarket")
        Me.cboMarket.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMarket.Name = "cboMarket"
        '
        'frmRateCode
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboMarket)
        Me.Controls.Add(Me.lblDepDate)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.dtpDeparture)
        Me.Controls.Add(Me.dtpArrival)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.lvListview)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtTen)
        Me.Controls.Add(Me.lblTen)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRateCode"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Friend WithEvents lblID As System.Windows.Forms.Label
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblParrent As System.Windows.Forms.Label
    Public WithEvents txtParrent As System.Windows.Forms.TextBox
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Public WithEvents txtMa As System.Windows.Forms.TextBox
    Friend WithEvents lblTen As System.Windows.Forms.Label
    Public WithEvents txtTen As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscountFB As System.Windows.Forms.Label
    Public WithEvents txtDiscountFB As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscountLaundry As System.Windows.Forms.Label
    Public WithEvents txtDiscountLaundry As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscountOther As System.Windows.Forms.Label
    Public WithEvents txtDiscountOther As System.Windows.Forms.TextBox
    Friend WithEvents lblDiscountMinibar As System.Windows.Forms.Label
    Public WithEvents txtDiscountMinibar As System.Windows.Forms.TextBox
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
    Friend WithEvents lblRateCodeDetails As System.Windows.Forms.Label
#End Region

End Class
