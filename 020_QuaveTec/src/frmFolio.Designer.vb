<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolio
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblInHouse As System.Windows.Forms.Label
    Public WithEvents txtInHouse As System.Windows.Forms.TextBox
    Friend WithEvents lblInHouseFrom As System.Windows.Forms.Label
    Public WithEvents txtInHouseFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblParentRoot As System.Windows.Forms.Label
    Public WithEvents txtParentRoot As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagParent As System.Windows.Forms.Label
    Public WithEvents txtFlagParent As System.Windows.Forms.TextBox
    Friend WithEvents lblAudited As System.Windows.Forms.Label
    Public WithEvents txtAudited As System.Windows.Forms.TextBox
    Friend WithEvents lblDateCreate As System.Windows.Forms.Label
    Public WithEvents txtDateCreate As System.Windows.Forms.TextBox
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Friend WithEvents lblDienGiai As System.Windows.Forms.Label
    Public WithEvents txtDienGiai As System.Windows.Forms.TextBox
    Friend WithEvents lblDonVi As System.Windows.Forms.Label
    Public WithEvents txtDonVi As System.Windows.Forms.TextBox
    Friend WithEvents lblDonGia As System.Windows.Forms.Label
    Public WithEvents txtDonGia As System.Windows.Forms.TextBox
    Friend WithEvents lblSoLuong As System.Windows.Forms.Label
    Public WithEvents txtSoLuong As System.Windows.Forms.TextBox
    Friend WithEvents lblThanhTien As System.Windows.Forms.Label
    Public WithEvents txtThanhTien As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents txtNguoiDung As System.Windows.Forms.TextBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
    Public WithEvents chkAudited As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtThanhTien1 As System.Windows.Forms.TextBox
    Public WithEvents txtCode As System.Windows.Forms.TextBox
    Public WithEvents cmdCorrect As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.   
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFolio))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdCorrect = New System.Windows.Forms.Button
        Me.lblNgayThang = New System.Windows.Forms.Label
        Me.txtNgayThang = New System.Windows.Forms.TextBox
        Me.lblInHouse = New System.Windows.Forms.Label
        Me.txtInHouse = New System.Windows.Forms.TextBox
        Me.lblInHouseFrom = New System.Windows.Forms.Label
        Me.txtInHouseFrom = New System.Windows.Forms.TextBox
        Me.lblParentRoot = New System.Windows.Forms.Label
        Me.txtParentRoot = New System.Windows.Forms.TextBox
        Me.lblFlagParent = New System.Windows.Forms.Label
        Me.txtFlagParent = New System.Windows.Forms.TextBox
        Me.lblAudited = New System.Windows.Forms.Label
        Me.txtAudited = New System.Windows.Forms.TextBox
        Me.lblDateCreate = New System.Windows.Forms.Label
        Me.txtDateCreate = New System.Windows.Forms.TextBox
        Me.lblMa = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.lblDienGiai = New System.Windows.Forms.Label
        Me.txtDienGiai = New System.Windows.Forms.TextBox
        Me.lblDonVi = New System.Windows.Forms.Label
        Me.txtDonVi = New System.Windows.Forms.TextBox
        Me.lblDonGia = New System.Windows.Forms.Label
        Me.txtDonGia = New System.Windows.Forms.TextBox
        Me.lblSoLuong = New System.Windows.Forms.Label
        Me.txtSoLuong = New System.Windows.Forms.TextBox
        Me.lblThanhTien = New System.Windows.Forms.Label
        Me.txtThanhTien = New System.Windows.Forms.TextBox
        Me.lblStatus = New System.Windows.Forms.Label
        Me.txtStatus = New System.Windows.Forms.TextBox
        Me.lblNguoiDung = New System.Windows.Forms.Label
        Me.txtNguoiDung = New System.Windows.Forms.TextBox
        Me.lblTGTN = New System.Windows.Forms.Label
        Me.txtTGTN = New System.Windows.Forms.TextBox
        Me.lblCapDo = New System.Windows.Forms.Label
        Me.txtCapDo = New System.Windows.Forms.TextBox
        Me.chkAudited = New System.Windows.Forms.CheckBox
        Me.txtThanhTien1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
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
        'cmdCorrect
        '
        resources.ApplyResources(Me.cmdCorrect, "cmdCorrect")
        Me.cmdCorrect.Name = "cmdCorrect"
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
        'lblInHouse
        '
        resources.ApplyResources(Me.lblInHouse, "lblInHouse")
        Me.lblInHouse.Name = "lblInHouse"
        '
        'txtInHouse
        '
        resources.ApplyResources(Me.txtInHouse, "txtInHouse")
        Me.txtInHouse.Name = "txtInHouse"
        '
        'lblInHouseFrom
        '
        resources.ApplyResources(Me.lblInHouseFrom, "lblInHouseFrom")
        Me.lblInHouseFrom.Name = "lblInHouseFrom"
        '
        'txtInHouseFrom
        '
        resources.ApplyResources(Me.txtInHouseFrom, "txtInHouseFrom")
        Me.txtInHouseFrom.Name = "txtInHouseFrom"
        '
        'lblParentRoot
        '
        resources.ApplyResources(Me.lblParentRoot, "lblParentRoot")
        Me.lblParentRoot.Name = "lblParentRoot"
        '
        'txtParentRoot
        '
        resources.ApplyResources(Me.txtParentRoot, "txtParentRoot")
        Me.txtParentRoot.Name = "txtParentRoot"
        '
        'lblFlagParent
        '
        resources.ApplyResources(Me.lblFlagParent, "lblFlagParent")
        Me.lblFlagParent.Name = "lblFlagParent"
        '
        'txtFlagParent
        '
        resources.ApplyResources(Me.txtFlagParent, "txtFlagParent")
        Me.txtFlagParent.Name = "txtFlagParent"
        '
        'lblAudited
        '
        resources.ApplyResources(Me.lblAudited, "lblAudited")
        Me.lblAudited.Name = "lblAudited"
        '
        'txtAudited
        '
        resources.ApplyResources(Me.txtAudited, "txtAudited")
        Me.txtAudited.Name = "txtAudited"
        '
        'lblDateCreate
        '
        resources.ApplyResources(Me.lblDateCreate, "lblDateCreate")
        Me.lblDateCreate.Name = "lblDateCreate"
        '
        'txtDateCreate
        '
        resources.ApplyResources(Me.txtDateCreate, "txtDateCreate")
        Me.txtDateCreate.Name = "txtDateCreate"
        '
        'lblMa
        '
        resources.ApplyResources(Me.lblMa, "lblMa")
        Me.lblMa.Name = "lblMa"
        '
        'txtCode
        '
        resources.ApplyResources(Me.txtCode, "txtCode")
        Me.txtCode.Name = "txtCode"
        '
        'lblDienGiai
        '
        resources.ApplyResources(Me.lblDienGiai, "lblDienGiai")
        Me.lblDienGiai.Name = "lblDienGiai"
        '
        'txtDienGiai
        '
        resources.ApplyResources(Me.txtDienGiai, "txtDienGiai")
        Me.txtDienGiai.Name = "txtDienGiai"
        '
        'lblDonVi
        '
        resources.ApplyResources(Me.lblDonVi, "lblDonVi")
        Me.lblDonVi.Name = "lblDonVi"
        '
        'txtDonVi
        '
        resources.ApplyResources(Me.txtDonVi, "txtDonVi")
        Me.txtDonVi.Name = "txtDonVi"
        '
        'lblDonGia
        '
        resources.ApplyResources(Me.lblDonGia, "lblDonGia")
        Me.lblDonGia.Name = "lblDonGia"
        '
        'txtDonGia
        '
        resources.ApplyResources(Me.txtDonGia, "txtDonGia")
        Me.txtDonGia.Name = "txtDonGia"
        '
        'lblSoLuong
        '
        resources.ApplyResources(Me.lblSoLuong, "lblSoLuong")
        Me.lblSoLuong.Name = "lblSoLuong"
        '
        'txtSoLuong
        '
        resources.ApplyResources(Me.txtSoLuong, "txtSoLuong")
        Me.txtSoLuong.Name = "txtSoLuong"
        '
        'lblThanhTien
        '
        resources.ApplyResources(Me.lblThanhTien, "lblThanhTien")
        Me.lblThanhTien.Name = "lblThanhTien"
        '
        'txtThanhTien
        '
        resources.ApplyResources(Me.txtThanhTien, "txtThanhTien")
        Me.txtThanhTien.Name = "txtThanhTien"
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
        'txtNguoiDung
        '
        resources.ApplyResources(Me.txtNguoiDung, "txtNguoiDung")
        Me.txtNguoiDung.Name = "txtNguoiDung"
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
        'chkAudited
        '
        resources.ApplyResources(Me.chkAudited, "chkAudited")
        Me.chkAudited.BackColor = System.Drawing.SystemColors.Control
        Me.chkAudited.ForeColor = System.Drawing.Color.Blue
        Me.chkAudited.Name = "chkAudited"
        Me.chkAudited.UseVisualStyleBackColor = False
        '
        'txtThanhTien1
        '
        resources.ApplyResources(Me.txtThanhTien1, "txtThanhTien1")
        Me.txtThanhTien1.Name = "txtThanhTien1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'frmFolio
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.txtThanhTien1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtInHouse)
        Me.Controls.Add(Me.lblInHouse)
        Me.Controls.Add(Me.txtInHouseFrom)
        Me.Controls.Add(Me.lblInHouseFrom)
        Me.Controls.Add(Me.txtParentRoot)
        Me.Controls.Add(Me.lblParentRoot)
        Me.Controls.Add(Me.txtFlagParent)
        Me.Controls.Add(Me.lblFlagParent)
        Me.Controls.Add(Me.txtAudited)
        Me.Controls.Add(Me.lblAudited)
        Me.Controls.Add(Me.txtDateCreate)
        Me.Controls.Add(Me.lblDateCreate)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.lblMa)
        Me.Controls.Add(Me.txtDienGiai)
        Me.Controls.Add(Me.lblDienGiai)
        Me.Controls.Add(Me.txtDonVi)
        Me.Controls.Add(Me.lblDonVi)
        Me.Controls.Add(Me.txtDonGia)
        Me.Controls.Add(Me.lblDonGia)
        Me.Controls.Add(Me.txtSoLuong)
        Me.Controls.Add(Me.lblSoLuong)
        Me.Controls.Add(Me.txtThanhTien)
        Me.Controls.Add(Me.lblThanhTien)
        Me.Controls.Add(Me.txtStatus)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.txtNguoiDung)
        Me.Controls.Add(Me.lblNguoiDung)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.txtCapDo)
        Me.Controls.Add(Me.lblCapDo)
        Me.Controls.Add(Me.chkAudited)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdCorrect)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFolio"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
