<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGiaoDichVatTu1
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGiaoDichVatTu1))
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdNone = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.lblNgayThang = New System.Windows.Forms.Label
        Me.txtNgayThang = New System.Windows.Forms.TextBox
        Me.lblSo = New System.Windows.Forms.Label
        Me.txtSo = New System.Windows.Forms.TextBox
        Me.lblThanhTien = New System.Windows.Forms.Label
        Me.txtThanhTien = New System.Windows.Forms.TextBox
        Me.lblTyLeGiamTru = New System.Windows.Forms.Label
        Me.txtTyLeGiamTru = New System.Windows.Forms.TextBox
        Me.txtSoTienGiamTru = New System.Windows.Forms.TextBox
        Me.lblTongSoTien = New System.Windows.Forms.Label
        Me.txtTongSoTien = New System.Windows.Forms.TextBox
        Me.lblGhiChu = New System.Windows.Forms.Label
        Me.txtGhiChu = New System.Windows.Forms.TextBox
        Me.lblNguoiDung = New System.Windows.Forms.Label
        Me.txtNguoiDung = New System.Windows.Forms.TextBox
        Me.lblCapDo = New System.Windows.Forms.Label
        Me.txtCapDo = New System.Windows.Forms.TextBox
        Me.lblTGTN = New System.Windows.Forms.Label
        Me.txtTGTN = New System.Windows.Forms.TextBox
        Me.lblColChiTiet = New System.Windows.Forms.Label
        Me.lvColChiTiet = New System.Windows.Forms.ListView
        Me.txtRoomNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cboGuets = New System.Windows.Forms.ComboBox
        Me.chkFreeCharge = New System.Windows.Forms.CheckBox
        Me.txtVATCharge = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtServicesCharge = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtGuestNote = New System.Windows.Forms.TextBox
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
        'lblNgayThang
        '
        Me.lblNgayThang.AccessibleDescription = Nothing
        Me.lblNgayThang.AccessibleName = Nothing
        resources.ApplyResources(Me.lblNgayThang, "lblNgayThang")
        Me.lblNgayThang.Font = Nothing
        Me.lblNgayThang.Name = "lblNgayThang"
        '
        'txtNgayThang
        '
        Me.txtNgayThang.AccessibleDescription = Nothing
        Me.txtNgayThang.AccessibleName = Nothing
        resources.ApplyResources(Me.txtNgayThang, "txtNgayThang")
        Me.txtNgayThang.BackgroundImage = Nothing
        Me.txtNgayThang.Font = Nothing
        Me.txtNgayThang.Name = "txtNgayThang"
        '
        'lblSo
        '
        Me.lblSo.AccessibleDescription = Nothing
        Me.lblSo.AccessibleName = Nothing
        resources.ApplyResources(Me.lblSo, "lblSo")
        Me.lblSo.Font = Nothing
        Me.lblSo.Name = "lblSo"
        '
        'txtSo
        '
        Me.txtSo.AccessibleDescription = Nothing
        Me.txtSo.AccessibleName = Nothing
        resources.ApplyResources(Me.txtSo, "txtSo")
        Me.txtSo.BackgroundImage = Nothing
        Me.txtSo.Font = Nothing
        Me.txtSo.Name = "txtSo"
        '
        'lblThanhTien
        '
        Me.lblThanhTien.AccessibleDescription = Nothing
        Me.lblThanhTien.AccessibleName = Nothing
        resources.ApplyResources(Me.lblThanhTien, "lblThanhTien")
        Me.lblThanhTien.Font = Nothing
        Me.lblThanhTien.Name = "lblThanhTien"
        '
        'txtThanhTien
        '
        Me.txtThanhTien.AccessibleDescription = Nothing
        Me.txtThanhTien.AccessibleName = Nothing
        resources.ApplyResources(Me.txtThanhTien, "txtThanhTien")
        Me.txtThanhTien.BackgroundImage = Nothing
        Me.txtThanhTien.Font = Nothing
        Me.txtThanhTien.Name = "txtThanhTien"
        '
        'lblTyLeGiamTru
        '
        Me.lblTyLeGiamTru.AccessibleDescription = Nothing
        Me.lblTyLeGiamTru.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTyLeGiamTru, "lblTyLeGiamTru")
        Me.lblTyLeGiamTru.Font = Nothing
        Me.lblTyLeGiamTru.Name = "lblTyLeGiamTru"
        '
        'txtTyLeGiamTru
        '
        Me.txtTyLeGiamTru.AccessibleDescription = Nothing
        Me.txtTyLeGiamTru.AccessibleName = Nothing
        resources.ApplyResources(Me.txtTyLeGiamTru, "txtTyLeGiamTru")
        Me.txtTyLeGiamTru.BackgroundImage = Nothing
        Me.txtTyLeGiamTru.Font = Nothing
        Me.txtTyLeGiamTru.Name = "txtTyLeGiamTru"
        '
        'txtSoTienGiamTru
        '
        Me.txtSoTienGiamTru.AccessibleDescription = Nothing
        Me.txtSoTienGiamTru.AccessibleName = Nothing
        resources.ApplyResources(Me.txtSoTienGiamTru, "txtSoTienGiamTru")
        Me.txtSoTienGiamTru.BackgroundImage = Nothing
        Me.txtSoTienGiamTru.Font = Nothing
        Me.txtSoTienGiamTru.Name = "txtSoTienGiamTru"
        '
        'lblTongSoTien
        '
        Me.lblTongSoTien.AccessibleDescription = Nothing
        Me.lblTongSoTien.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTongSoTien, "lblTongSoTien")
        Me.lblTongSoTien.Font = Nothing
        Me.lblTongSoTien.Name = "lblTongSoTien"
        '
        'txtTongSoTien
        '
        Me.txtTongSoTien.AccessibleDescription = Nothing
        Me.txtTongSoTien.AccessibleName = Nothing
        resources.ApplyResources(Me.txtTongSoTien, "txtTongSoTien")
        Me.txtTongSoTien.BackgroundImage = Nothing
        Me.txtTongSoTien.Font = Nothing
        Me.txtTongSoTien.Name = "txtTongSoTien"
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
        'lblNguoiDung
        '
        Me.lblNguoiDung.AccessibleDescription = Nothing
        Me.lblNguoiDung.AccessibleName = Nothing
        resources.ApplyResources(Me.lblNguoiDung, "lblNguoiDung")
        Me.lblNguoiDung.Font = Nothing
        Me.lblNguoiDung.Name = "lblNguoiDung"
        '
        'txtNguoiDung
        '
        Me.txtNguoiDung.AccessibleDescription = Nothing
        Me.txtNguoiDung.AccessibleName = Nothing
        resources.ApplyResources(Me.txtNguoiDung, "txtNguoiDung")
        Me.txtNguoiDung.BackgroundImage = Nothing
        Me.txtNguoiDung.Font = Nothing
        Me.txtNguoiDung.Name = "txtNguoiDung"
        '
        'lblCapDo
        '
        Me.lblCapDo.AccessibleDescription = Nothing
        Me.lblCapDo.AccessibleName = Nothing
        resources.ApplyResources(Me.lblCapDo, "lblCapDo")
        Me.lblCapDo.Font = Nothing
        Me.lblCapDo.Name = "lblCapDo"
        '
        'txtCapDo
        '
        Me.txtCapDo.AccessibleDescription = Nothing
        Me.txtCapDo.AccessibleName = Nothing
        resources.ApplyResources(Me.txtCapDo, "txtCapDo")
        Me.txtCapDo.BackgroundImage = Nothing
        Me.txtCapDo.Font = Nothing
        Me.txtCapDo.Name = "txtCapDo"
        '
        'lblTGTN
        '
        Me.lblTGTN.AccessibleDescription = Nothing
        Me.lblTGTN.AccessibleName = Nothing
        resources.ApplyResources(Me.lblTGTN, "lblTGTN")
        Me.lblTGTN.Font = Nothing
        Me.lblTGTN.Name = "lblTGTN"
        '
        'txtTGTN
        '
        Me.txtTGTN.AccessibleDescription = Nothing
        Me.txtTGTN.AccessibleName = Nothing
        resources.ApplyResources(Me.txtTGTN, "txtTGTN")
        Me.txtTGTN.BackgroundImage = Nothing
        Me.txtTGTN.Font = Nothing
        Me.txtTGTN.Name = "txtTGTN"
        '
        'lblColChiTiet
        '
        Me.lblColChiTiet.AccessibleDescription = Nothing
        Me.lblColChiTiet.AccessibleName = Nothing
        resources.ApplyResources(Me.lblColChiTiet, "lblColChiTiet")
        Me.lblColChiTiet.Font = Nothing
        Me.lblColChiTiet.Name = "lblColChiTiet"
        '
        'lvColChiTiet
        '
        Me.lvColChiTiet.AccessibleDescription = Nothing
        Me.lvColChiTiet.AccessibleName = Nothing
        resources.ApplyResources(Me.lvColChiTiet, "lvColChiTiet")
        Me.lvColChiTiet.BackgroundImage = Nothing
        Me.lvColChiTiet.Font = Nothing
        Me.lvColChiTiet.FullRowSelect = True
        Me.lvColChiTiet.GridLines = True
        Me.lvColChiTiet.Name = "lvColChiTiet"
        Me.lvColChiTiet.UseCompatibleStateImageBehavior = False
        Me.lvColChiTiet.View = System.Windows.Forms.View.Details
        '
        'txtRoomNo
        '
        Me.txtRoomNo.AccessibleDescription = Nothing
        Me.txtRoomNo.AccessibleName = Nothing
        resources.ApplyResources(Me.txtRoomNo, "txtRoomNo")
        Me.txtRoomNo.BackgroundImage = Nothing
        Me.txtRoomNo.Font = Nothing
        Me.txtRoomNo.Name = "txtRoomNo"
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.Name = "Label2"
        '
        'cboGuets
        '
        Me.cboGuets.AccessibleDescription = Nothing
        Me.cboGuets.AccessibleName = Nothing
        resources.ApplyResources(Me.cboGuets, "cboGuets")
        Me.cboGuets.BackgroundImage = Nothing
        Me.cboGuets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGuets.Font = Nothing
        Me.cboGuets.Name = "cboGuets"
        '
        'chkFreeCharge
        '
        Me.chkFreeCharge.AccessibleDescription = Nothing
        Me.chkFreeCharge.AccessibleName = Nothing
        resources.ApplyResources(Me.chkFreeCharge, "chkFreeCharge")
        Me.chkFreeCharge.BackgroundImage = Nothing
        Me.chkFreeCharge.Font = Nothing
        Me.chkFreeCharge.ForeColor = System.Drawing.Color.Blue
        Me.chkFreeCharge.Name = "chkFreeCharge"
        '
        'txtVATCharge
        '
        Me.txtVATCharge.AccessibleDescription = Nothing
        Me.txtVATCharge.AccessibleName = Nothing
        resources.ApplyResources(Me.txtVATCharge, "txtVATCharge")
        Me.txtVATCharge.BackgroundImage = Nothing
        Me.txtVATCharge.Font = Nothing
        Me.txtVATCharge.Name = "txtVATCharge"
        '
        'Label6
        '
        Me.Label6.AccessibleDescription = Nothing
        Me.Label6.AccessibleName = Nothing
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Font = Nothing
        Me.Label6.Name = "Label6"
        '
        'txtServicesCharge
        '
        Me.txtServicesCharge.AccessibleDescription = Nothing
        Me.txtServicesCharge.AccessibleName = Nothing
        resources.ApplyResources(Me.txtServicesCharge, "txtServicesCharge")
        Me.txtServicesCharge.BackgroundImage = Nothing
        Me.txtServicesCharge.Font = Nothing
        Me.txtServicesCharge.Name = "txtServicesCharge"
        '
        'Label5
        '
        Me.Label5.AccessibleDescription = Nothing
        Me.Label5.AccessibleName = Nothing
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Font = Nothing
        Me.Label5.Name = "Label5"
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.Name = "Label3"
        '
        'txtGuestNote
        '
        Me.txtGuestNote.AccessibleDescription = Nothing
        Me.txtGuestNote.AccessibleName = Nothing
        resources.ApplyResources(Me.txtGuestNote, "txtGuestNote")
        Me.txtGuestNote.BackgroundImage = Nothing
        Me.txtGuestNote.Font = Nothing
        Me.txtGuestNote.Name = "txtGuestNote"
        '
        'frmGiaoDichVatTu1
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.CancelButton = Me.cmdCancel
        Me.Controls.Add(Me.txtGuestNote)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtVATCharge)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtServicesCharge)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtRoomNo)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtNgayThang)
        Me.Controls.Add(Me.lblNgayThang)
        Me.Controls.Add(Me.txtSo)
        Me.Controls.Add(Me.lblSo)
        Me.Controls.Add(Me.txtThanhTien)
        Me.Controls.Add(Me.lblThanhTien)
        Me.Controls.Add(Me.txtTyLeGiamTru)
        Me.Controls.Add(Me.lblTyLeGiamTru)
        Me.Controls.Add(Me.txtSoTienGiamTru)
        Me.Controls.Add(Me.txtTongSoTien)
        Me.Controls.Add(Me.lblTongSoTien)
        Me.Controls.Add(Me.txtGhiChu)
        Me.Controls.Add(Me.lblGhiChu)
        Me.Controls.Add(Me.txtNguoiDung)
        Me.Controls.Add(Me.lblNguoiDung)
        Me.Controls.Add(Me.txtCapDo)
        Me.Controls.Add(Me.lblCapDo)
        Me.Controls.Add(Me.txtTGTN)
        Me.Controls.Add(Me.lblTGTN)
        Me.Controls.Add(Me.lblColChiTiet)
        Me.Controls.Add(Me.chkFreeCharge)
        Me.Controls.Add(Me.cboGuets)
        Me.Controls.Add(Me.lvColChiTiet)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdNone)
        Me.Controls.Add(Me.cmdPrint)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = Nothing
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGiaoDichVatTu1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOk As System.Windows.Forms.Button
    Public WithEvents cmdNone As System.Windows.Forms.Button
    Public WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Public WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblSo As System.Windows.Forms.Label
    Public WithEvents txtSo As System.Windows.Forms.TextBox
    Friend WithEvents lblThanhTien As System.Windows.Forms.Label
    Public WithEvents txtThanhTien As System.Windows.Forms.TextBox
    Friend WithEvents lblTyLeGiamTru As System.Windows.Forms.Label
    Public WithEvents txtTyLeGiamTru As System.Windows.Forms.TextBox
    Public WithEvents txtSoTienGiamTru As System.Windows.Forms.TextBox
    Friend WithEvents lblTongSoTien As System.Windows.Forms.Label
    Public WithEvents txtTongSoTien As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Public WithEvents txtNguoiDung As System.Windows.Forms.TextBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Public WithEvents txtCapDo As System.Windows.Forms.TextBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Public WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents lblColChiTiet As System.Windows.Forms.Label
    Public WithEvents lvColChiTiet As System.Windows.Forms.ListView
    Public WithEvents txtRoomNo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents cboGuets As System.Windows.Forms.ComboBox
    Public WithEvents chkFreeCharge As System.Windows.Forms.CheckBox
    Public WithEvents txtVATCharge As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents txtServicesCharge As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtGuestNote As System.Windows.Forms.TextBox
End Class
