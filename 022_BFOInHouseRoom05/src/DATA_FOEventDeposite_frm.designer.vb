Partial Class DATA_FOEventDeposite_frm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DATA_FOEventDeposite_frm))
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
        Me.lblNguoiDat = New System.Windows.Forms.Label()
        Me.txtNguoiDat = New System.Windows.Forms.TextBox()
        Me.lblCMT = New System.Windows.Forms.Label()
        Me.txtCMT = New System.Windows.Forms.TextBox()
        Me.lblSoTien = New System.Windows.Forms.Label()
        Me.txtSoTien = New System.Windows.Forms.TextBox()
        Me.lblPaymentBy = New System.Windows.Forms.Label()
        Me.txtPaymentBy = New System.Windows.Forms.TextBox()
        Me.lblGhiChu = New System.Windows.Forms.Label()
        Me.txtGhiChu = New System.Windows.Forms.TextBox()
        Me.lblGhiChu2 = New System.Windows.Forms.Label()
        Me.txtGhiChu2 = New System.Windows.Forms.TextBox()
        Me.lblFlagType = New System.Windows.Forms.Label()
        Me.txtFlagType = New System.Windows.Forms.TextBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.lblStore1 = New System.Windows.Forms.Label()
        Me.txtStore1 = New System.Windows.Forms.TextBox()
        Me.lblStore2 = New System.Windows.Forms.Label()
        Me.txtStore2 = New System.Windows.Forms.TextBox()
        Me.lblNguoiDung = New System.Windows.Forms.Label()
        Me.cboNguoiDung = New System.Windows.Forms.ComboBox()
        Me.lblTGTN = New System.Windows.Forms.Label()
        Me.txtTGTN = New System.Windows.Forms.TextBox()
        Me.lblCapDo = New System.Windows.Forms.Label()
        Me.txtCapDo = New System.Windows.Forms.TextBox()
        Me.lblNguoiDung2 = New System.Windows.Forms.Label()
        Me.cboNguoiDung2 = New System.Windows.Forms.ComboBox()
        Me.lblTGTN2 = New System.Windows.Forms.Label()
        Me.txtTGTN2 = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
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
        'cmdPrint
        '
        resources.ApplyResources(Me.cmdPrint, "cmdPrint")
        Me.cmdPrint.Name = "cmdPrint"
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
        'lblParent
        '
        resources.ApplyResources(Me.lblParent, "lblParent")
        Me.lblParent.Name = "lblParent"
        '
        'txtParent
        '
        resources.ApplyResources(Me.txtParent, "txtParent")
        Me.txtParent.Name = "txtParent"
        '
        'lblGUID
        '
        resources.ApplyResources(Me.lblGUID, "lblGUID")
        Me.lblGUID.Name = "lblGUID"
        '
        'txtGUID
        '
        resources.ApplyResources(Me.txtGUID, "txtGUID")
        Me.txtGUID.Name = "txtGUID"
        '
        'lblParentGUID
        '
        resources.ApplyResources(Me.lblParentGUID, "lblParentGUID")
        Me.lblParentGUID.Name = "lblParentGUID"
        '
        'txtParentGUID
        '
        resources.ApplyResources(Me.txtParentGUID, "txtParentGUID")
        Me.txtParentGUID.Name = "txtParentGUID"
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
        'lblNguoiDat
        '
        resources.ApplyResources(Me.lblNguoiDat, "lblNguoiDat")
        Me.lblNguoiDat.Name = "lblNguoiDat"
        '
        'txtNguoiDat
        '
        resources.ApplyResources(Me.txtNguoiDat, "txtNguoiDat")
        Me.txtNguoiDat.Name = "txtNguoiDat"
        '
        'lblCMT
        '
        resources.ApplyResources(Me.lblCMT, "lblCMT")
        Me.lblCMT.Name = "lblCMT"
        '
        'txtCMT
        '
        resources.ApplyResources(Me.txtCMT, "txtCMT")
        Me.txtCMT.Name = "txtCMT"
        '
        'lblSoTien
        '
        resources.ApplyResources(Me.lblSoTien, "lblSoTien")
        Me.lblSoTien.Name = "lblSoTien"
        '
        'txtSoTien
        '
        resources.ApplyResources(Me.txtSoTien, "txtSoTien")
        Me.txtSoTien.Name = "txtSoTien"
        '
        'lblPaymentBy
        '
        resources.ApplyResources(Me.lblPaymentBy, "lblPaymentBy")
        Me.lblPaymentBy.Name = "lblPaymentBy"
        '
        'txtPaymentBy
        '
        resources.ApplyResources(Me.txtPaymentBy, "txtPaymentBy")
        Me.txtPaymentBy.Name = "txtPaymentBy"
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
        'lblGhiChu2
        '
        resources.ApplyResources(Me.lblGhiChu2, "lblGhiChu2")
        Me.lblGhiChu2.Name = "lblGhiChu2"
        '
        'txtGhiChu2
        '
        resources.ApplyResources(Me.txtGhiChu2, "txtGhiChu2")
        Me.txtGhiChu2.Name = "txtGhiChu2"
        '
        'lblFlagType
        '
        resources.ApplyResources(Me.lblFlagType, "lblFlagType")
        Me.lblFlagType.Name = "lblFlagType"
        '
        'txtFlagType
        '
        resources.ApplyResources(Me.txtFlagType, "txtFlagType")
        Me.txtFlagType.Name = "txtFlagType"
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
        'lblStore1
        '
        resources.ApplyResources(Me.lblStore1, "lblStore1")
        Me.lblStore1.Name = "lblStore1"
        '
        'txtStore1
        '
        resources.ApplyResources(Me.txtStore1, "txtStore1")
        Me.txtStore1.Name = "txtStore1"
        '
        'lblStore2
        '
        resources.ApplyResources(Me.lblStore2, "lblStore2")
        Me.lblStore2.Name = "lblStore2"
        '
        'txtStore2
        '
        resources.ApplyResources(Me.txtStore2, "txtStore2")
        Me.txtStore2.Name = "txtStore2"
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
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.lblID)
        Me.GroupBox1.Controls.Add(Me.txtParentGUID)
        Me.GroupBox1.Controls.Add(Me.txtGUID)
        Me.GroupBox1.Controls.Add(Me.txtParent)
        Me.GroupBox1.Controls.Add(Me.txtID)
        Me.GroupBox1.Controls.Add(Me.lblParent)
        Me.GroupBox1.Controls.Add(Me.lblGUID)
        Me.GroupBox1.Controls.Add(Me.lblParentGUID)
        Me.GroupBox1.Controls.Add(Me.txtGhiChu2)
        Me.GroupBox1.Controls.Add(Me.lblTGTN2)
        Me.GroupBox1.Controls.Add(Me.txtTGTN2)
        Me.GroupBox1.Controls.Add(Me.lblNguoiDung2)
        Me.GroupBox1.Controls.Add(Me.cboNguoiDung2)
        Me.GroupBox1.Controls.Add(Me.lblCapDo)
        Me.GroupBox1.Controls.Add(Me.lblGhiChu2)
        Me.GroupBox1.Controls.Add(Me.txtCapDo)
        Me.GroupBox1.Controls.Add(Me.txtFlagType)
        Me.GroupBox1.Controls.Add(Me.lblTGTN)
        Me.GroupBox1.Controls.Add(Me.lblFlagType)
        Me.GroupBox1.Controls.Add(Me.txtTGTN)
        Me.GroupBox1.Controls.Add(Me.txtStatus)
        Me.GroupBox1.Controls.Add(Me.lblNguoiDung)
        Me.GroupBox1.Controls.Add(Me.lblStatus)
        Me.GroupBox1.Controls.Add(Me.cboNguoiDung)
        Me.GroupBox1.Controls.Add(Me.txtStore1)
        Me.GroupBox1.Controls.Add(Me.lblStore2)
        Me.GroupBox1.Controls.Add(Me.lblStore1)
        Me.GroupBox1.Controls.Add(Me.txtStore2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        '
        'DATA_FOEventDeposite_frm
        '
        Me.AcceptButton = Me.cmdOk
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtNguoiDat)
        Me.Controls.Add(Me.lblNguoiDat)
        Me.Controls.Add(Me.txtCMT)
        Me.Controls.Add(Me.lblCMT)
        Me.Controls.Add(Me.txtSoTien)
        Me.Controls.Add(Me.lblSoTien)
        Me.Controls.Add(Me.txtPaymentBy)
        Me.Controls.Add(Me.lblPaymentBy)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DATA_FOEventDeposite_frm"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Button1 As System.Windows.Forms.Button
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
    Friend WithEvents lblNguoiDat As System.Windows.Forms.Label
    Public WithEvents txtNguoiDat As System.Windows.Forms.TextBox
    Friend WithEvents lblCMT As System.Windows.Forms.Label
    Public WithEvents txtCMT As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTien As System.Windows.Forms.Label
    Public WithEvents txtSoTien As System.Windows.Forms.TextBox
    Friend WithEvents lblPaymentBy As System.Windows.Forms.Label
    Public WithEvents txtPaymentBy As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu2 As System.Windows.Forms.Label
    Public WithEvents txtGhiChu2 As System.Windows.Forms.TextBox
    Friend WithEvents lblFlagType As System.Windows.Forms.Label
    Public WithEvents txtFlagType As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents lblStore1 As System.Windows.Forms.Label
    Public WithEvents txtStore1 As System.Windows.Forms.TextBox
    Friend WithEvents lblStore2 As System.Windows.Forms.Label
    Public WithEvents txtStore2 As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung2 As System.Windows.Forms.Label
    Public WithEvents cboNguoiDung2 As System.Windows.Forms.ComboBox
    Friend WithEvents lblTGTN2 As System.Windows.Forms.Label
    Public WithEvents txtTGTN2 As System.Windows.Forms.TextBox

End Class
