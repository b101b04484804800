<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVatTu1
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVatTu1))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdNone = New System.Windows.Forms.Button()
        Me.lblNhom = New System.Windows.Forms.Label()
        Me.txtNhomHang = New System.Windows.Forms.TextBox()
        Me.lblMa = New System.Windows.Forms.Label()
        Me.txtMa = New System.Windows.Forms.TextBox()
        Me.lblTen = New System.Windows.Forms.Label()
        Me.txtTen = New System.Windows.Forms.TextBox()
        Me.lblTenNN = New System.Windows.Forms.Label()
        Me.txtTenNN = New System.Windows.Forms.TextBox()
        Me.lblQuyCach = New System.Windows.Forms.Label()
        Me.txtQuyCach = New System.Windows.Forms.TextBox()
        Me.lblQuyCachNN = New System.Windows.Forms.Label()
        Me.txtQuyCachNN = New System.Windows.Forms.TextBox()
        Me.lblDonViTinh = New System.Windows.Forms.Label()
        Me.txtDonViTinh = New System.Windows.Forms.TextBox()
        Me.lblDonViTinh2 = New System.Windows.Forms.Label()
        Me.txtDonViTinh2 = New System.Windows.Forms.TextBox()
        Me.lblGhiChu1 = New System.Windows.Forms.Label()
        Me.txtGhiChu1 = New System.Windows.Forms.TextBox()
        Me.lblGhiChu2 = New System.Windows.Forms.Label()
        Me.txtGhiChu2 = New System.Windows.Forms.TextBox()
        Me.tvNhomHang = New System.Windows.Forms.TreeView()
        Me.txtDonGia = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOutlet = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtTenDayDu = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtMaTK = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.pic = New System.Windows.Forms.PictureBox()
        Me.lblID = New System.Windows.Forms.Label()
        Me.lblGUID = New System.Windows.Forms.Label()
        Me.txtID = New System.Windows.Forms.TextBox()
        Me.txtGUID = New System.Windows.Forms.TextBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.pic, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblNhom
        '
        resources.ApplyResources(Me.lblNhom, "lblNhom")
        Me.lblNhom.ForeColor = System.Drawing.Color.Blue
        Me.lblNhom.Name = "lblNhom"
        '
        'txtNhomHang
        '
        Me.txtNhomHang.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtNhomHang, "txtNhomHang")
        Me.txtNhomHang.ForeColor = System.Drawing.Color.Blue
        Me.txtNhomHang.Name = "txtNhomHang"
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
        'lblTenNN
        '
        resources.ApplyResources(Me.lblTenNN, "lblTenNN")
        Me.lblTenNN.Name = "lblTenNN"
        '
        'txtTenNN
        '
        resources.ApplyResources(Me.txtTenNN, "txtTenNN")
        Me.txtTenNN.Name = "txtTenNN"
        '
        'lblQuyCach
        '
        resources.ApplyResources(Me.lblQuyCach, "lblQuyCach")
        Me.lblQuyCach.Name = "lblQuyCach"
        '
        'txtQuyCach
        '
        resources.ApplyResources(Me.txtQuyCach, "txtQuyCach")
        Me.txtQuyCach.Name = "txtQuyCach"
        '
        'lblQuyCachNN
        '
        resources.ApplyResources(Me.lblQuyCachNN, "lblQuyCachNN")
        Me.lblQuyCachNN.Name = "lblQuyCachNN"
        '
        'txtQuyCachNN
        '
        resources.ApplyResources(Me.txtQuyCachNN, "txtQuyCachNN")
        Me.txtQuyCachNN.Name = "txtQuyCachNN"
        '
        'lblDonViTinh
        '
        resources.ApplyResources(Me.lblDonViTinh, "lblDonViTinh")
        Me.lblDonViTinh.Name = "lblDonViTinh"
        '
        'txtDonViTinh
        '
        resources.ApplyResources(Me.txtDonViTinh, "txtDonViTinh")
        Me.txtDonViTinh.Name = "txtDonViTinh"
        '
        'lblDonViTinh2
        '
        resources.ApplyResources(Me.lblDonViTinh2, "lblDonViTinh2")
        Me.lblDonViTinh2.Name = "lblDonViTinh2"
        '
        'txtDonViTinh2
        '
        resources.ApplyResources(Me.txtDonViTinh2, "txtDonViTinh2")
        Me.txtDonViTinh2.Name = "txtDonViTinh2"
        '
        'lblGhiChu1
        '
        resources.ApplyResources(Me.lblGhiChu1, "lblGhiChu1")
        Me.lblGhiChu1.Name = "lblGhiChu1"
        '
        'txtGhiChu1
        '
        resources.ApplyResources(Me.txtGhiChu1, "txtGhiChu1")
        Me.txtGhiChu1.Name = "txtGhiChu1"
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
        'tvNhomHang
        '
        resources.ApplyResources(Me.tvNhomHang, "tvNhomHang")
        Me.tvNhomHang.Name = "tvNhomHang"
        '
        'txtDonGia
        '
        resources.ApplyResources(Me.txtDonGia, "txtDonGia")
        Me.txtDonGia.Name = "txtDonGia"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtOutlet
        '
        resources.ApplyResources(Me.txtOutlet, "txtOutlet")
        Me.txtOutlet.Name = "txtOutlet"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'txtTenDayDu
        '
        resources.ApplyResources(Me.txtTenDayDu, "txtTenDayDu")
        Me.txtTenDayDu.Name = "txtTenDayDu"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'txtMaTK
        '
        resources.ApplyResources(Me.txtMaTK, "txtMaTK")
        Me.txtMaTK.Name = "txtMaTK"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblMa)
        Me.TabPage1.Controls.Add(Me.txtMaTK)
        Me.TabPage1.Controls.Add(Me.lblGhiChu1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.txtGhiChu1)
        Me.TabPage1.Controls.Add(Me.txtTenDayDu)
        Me.TabPage1.Controls.Add(Me.lblDonViTinh2)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.txtDonViTinh2)
        Me.TabPage1.Controls.Add(Me.txtOutlet)
        Me.TabPage1.Controls.Add(Me.lblDonViTinh)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtDonViTinh)
        Me.TabPage1.Controls.Add(Me.txtDonGia)
        Me.TabPage1.Controls.Add(Me.lblQuyCachNN)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.txtQuyCachNN)
        Me.TabPage1.Controls.Add(Me.txtNhomHang)
        Me.TabPage1.Controls.Add(Me.lblQuyCach)
        Me.TabPage1.Controls.Add(Me.lblNhom)
        Me.TabPage1.Controls.Add(Me.txtQuyCach)
        Me.TabPage1.Controls.Add(Me.txtMa)
        Me.TabPage1.Controls.Add(Me.lblTenNN)
        Me.TabPage1.Controls.Add(Me.txtTenNN)
        Me.TabPage1.Controls.Add(Me.txtTen)
        Me.TabPage1.Controls.Add(Me.lblTen)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.txtGUID)
        Me.TabPage2.Controls.Add(Me.txtID)
        Me.TabPage2.Controls.Add(Me.lblGUID)
        Me.TabPage2.Controls.Add(Me.lblID)
        Me.TabPage2.Controls.Add(Me.Button1)
        Me.TabPage2.Controls.Add(Me.pic)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'pic
        '
        resources.ApplyResources(Me.pic, "pic")
        Me.pic.Name = "pic"
        Me.pic.TabStop = False
        '
        'lblID
        '
        resources.ApplyResources(Me.lblID, "lblID")
        Me.lblID.Name = "lblID"
        '
        'lblGUID
        '
        resources.ApplyResources(Me.lblGUID, "lblGUID")
        Me.lblGUID.Name = "lblGUID"
        '
        'txtID
        '
        resources.ApplyResources(Me.txtID, "txtID")
        Me.txtID.Name = "txtID"
        '
        'txtGUID
        '
        resources.ApplyResources(Me.txtGUID, "txtGUID")
        Me.txtGUID.Name = "txtGUID"
        '
        'frmVatTu1
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txtGhiChu2)
        Me.Controls.Add(Me.lblGhiChu2)
        Me.Controls.Add(Me.tvNhomHang)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVatTu1"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.pic, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdNone As System.Windows.Forms.Button
    Friend WithEvents lblMa As System.Windows.Forms.Label
    Public WithEvents txtMa As System.Windows.Forms.TextBox
    Public WithEvents txtTen As System.Windows.Forms.TextBox
    Friend WithEvents lblTenNN As System.Windows.Forms.Label
    Public WithEvents txtTenNN As System.Windows.Forms.TextBox
    Public WithEvents txtQuyCach As System.Windows.Forms.TextBox
    Friend WithEvents lblQuyCachNN As System.Windows.Forms.Label
    Public WithEvents txtQuyCachNN As System.Windows.Forms.TextBox
    Friend WithEvents lblDonViTinh As System.Windows.Forms.Label
    Public WithEvents txtDonViTinh As System.Windows.Forms.TextBox
    Friend WithEvents lblDonViTinh2 As System.Windows.Forms.Label
    Public WithEvents txtDonViTinh2 As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu1 As System.Windows.Forms.Label
    Public WithEvents txtGhiChu1 As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu2 As System.Windows.Forms.Label
    Public WithEvents txtGhiChu2 As System.Windows.Forms.TextBox
    Friend WithEvents tvNhomHang As System.Windows.Forms.TreeView
    Public WithEvents txtNhomHang As System.Windows.Forms.TextBox
    Public WithEvents lblNhom As System.Windows.Forms.Label
    Public WithEvents lblTen As System.Windows.Forms.Label
    Public WithEvents lblQuyCach As System.Windows.Forms.Label
    Public WithEvents txtDonGia As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtOutlet As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents txtTenDayDu As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtMaTK As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents pic As System.Windows.Forms.PictureBox
    Public WithEvents txtGUID As System.Windows.Forms.TextBox
    Public WithEvents txtID As System.Windows.Forms.TextBox
    Friend WithEvents lblGUID As System.Windows.Forms.Label
    Friend WithEvents lblID As System.Windows.Forms.Label
End Class
