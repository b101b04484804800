Partial Class frmSupervisorCheckList
#Region "Windows Form Designer generated code "
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSupervisorCheckList))
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdNone = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.lblNgayThang = New System.Windows.Forms.Label
		Me.txtNgayThang = New System.Windows.Forms.TextBox
		Me.lblFloor = New System.Windows.Forms.Label
		Me.txtFloor = New System.Windows.Forms.TextBox
		Me.lblAMSupervisor = New System.Windows.Forms.Label
		Me.txtAMSupervisor = New System.Windows.Forms.TextBox
		Me.lblRASectionA = New System.Windows.Forms.Label
		Me.txtRASectionA = New System.Windows.Forms.TextBox
		Me.lblRASectionB = New System.Windows.Forms.Label
		Me.txtRASectionB = New System.Windows.Forms.TextBox
		Me.lblRASectionC = New System.Windows.Forms.Label
		Me.txtRASectionC = New System.Windows.Forms.TextBox
		Me.lblVIP = New System.Windows.Forms.Label
		Me.txtVIP = New System.Windows.Forms.TextBox
		Me.lblLSGP = New System.Windows.Forms.Label
		Me.txtLSGP = New System.Windows.Forms.TextBox
		Me.lblExtraBed = New System.Windows.Forms.Label
		Me.txtExtraBed = New System.Windows.Forms.TextBox
		Me.lblBabyCot = New System.Windows.Forms.Label
		Me.txtBabyCot = New System.Windows.Forms.TextBox
		Me.lblBLANKET = New System.Windows.Forms.Label
		Me.txtBLANKET = New System.Windows.Forms.TextBox
		Me.lblPILLOW = New System.Windows.Forms.Label
		Me.txtPILLOW = New System.Windows.Forms.TextBox
		Me.lblBATHROBE = New System.Windows.Forms.Label
		Me.txtBATHROBE = New System.Windows.Forms.TextBox
		Me.lblIRONRBOARD = New System.Windows.Forms.Label
		Me.txtIRONRBOARD = New System.Windows.Forms.TextBox
		Me.lblRAROR = New System.Windows.Forms.Label
		Me.txtRAROR = New System.Windows.Forms.TextBox
		Me.lblHAIRDRYER = New System.Windows.Forms.Label
		Me.txtHAIRDRYER = New System.Windows.Forms.TextBox
		Me.lblTRANSFOMER = New System.Windows.Forms.Label
		Me.txtTRANSFOMER = New System.Windows.Forms.TextBox
		Me.lblADAPTER = New System.Windows.Forms.Label
		Me.txtADAPTER = New System.Windows.Forms.TextBox
		Me.lblOILHEATER = New System.Windows.Forms.Label
		Me.txtOILHEATER = New System.Windows.Forms.TextBox
		Me.lblVASE = New System.Windows.Forms.Label
		Me.txtVASE = New System.Windows.Forms.TextBox
		Me.lblFLOWERPOT = New System.Windows.Forms.Label
		Me.txtFLOWERPOT = New System.Windows.Forms.TextBox
		Me.lblStatus = New System.Windows.Forms.Label
		Me.txtStatus = New System.Windows.Forms.TextBox
		Me.lblNguoiDung = New System.Windows.Forms.Label
		Me.cboNguoiDung = New System.Windows.Forms.ComboBox
		Me.lblCapDo = New System.Windows.Forms.Label
		Me.txtCapDo = New System.Windows.Forms.TextBox
		Me.lblTGTN = New System.Windows.Forms.Label
		Me.txtTGTN = New System.Windows.Forms.TextBox
		Me.Grid = New Xceed.Grid.GridControl
		Me.cmdShow = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.txtPMSupervisor = New System.Windows.Forms.TextBox
		Me.txtRemark = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.cmdRefresh = New System.Windows.Forms.Button
		Me.cmdDelete = New System.Windows.Forms.Button
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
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
		'cmdNone
		'
		resources.ApplyResources(Me.cmdNone, "cmdNone")
		Me.cmdNone.Name = "cmdNone"
		'
		'cmdPrint
		'
		resources.ApplyResources(Me.cmdPrint, "cmdPrint")
		Me.cmdPrint.Name = "cmdPrint"
		'
		'lblNgayThang
		'
		resources.ApplyResources(Me.lblNgayThang, "lblNgayThang")
		Me.lblNgayThang.Name = "lblNgayThang"
		'
		'txtNgayThang
		'
		resources.ApplyResources(Me.txtNgayThang, "txtNgayThang")
		Me.txtNgayThang.Name = "txtNgayThang"
		'
		'lblFloor
		'
		resources.ApplyResources(Me.lblFloor, "lblFloor")
		Me.lblFloor.Name = "lblFloor"
		'
		'txtFloor
		'
		resources.ApplyResources(Me.txtFloor, "txtFloor")
		Me.txtFloor.Name = "txtFloor"
		'
		'lblAMSupervisor
		'
		resources.ApplyResources(Me.lblAMSupervisor, "lblAMSupervisor")
		Me.lblAMSupervisor.Name = "lblAMSupervisor"
		'
		'txtAMSupervisor
		'
		resources.ApplyResources(Me.txtAMSupervisor, "txtAMSupervisor")
		Me.txtAMSupervisor.Name = "txtAMSupervisor"
		'
		'lblRASectionA
		'
		resources.ApplyResources(Me.lblRASectionA, "lblRASectionA")
		Me.lblRASectionA.Name = "lblRASectionA"
		'
		'txtRASectionA
		'
		resources.ApplyResources(Me.txtRASectionA, "txtRASectionA")
		Me.txtRASectionA.Name = "txtRASectionA"
		'
		'lblRASectionB
		'
		resources.ApplyResources(Me.lblRASectionB, "lblRASectionB")
		Me.lblRASectionB.Name = "lblRASectionB"
		'
		'txtRASectionB
		'
		resources.ApplyResources(Me.txtRASectionB, "txtRASectionB")
		Me.txtRASectionB.Name = "txtRASectionB"
		'
		'lblRASectionC
		'
		resources.ApplyResources(Me.lblRASectionC, "lblRASectionC")
		Me.lblRASectionC.Name = "lblRASectionC"
		'
		'txtRASectionC
		'
		resources.ApplyResources(Me.txtRASectionC, "txtRASectionC")
		Me.txtRASectionC.Name = "txtRASectionC"
		'
		'lblVIP
		'
		resources.ApplyResources(Me.lblVIP, "lblVIP")
		Me.lblVIP.Name = "lblVIP"
		'
		'txtVIP
		'
		resources.ApplyResources(Me.txtVIP, "txtVIP")
		Me.txtVIP.Name = "txtVIP"
		'
		'lblLSGP
		'
		resources.ApplyResources(Me.lblLSGP, "lblLSGP")
		Me.lblLSGP.Name = "lblLSGP"
		'
		'txtLSGP
		'
		resources.ApplyResources(Me.txtLSGP, "txtLSGP")
		Me.txtLSGP.Name = "txtLSGP"
		'
		'lblExtraBed
		'
		resources.ApplyResources(Me.lblExtraBed, "lblExtraBed")
		Me.lblExtraBed.Name = "lblExtraBed"
		'
		'txtExtraBed
		'
		resources.ApplyResources(Me.txtExtraBed, "txtExtraBed")
		Me.txtExtraBed.Name = "txtExtraBed"
		'
		'lblBabyCot
		'
		resources.ApplyResources(Me.lblBabyCot, "lblBabyCot")
		Me.lblBabyCot.Name = "lblBabyCot"
		'
		'txtBabyCot
		'
		resources.ApplyResources(Me.txtBabyCot, "txtBabyCot")
		Me.txtBabyCot.Name = "txtBabyCot"
		'
		'lblBLANKET
		'
		resources.ApplyResources(Me.lblBLANKET, "lblBLANKET")
		Me.lblBLANKET.Name = "lblBLANKET"
		'
		'txtBLANKET
		'
		resources.ApplyResources(Me.txtBLANKET, "txtBLANKET")
		Me.txtBLANKET.Name = "txtBLANKET"
		'
		'lblPILLOW
		'
		resources.ApplyResources(Me.lblPILLOW, "lblPILLOW")
		Me.lblPILLOW.Name = "lblPILLOW"
		'
		'txtPILLOW
		'
		resources.ApplyResources(Me.txtPILLOW, "txtPILLOW")
		Me.txtPILLOW.Name = "txtPILLOW"
		'
		'lblBATHROBE
		'
		resources.ApplyResources(Me.lblBATHROBE, "lblBATHROBE")
		Me.lblBATHROBE.Name = "lblBATHROBE"
		'
		'txtBATHROBE
		'
		resources.ApplyResources(Me.txtBATHROBE, "txtBATHROBE")
		Me.txtBATHROBE.Name = "txtBATHROBE"
		'
		'lblIRONRBOARD
		'
		resources.ApplyResources(Me.lblIRONRBOARD, "lblIRONRBOARD")
		Me.lblIRONRBOARD.Name = "lblIRONRBOARD"
		'
		'txtIRONRBOARD
		'
		resources.ApplyResources(Me.txtIRONRBOARD, "txtIRONRBOARD")
		Me.txtIRONRBOARD.Name = "txtIRONRBOARD"
		'
		'lblRAROR
		'
		resources.ApplyResources(Me.lblRAROR, "lblRAROR")
		Me.lblRAROR.Name = "lblRAROR"
		'
		'txtRAROR
		'
		resources.ApplyResources(Me.txtRAROR, "txtRAROR")
		Me.txtRAROR.Name = "txtRAROR"
		'
		'lblHAIRDRYER
		'
		resources.ApplyResources(Me.lblHAIRDRYER, "lblHAIRDRYER")
		Me.lblHAIRDRYER.Name = "lblHAIRDRYER"
		'
		'txtHAIRDRYER
		'
		resources.ApplyResources(Me.txtHAIRDRYER, "txtHAIRDRYER")
		Me.txtHAIRDRYER.Name = "txtHAIRDRYER"
		'
		'lblTRANSFOMER
		'
		resources.ApplyResources(Me.lblTRANSFOMER, "lblTRANSFOMER")
		Me.lblTRANSFOMER.Name = "lblTRANSFOMER"
		'
		'txtTRANSFOMER
		'
		resources.ApplyResources(Me.txtTRANSFOMER, "txtTRANSFOMER")
		Me.txtTRANSFOMER.Name = "txtTRANSFOMER"
		'
		'lblADAPTER
		'
		resources.ApplyResources(Me.lblADAPTER, "lblADAPTER")
		Me.lblADAPTER.Name = "lblADAPTER"
		'
		'txtADAPTER
		'
		resources.ApplyResources(Me.txtADAPTER, "txtADAPTER")
		Me.txtADAPTER.Name = "txtADAPTER"
		'
		'lblOILHEATER
		'
		resources.ApplyResources(Me.lblOILHEATER, "lblOILHEATER")
		Me.lblOILHEATER.Name = "lblOILHEATER"
		'
		'txtOILHEATER
		'
		resources.ApplyResources(Me.txtOILHEATER, "txtOILHEATER")
		Me.txtOILHEATER.Name = "txtOILHEATER"
		'
		'lblVASE
		'
		resources.ApplyResources(Me.lblVASE, "lblVASE")
		Me.lblVASE.Name = "lblVASE"
		'
		'txtVASE
		'
		resources.ApplyResources(Me.txtVASE, "txtVASE")
		Me.txtVASE.Name = "txtVASE"
		'
		'lblFLOWERPOT
		'
		resources.ApplyResources(Me.lblFLOWERPOT, "lblFLOWERPOT")
		Me.lblFLOWERPOT.Name = "lblFLOWERPOT"
		'
		'txtFLOWERPOT
		'
		resources.ApplyResources(Me.txtFLOWERPOT, "txtFLOWERPOT")
		Me.txtFLOWERPOT.Name = "txtFLOWERPOT"
		'
		'lblStatus
		'
		resources.ApplyResources(Me.lblStatus, "lblStatus")
		Me.lblStatus.Name = "lblStatus"
		'
		'txtStatus
		'
		resources.ApplyResources(Me.txtStatus, "txtStatus")
		Me.txtStatus.Name = "txtStatus"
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
		'Grid
		'
		Me.Grid.InactiveSelectionBackColor = System.Drawing.SystemColors.Info
		Me.Grid.InactiveSelectionForeColor = System.Drawing.SystemColors.InfoText
		resources.ApplyResources(Me.Grid, "Grid")
		Me.Grid.Name = "Grid"
		Me.Grid.SelectionBackColor = System.Drawing.SystemColors.Info
		Me.Grid.SelectionForeColor = System.Drawing.SystemColors.InfoText
		Me.Grid.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
		'
		'cmdShow
		'
		resources.ApplyResources(Me.cmdShow, "cmdShow")
		Me.cmdShow.Name = "cmdShow"
		'
		'Label1
		'
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'Label2
		'
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.Name = "Label2"
		'
		'txtPMSupervisor
		'
		resources.ApplyResources(Me.txtPMSupervisor, "txtPMSupervisor")
		Me.txtPMSupervisor.Name = "txtPMSupervisor"
		'
		'txtRemark
		'
		Me.txtRemark.ForeColor = System.Drawing.Color.Blue
		resources.ApplyResources(Me.txtRemark, "txtRemark")
		Me.txtRemark.Name = "txtRemark"
		'
		'Label3
		'
		resources.ApplyResources(Me.Label3, "Label3")
		Me.Label3.ForeColor = System.Drawing.Color.Blue
		Me.Label3.Name = "Label3"
		'
		'Label4
		'
		resources.ApplyResources(Me.Label4, "Label4")
		Me.Label4.ForeColor = System.Drawing.Color.Blue
		Me.Label4.Name = "Label4"
		'
		'cmdRefresh
		'
		resources.ApplyResources(Me.cmdRefresh, "cmdRefresh")
		Me.cmdRefresh.Name = "cmdRefresh"
		'
		'cmdDelete
		'
		resources.ApplyResources(Me.cmdDelete, "cmdDelete")
		Me.cmdDelete.Name = "cmdDelete"
		'
		'frmSupervisorCheckList
		'
		Me.AcceptButton = Me.cmdShow
		resources.ApplyResources(Me, "$this")
		Me.CancelButton = Me.cmdCancel
		Me.Controls.Add(Me.cmdDelete)
		Me.Controls.Add(Me.cmdRefresh)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtRemark)
		Me.Controls.Add(Me.txtPMSupervisor)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.txtNgayThang)
		Me.Controls.Add(Me.lblNgayThang)
		Me.Controls.Add(Me.txtFloor)
		Me.Controls.Add(Me.lblFloor)
		Me.Controls.Add(Me.txtAMSupervisor)
		Me.Controls.Add(Me.lblAMSupervisor)
		Me.Controls.Add(Me.txtRASectionA)
		Me.Controls.Add(Me.lblRASectionA)
		Me.Controls.Add(Me.txtRASectionB)
		Me.Controls.Add(Me.lblRASectionB)
		Me.Controls.Add(Me.txtRASectionC)
		Me.Controls.Add(Me.lblRASectionC)
		Me.Controls.Add(Me.txtVIP)
		Me.Controls.Add(Me.lblVIP)
		Me.Controls.Add(Me.txtLSGP)
		Me.Controls.Add(Me.lblLSGP)
		Me.Controls.Add(Me.txtExtraBed)
		Me.Controls.Add(Me.lblExtraBed)
		Me.Controls.Add(Me.txtBabyCot)
		Me.Controls.Add(Me.lblBabyCot)
		Me.Controls.Add(Me.txtBLANKET)
		Me.Controls.Add(Me.lblBLANKET)
		Me.Controls.Add(Me.txtPILLOW)
		Me.Controls.Add(Me.lblPILLOW)
		Me.Controls.Add(Me.txtBATHROBE)
		Me.Controls.Add(Me.lblBATHROBE)
		Me.Controls.Add(Me.txtIRONRBOARD)
		Me.Controls.Add(Me.lblIRONRBOARD)
		Me.Controls.Add(Me.txtRAROR)
		Me.Controls.Add(Me.lblRAROR)
		Me.Controls.Add(Me.txtHAIRDRYER)
		Me.Controls.Add(Me.lblHAIRDRYER)
		Me.Controls.Add(Me.txtTRANSFOMER)
		Me.Controls.Add(Me.lblTRANSFOMER)
		Me.Controls.Add(Me.txtADAPTER)
		Me.Controls.Add(Me.lblADAPTER)
		Me.Controls.Add(Me.txtOILHEATER)
		Me.Controls.Add(Me.lblOILHEATER)
		Me.Controls.Add(Me.txtVASE)
		Me.Controls.Add(Me.lblVASE)
		Me.Controls.Add(Me.txtFLOWERPOT)
		Me.Controls.Add(Me.lblFLOWERPOT)
		Me.Controls.Add(Me.txtStatus)
		Me.Controls.Add(Me.lblStatus)
		Me.Controls.Add(Me.lblNguoiDung)
		Me.Controls.Add(Me.txtCapDo)
		Me.Controls.Add(Me.lblCapDo)
		Me.Controls.Add(Me.txtTGTN)
		Me.Controls.Add(Me.lblTGTN)
		Me.Controls.Add(Me.cmdShow)
		Me.Controls.Add(Me.Grid)
		Me.Controls.Add(Me.cboNguoiDung)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.cmdOk)
		Me.Controls.Add(Me.cmdNone)
		Me.Controls.Add(Me.cmdPrint)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSupervisorCheckList"
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmdNone As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Friend WithEvents lblNgayThang As System.Windows.Forms.Label
	Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
	Friend WithEvents lblFloor As System.Windows.Forms.Label
	Public WithEvents txtFloor As System.Windows.Forms.TextBox
	Friend WithEvents lblAMSupervisor As System.Windows.Forms.Label
	Public WithEvents txtAMSupervisor As System.Windows.Forms.TextBox
	Friend WithEvents lblRASectionA As System.Windows.Forms.Label
	Public WithEvents txtRASectionA As System.Windows.Forms.TextBox
	Friend WithEvents lblRASectionB As System.Windows.Forms.Label
	Public WithEvents txtRASectionB As System.Windows.Forms.TextBox
	Friend WithEvents lblRASectionC As System.Windows.Forms.Label
	Public WithEvents txtRASectionC As System.Windows.Forms.TextBox
	Friend WithEvents lblVIP As System.Windows.Forms.Label
	Public WithEvents txtVIP As System.Windows.Forms.TextBox
	Friend WithEvents lblLSGP As System.Windows.Forms.Label
	Public WithEvents txtLSGP As System.Windows.Forms.TextBox
	Friend WithEvents lblExtraBed As System.Windows.Forms.Label
	Public WithEvents txtExtraBed As System.Windows.Forms.TextBox
	Friend WithEvents lblBabyCot As System.Windows.Forms.Label
	Public WithEvents txtBabyCot As System.Windows.Forms.TextBox
	Friend WithEvents lblBLANKET As System.Windows.Forms.Label
	Public WithEvents txtBLANKET As System.Windows.Forms.TextBox
	Friend WithEvents lblPILLOW As System.Windows.Forms.Label
	Public WithEvents txtPILLOW As System.Windows.Forms.TextBox
	Friend WithEvents lblBATHROBE As System.Windows.Forms.Label
	Public WithEvents txtBATHROBE As System.Windows.Forms.TextBox
	Friend WithEvents lblIRONRBOARD As System.Windows.Forms.Label
	Public WithEvents txtIRONRBOARD As System.Windows.Forms.TextBox
	Friend WithEvents lblRAROR As System.Windows.Forms.Label
	Public WithEvents txtRAROR As System.Windows.Forms.TextBox
	Friend WithEvents lblHAIRDRYER As System.Windows.Forms.Label
	Public WithEvents txtHAIRDRYER As System.Windows.Forms.TextBox
	Friend WithEvents lblTRANSFOMER As System.Windows.Forms.Label
	Public WithEvents txtTRANSFOMER As System.Windows.Forms.TextBox
	Friend WithEvents lblADAPTER As System.Windows.Forms.Label
	Public WithEvents txtADAPTER As System.Windows.Forms.TextBox
	Friend WithEvents lblOILHEATER As System.Windows.Forms.Label
	Public WithEvents txtOILHEATER As System.Windows.Forms.TextBox
	Friend WithEvents lblVASE As System.Windows.Forms.Label
	Public WithEvents txtVASE As System.Windows.Forms.TextBox
	Friend WithEvents lblFLOWERPOT As System.Windows.Forms.Label
	Public WithEvents txtFLOWERPOT As System.Windows.Forms.TextBox
	Friend WithEvents lblStatus As System.Windows.Forms.Label
	Public WithEvents txtStatus As System.Windows.Forms.TextBox
	Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
	Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
	Friend WithEvents lblCapDo As System.Windows.Forms.Label
	Public WithEvents txtCapDo As System.Windows.Forms.TextBox
	Friend WithEvents lblTGTN As System.Windows.Forms.Label
	Public WithEvents txtTGTN As System.Windows.Forms.TextBox
	Public WithEvents Grid As Xceed.Grid.GridControl
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents txtPMSupervisor As System.Windows.Forms.TextBox
	Public WithEvents txtRemark As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents cmdShow As System.Windows.Forms.Button
	Public WithEvents cmdRefresh As System.Windows.Forms.Button
	Public WithEvents cmdDelete As System.Windows.Forms.Button
#End Region
End Class
