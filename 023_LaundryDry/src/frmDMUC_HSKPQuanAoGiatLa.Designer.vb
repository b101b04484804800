Partial Friend Class frmDMUC_HSKPQuanAoGiatLa
	Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

	Private components As System.ComponentModel.IContainer
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmdNone As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	
	Friend WithEvents lblMa As System.Windows.Forms.Label
	Public WithEvents txtMa As System.Windows.Forms.TextBox
	Friend WithEvents lblTen As System.Windows.Forms.Label
	Public WithEvents txtTen As System.Windows.Forms.TextBox
	Friend WithEvents lblTenNN As System.Windows.Forms.Label
	Public WithEvents txtTenNN As System.Windows.Forms.TextBox
	Friend WithEvents lblLaundryVND As System.Windows.Forms.Label
	Public WithEvents txtLaundryVND As System.Windows.Forms.TextBox
	Friend WithEvents lblLaundryUSD As System.Windows.Forms.Label
	Public WithEvents txtLaundryUSD As System.Windows.Forms.TextBox
	Public WithEvents txtDryCleaningVND As System.Windows.Forms.TextBox
	Public WithEvents txtDryCleaningUSD As System.Windows.Forms.TextBox
	Public WithEvents txtPressingOnlyVND As System.Windows.Forms.TextBox
	Public WithEvents txtPressingOnlyUSD As System.Windows.Forms.TextBox
	Friend WithEvents lblGhiChu As System.Windows.Forms.Label
	Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
	Friend WithEvents lblFlagType As System.Windows.Forms.Label
	Public WithEvents txtFlagType As System.Windows.Forms.TextBox
	Friend WithEvents lblStatus As System.Windows.Forms.Label
	Public WithEvents txtStatus As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDMUC_HSKPQuanAoGiatLa))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.lblMa = New System.Windows.Forms.Label()
        Me.txtMa = New System.Windows.Forms.TextBox()
        Me.lblTen = New System.Windows.Forms.Label()
        Me.txtTen = New System.Windows.Forms.TextBox()
        Me.lblTenNN = New System.Windows.Forms.Label()
        Me.txtTenNN = New System.Windows.Forms.TextBox()
        Me.lblLaundryVND = New System.Windows.Forms.Label()
        Me.txtLaundryVND = New System.Windows.Forms.TextBox()
        Me.lblLaundryUSD = New System.Windows.Forms.Label()
        Me.txtLaundryUSD = New System.Windows.Forms.TextBox()
        Me.txtDryCleaningVND = New System.Windows.Forms.TextBox()
        Me.txtDryCleaningUSD = New System.Windows.Forms.TextBox()
        Me.txtPressingOnlyVND = New System.Windows.Forms.TextBox()
        Me.txtPressingOnlyUSD = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.lblFlagType = New System.Windows.Forms.Label()
        Me.txtFlagType = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.AccessibleDescription = Nothing
        Me.cmdCancel.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdCancel, "cmdCancel")
        Me.cmdCancel.BackgroundImage = Nothing
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Font = Nothing
        Me.cmdCancel.Name = "cmdCancel"
        '
        'cmdOk
        '
        Me.cmdOk.AccessibleDescription = Nothing
        Me.cmdOk.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdOk, "cmdOk")
        Me.cmdOk.BackgroundImage = Nothing
        Me.cmdOk.Font = Nothing
        Me.cmdOk.Name = "cmdOk"
        '
        'cmdNone
        '
        Me.cmdNone.AccessibleDescription = Nothing
        Me.cmdNone.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdNone, "cmdNone")
        Me.cmdNone.BackgroundImage = Nothing
        Me.cmdNone.Font = Nothing
        Me.cmdNone.Name = "cmdNone"
        '
        'cmdPrint
        '
        Me.cmdPrint.AccessibleDescription = Nothing
        Me.cmdPrint.AccessibleName = Nothing
        resources.ApplyResources(Me.cmdPrint, "cmdPrint")
        Me.cmdPrint.BackgroundImage = Nothing
        Me.cmdPrint.Font = Nothing
        Me.cmdPrint.Name = "cmdPrint"
        '
        'lblMa
        '
        Me.lblMa.AccessibleDescription = Nothing
        Me.lblMa.AccessibleName = Nothing
        resources.ApplyResources(Me.lblMa, "lblMa")
        Me.lblMa.Font = Nothing
        Me.lblMa.Name = "lblMa"
        '
        'txtMa
        '
        Me.txtMa.AccessibleDescription = Nothing
        Me.txtMa.AccessibleName = Nothing
        resources.ApplyResources(Me.txtMa, "txtMa")
        Me.txtMa.BackgroundImage = Nothing
        Me.txtMa.Font = Nothing
        Me.txtMa.Name = "txtMa"
        '
        'lblTen
        '
        Me.lblTen.AccessibleDescription = Nothing
        Me.lblTen.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTen, "lblTen")
        Me.lblTen.Font = Nothing
        Me.lblTen.Name = "lblTen"
        '
        'txtTen
        '
        Me.txtTen.AccessibleDescription = Nothing
        Me.txtTen.AccessibleName = Nothing
        resources.ApplyResources(Me.txtTen, "txtTen")
        Me.txtTen.BackgroundImage = Nothing
        Me.txtTen.Font = Nothing
        Me.txtTen.Name = "txtTen"
        '
        'lblTenNN
        '
        Me.lblTenNN.AccessibleDescription = Nothing
        Me.lblTenNN.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTenNN, "lblTenNN")
        Me.lblTenNN.Font = Nothing
        Me.lblTenNN.Name = "lblTenNN"
        '
        'txtTenNN
        '
        Me.txtTenNN.AccessibleDescription = Nothing
        Me.txtTenNN.AccessibleName = Nothing
        resources.ApplyResources(Me.txtTenNN, "txtTenNN")
        Me.txtTenNN.BackgroundImage = Nothing
        Me.txtTenNN.Font = Nothing
        Me.txtTenNN.Name = "txtTenNN"
        '
        'lblLaundryVND
        '
        Me.lblLaundryVND.AccessibleDescription = Nothing
        Me.lblLaundryVND.AccessibleName = Nothing
        resources.ApplyResources(Me.lblLaundryVND, "lblLaundryVND")
        Me.lblLaundryVND.Font = Nothing
        Me.lblLaundryVND.Name = "lblLaundryVND"
        '
        'txtLaundryVND
        '
        Me.txtLaundryVND.AccessibleDescription = Nothing
        Me.txtLaundryVND.AccessibleName = Nothing
        resources.ApplyResources(Me.txtLaundryVND, "txtLaundryVND")
        Me.txtLaundryVND.BackgroundImage = Nothing
        Me.txtLaundryVND.Font = Nothing
        Me.txtLaundryVND.Name = "txtLaundryVND"
        '
        'lblLaundryUSD
        '
        Me.lblLaundryUSD.AccessibleDescription = Nothing
        Me.lblLaundryUSD.AccessibleName = Nothing
        resources.ApplyResources(Me.lblLaundryUSD, "lblLaundryUSD")
        Me.lblLaundryUSD.Font = Nothing
        Me.lblLaundryUSD.Name = "lblLaundryUSD"
        '
        'txtLaundryUSD
        '
        Me.txtLaundryUSD.AccessibleDescription = Nothing
        Me.txtLaundryUSD.AccessibleName = Nothing
        resources.ApplyResources(Me.txtLaundryUSD, "txtLaundryUSD")
        Me.txtLaundryUSD.BackgroundImage = Nothing
        Me.txtLaundryUSD.Font = Nothing
        Me.txtLaundryUSD.Name = "txtLaundryUSD"
        '
        'txtDryCleaningVND
        '
        Me.txtDryCleaningVND.AccessibleDescription = Nothing
        Me.txtDryCleaningVND.AccessibleName = Nothing
        resources.ApplyResources(Me.txtDryCleaningVND, "txtDryCleaningVND")
        Me.txtDryCleaningVND.BackgroundImage = Nothing
        Me.txtDryCleaningVND.Font = Nothing
        Me.txtDryCleaningVND.Name = "txtDryCleaningVND"
        '
        'txtDryCleaningUSD
        '
        Me.txtDryCleaningUSD.AccessibleDescription = Nothing
        Me.txtDryCleaningUSD.AccessibleName = Nothing
        resources.ApplyResources(Me.txtDryCleaningUSD, "txtDryCleaningUSD")
        Me.txtDryCleaningUSD.BackgroundImage = Nothing
        Me.txtDryCleaningUSD.Font = Nothing
        Me.txtDryCleaningUSD.Name = "txtDryCleaningUSD"
        '
        'txtPressingOnlyVND
        '
        Me.txtPressingOnlyVND.AccessibleDescription = Nothing
        Me.txtPressingOnlyVND.AccessibleName = Nothing
        resources.ApplyResources(Me.txtPressingOnlyVND, "txtPressingOnlyVND")
        Me.txtPressingOnlyVND.BackgroundImage = Nothing
        Me.txtPressingOnlyVND.Font = Nothing
        Me.txtPressingOnlyVND.Name = "txtPressingOnlyVND"
        '
        'txtPressingOnlyUSD
        '
        Me.txtPressingOnlyUSD.AccessibleDescription = Nothing
        Me.txtPressingOnlyUSD.AccessibleName = Nothing
        resources.ApplyResources(Me.txtPressingOnlyUSD, "txtPressingOnlyUSD")
        Me.txtPressingOnlyUSD.BackgroundImage = Nothing
        Me.txtPressingOnlyUSD.Font = Nothing
        Me.txtPressingOnlyUSD.Name = "txtPressingOnlyUSD"
        '
        'lblGhiChu
        '
        Me.lblGhiChu.AccessibleDescription = Nothing
        Me.lblGhiChu.AccessibleName = Nothing
        resources.ApplyResources(Me.lblGhiChu, "lblGhiChu")
        Me.lblGhiChu.Font = Nothing
        Me.lblGhiChu.Name = "lblGhiChu"
        '
        'txtGhiChu
        '
        Me.txtGhiChu.AccessibleDescription = Nothing
        Me.txtGhiChu.AccessibleName = Nothing
        resources.ApplyResources(Me.txtGhiChu, "txtGhiChu")
        Me.txtGhiChu.BackgroundImage = Nothing
        Me.txtGhiChu.Font = Nothing
        Me.txtGhiChu.Name = "txtGhiChu"
        '
        'lblFlagType
        '
        Me.lblFlagType.AccessibleDescription = Nothing
        Me.lblFlagType.AccessibleName = Nothing
        resources.ApplyResources(Me.lblFlagType, "lblFlagType")
        Me.lblFlagType.Font = Nothing
        Me.lblFlagType.Name = "lblFlagType"
        '
        'txtFlagType
        '
        Me.txtFlagType.AccessibleDescription = Nothing
        Me.txtFlagType.AccessibleName = Nothing
        resources.ApplyResources(Me.txtFlagType, "txtFlagType")
        Me.txtFlagType.BackgroundImage = Nothing
        Me.txtFlagType.Font = Nothing
        Me.txtFlagType.Name = "txtFlagType"
        '
        'lblStatus
        '
        Me.lblStatus.AccessibleDescription = Nothing
        Me.lblStatus.AccessibleName = Nothing
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.Font = Nothing
        Me.lblStatus.Name = "lblStatus"
        '
        'txtStatus
        '
        Me.txtStatus.AccessibleDescription = Nothing
        Me.txtStatus.AccessibleName = Nothing
        resources.ApplyResources(Me.txtStatus, "txtStatus")
        Me.txtStatus.BackgroundImage = Nothing
        Me.txtStatus.Font = Nothing
        Me.txtStatus.Name = "txtStatus"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = Nothing
        Me.Label4.AccessibleName = Nothing
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Font = Nothing
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        Me.Label5.AccessibleDescription = Nothing
        Me.Label5.AccessibleName = Nothing
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Font = Nothing
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        Me.Label6.AccessibleDescription = Nothing
        Me.Label6.AccessibleName = Nothing
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Font = Nothing
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        Me.Label7.AccessibleDescription = Nothing
        Me.Label7.AccessibleName = Nothing
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Font = Nothing
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        Me.Label8.AccessibleDescription = Nothing
        Me.Label8.AccessibleName = Nothing
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Font = Nothing
        Me.Label8.Name = "Label8"
        '
        'frmDMUC_HSKPQuanAoGiatLa
        '
        Me.AcceptButton = Me.cmdOk
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtMa)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtTen)
        Me.Controls.Add(Me.lblTen)
        Me.Controls.Add(Me.txtTenNN)
        Me.Controls.Add(Me.lblTenNN)
        Me.Controls.Add(Me.txtLaundryVND)
        Me.Controls.Add(Me.lblLaundryVND)
        Me.Controls.Add(Me.txtLaundryUSD)
        Me.Controls.Add(Me.lblLaundryUSD)
        Me.Controls.Add(Me.txtDryCleaningVND)
        Me.Controls.Add(Me.txtDryCleaningUSD)
        Me.Controls.Add(Me.txtPressingOnlyVND)
        Me.Controls.Add(Me.txtPressingOnlyUSD)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtFlagType)
        Me.Controls.Add(Me.lblFlagType)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDMUC_HSKPQuanAoGiatLa"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
