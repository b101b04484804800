' Keeps one transaction record and moves it between a frmGiaoDichKhach dialog and a SQL Server or
' Access database, using stored procedures whose names start with TableName. The record holds
' header amounts, a BLKhachHang1 object, a BSNguoiDung object and four detail collections:
' ChiTietGiayTo, ChiTietPhong, ChiTietNhaHang and ChiTietGiaoDichKhac. Show and EndSession bind
' the form's controls to WithEvents fields with SetControlToObject, fill them with ShowObject and,
' after OK, copy the text back with TakeObject; saving is left to the caller. The Load and
' LoadByMa overloads read a 17-column row, then load the customer, the user and each detail list
' by the record's ID. Save writes the header, learns the new ID on insert and stamps it as Parent
' on each detail row before saving that row, while Delete calls the detail lists before deleting
' the header.
Option Strict Off
Option Explicit On

Imports BLData60
Imports mLib
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports BLKVatTu60
Imports BNH_SECURYTY05
Imports BL05KhachHang1

Imports BLFOPhong05
Imports ThongTinGiayTo

''' <summary>
''' Load, Save and Delete override the base class members in pairs. The parameterless form works
''' with SQL Server through DBWork, and the form taking IsAccess works with Access through ACCWork.
''' Only which overload is called matters, because no shown code reads the value of IsAccess.
''' TableName is the prefix of every stored procedure name used here, for example TableName &amp;
''' "_Load".
''' </summary>
Public Class BFOGiaoDichKhach
       Inherits BNHBaseDataClass

       '	Load -> ShowObject ==> Add Item -> TakeObject -> Save

#Region "Count Instances"
       ''' <summary>
       ''' Shared by all instances. Each constructor adds one and no shown code lowers it, so it
       ''' counts objects built, including the instance that Copy creates with New before replacing
       ''' it with a clone.
       ''' </summary>
       Private Shared mintCount As Integer

#End Region
       ''' <summary>
       ''' The Load overloads read this from column 13 with CInt, which Option Strict Off lets pass
       ''' into the enum. KetThucGiaoDich is the only shown code that sets DaKetThuc, and Save
       ''' writes the numeric value back.
       ''' </summary>
       Public Enum TypeFlag As Integer
           DangThucHien = 0    ' Trang thai dang thuc hien giao dich
           DaKetThuc = 1       ' Trang thai ket thuc giao dich
       End Enum


       ''' <summary>
       ''' Only Print reads this, passing it on to BFOPrintGiaoDich. It is not part of the stored
       ''' row, so it has to be set on each new or loaded object before printing.
       ''' </summary>
       Private mvarReportFileName As String
       Public Property ReportFileName() As String
           Get
               ReportFileName = mvarReportFileName
           End Get
           Set(ByVal Value As String)
               mvarReportFileName = Value
           End Set
       End Property

#Region "Local variables for property values"
       Private mvarID As Integer                               ' ID
       Private mvarParent As Integer                   ' 0= Root, # = Item Type
       Private mvarMa As String = ""                           ' chua co the la null 
       Private mvarNgayThang As Date
       Private mvarKhachHang As BL05KhachHang1.BLKhachHang1
       ''' <summary>
       ''' TSTienPhong, TSTienNhaHang and TSTienKhac are overwritten from the detail lists whenever
       ''' TongSoTien is read or TinhTongSoTien runs, so values typed into the form last only until
       ''' then. TSTienDienThoai, TyLeGiam and SoTienGiam come only from the form or the database
       ''' and take no part in that sum.
       ''' </summary>
       Private mvarTSTienPhong As Double
       Private mvarTSTienNhaHang As Double
       Private mvarTSTienKhac As Double
       Private mvarTSTienDienThoai As Double
       Private mvarTyLeGiam As Integer
       Private mvarSoTienGiam As Double
       ''' <summary>
       ''' Save writes this field directly rather than through the TongSoTien getter. The stored
       ''' total is therefore whatever TakeObject, a Load overload, a getter read or TinhTongSoTien
       ''' last put here.
       ''' </summary>
       Private mvarTongSoTien As Double
       Private mvarGhiChu As String = ""                       ' chua co the la null 
       Private mvarFlagType As TypeFlag
       ''' <summary>
       ''' Created at declaration and kept across loads. The Load overloads replace only its ID,
       ''' from column 14, and then load it; ShowObject looks up its UserName in cboNguoiDung.
       ''' </summary>
       Private mvarNguoiDung As New BNH_SECURYTY05.BSNguoiDung
       Private mvarCapDo As Integer                             ' chua co the la null
       ''' <summary>
       ''' TakeObject overwrites this with Now on every confirmed edit, whatever txtTGTN holds. A
       ''' null column loads as Date.MinValue.
       ''' </summary>
       Private mvarTGTN As Date
       '=======================================================================
       'Chi tiet giay to
       Private mvarChiTietGiayTo As New BLColThongTinGiayTo
       ''' <summary>
       ''' While this is Nothing, the Load overloads leave the collection's own TableName in place;
       ''' once set, it replaces that name before LoadByParent. The other three TableName fields
       ''' follow the same rule for their lists.
       ''' </summary>
       Private mvarTableNameChiTietGiayTo As String
       '========================================================================
       ' Chi tiet phong
       Private mvarChiTietPhong As New BLFOGiaoDichPhong.BFOColGiaoDichPhong
       Private mvarTableNameChiTietPhong As String
       '========================================================================
       'chi tiet nha hang
       Private mvarChiTietNhaHang As New GiaoDichNhaHang.BFOColGiaoDichNhaHang
       Private mvarTableNameChiTietNhaHang As String
       '=====================================
       'Chi tiet tien khac hang hoa vat tu, phu thu
       Private mvarChiTietGiaoDichKhac As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
       Private mvarTableNameChiTietGiaoDichKhac As String

#End Region

#Region "properties as fields actually"
       ''' <summary>
       ''' These WithEvents fields point at the dialog's own controls once SetControlToObject has
       ''' run, and that assignment is what attaches the Handles handlers further down. Until then
       ''' they are Nothing, so ResetControls, ShowObject and TakeObject would raise an error and
       ''' show their message.
       ''' </summary>
       Private WithEvents cmdOK As Button
       Private WithEvents cmdCancel As Button

       Private WithEvents cmdNone As Button
       Private WithEvents cmdPrint As Button
       Private WithEvents txtMa As TextBox
       Private WithEvents txtNgayThang As TextBox
       Private WithEvents cboKhachHang As ComboBox
       Private WithEvents txtTSTienPhong As TextBox
       Private WithEvents txtTSTienNhaHang As TextBox
       Private WithEvents txtTSTienKhac As TextBox
       Private WithEvents txtTSTienDienThoai As TextBox
       Private WithEvents txtTyLeGiam As TextBox
       Private WithEvents txtSoTienGiam As TextBox
       Private WithEvents txtTongSoTien As TextBox
       Private WithEvents txtGhiChu As TextBox

       ''' <summary>
       ''' ResetControls sets this to "0" and Check_NumberData filters its keys. ShowObject does not
       ''' fill it and TakeObject does not read it, so the dialog never changes FlagType through
       ''' this box.
       ''' </summary>
       Private WithEvents txtFlagType As TextBox
       Private WithEvents cboNguoiDung As ComboBox
       Private WithEvents txtCapDo As TextBox
       Private WithEvents txtTGTN As TextBox

       ''' <summary>
       ''' Each list view shows one detail collection and is filled by that collection's own
       ''' ShowToListView.
       ''' </summary>
       Private WithEvents lvChiTietGiayTo As ListView
       Private WithEvents lvChiTietPhong As ListView
       Private WithEvents lvChiTietNhaHang As ListView
       Private WithEvents lvChiTietGiaoDichKhac As ListView

#Region "Basic attributes"

       ' ID= database's row ID of object
       Public Property ID() As Integer
           Get
               ID = mvarID
           End Get
           Set(ByVal Value As Integer)
               mvarID = Value
           End Set
       End Property

       Public Property Parent() As Integer
           Get
               Parent = mvarParent
           End Get
           Set(ByVal Value As Integer)
               mvarParent = Value
           End Set
       End Property
       'so hieu giao dich
       Public Property Ma() As String
           Get
               Ma = mvarMa
           End Get
           Set(ByVal Value As String)
               mvarMa = Value
           End Set
       End Property
       ' Ngay thang giao dich
       Public Property NgayThang() As Date
           Get
               NgayThang = mvarNgayThang
           End Get
           Set(ByVal Value As Date)
               mvarNgayThang = Value
           End Set
       End Property
       'khach hang
       Public Property KhachHang() As BL05KhachHang1.BLKhachHang1
           Get
               KhachHang = mvarKhachHang
           End Get
           Set(ByVal Value As BL05KhachHang1.BLKhachHang1)
               mvarKhachHang = Value
           End Set
       End Property
       'tong so tien phong
       Public Property TSTienPhong() As Double
           Get
               TSTienPhong = mvarTSTienPhong
           End Get
           Set(ByVal Value As Double)
               mvarTSTienPhong = Value
           End Set
       End Property
       'tong so tien nha hang
       Public Property TSTienNhaHang() As Double
           Get
               TSTienNhaHang = mvarTSTienNhaHang
           End Get
           Set(ByVal Value As Double)
               mvarTSTienNhaHang = Value
           End Set
       End Property
       'Tong so tien dich vu khac
       Public Property TSTienKhac() As Double
           Get
               TSTienKhac = mvarTSTienKhac
           End Get
           Set(ByVal Value As Double)
               mvarTSTienKhac = Value
           End Set
       End Property
       'tong so tien dien thoai
       Public Property TSTienDienThoai() As Double
           Get
               TSTienDienThoai = mvarTSTienDienThoai
           End Get
           Set(ByVal Value As Double)
               mvarTSTienDienThoai = Value
           End Set
       End Property
       'ty le giam
       Public Property TyLeGiam() As Integer
           Get
               TyLeGiam = mvarTyLeGiam
           End Get
           Set(ByVal Value As Integer)
               mvarTyLeGiam = Value
           End Set
       End Property
       Public Property SoTienGiam() As Double
           Get
               SoTienGiam = mvarSoTienGiam
           End Get
           Set(ByVal Value As Double)
               mvarSoTienGiam = Value
           End Set
       End Property
       ''' <summary>
       ''' Reading the total first refreshes three fields from the detail lists and sums only those,
       ''' leaving out TSTienDienThoai and SoTienGiam. For example, ChiTietGiaoDichKhac worth 100,
       ''' ChiTietNhaHang worth 250 and a room charge of 500 give TSTienKhac 100, TSTienNhaHang 250,
       ''' TSTienPhong 500 and a total of 850, all written back to the fields. The setter stores a
       ''' value that the next read replaces.
       ''' </summary>
       Public Property TongSoTien() As Double
           Get
               mvarTSTienKhac = mvarChiTietGiaoDichKhac.TinhTongSoTien
               mvarTSTienNhaHang = mvarChiTietNhaHang.TinhTongSoTien
               mvarTSTienPhong = mvarChiTietPhong.TinhTienPhong
               mvarTongSoTien = mvarTSTienKhac + mvarTSTienNhaHang + mvarTSTienPhong
               TongSoTien = mvarTongSoTien
           End Get
           Set(ByVal Value As Double)
               mvarTongSoTien = Value
           End Set
       End Property
       'ghi chu
       Public Property GhiChu() As String
           Get
               GhiChu = mvarGhiChu
           End Get
           Set(ByVal Value As String)
               mvarGhiChu = Value
           End Set
       End Property
       ' Phuong phuc vu FO
       Public Property FlagType() As TypeFlag
           Get
               'Lay trang thai
               FlagType = mvarFlagType
               ' Each read of FlagType also calls UpdateTrangThaiPhong with DaTra on the room of
               ' every row in ChiTietPhong. The return value is taken from mvarFlagType before the
               ' loop. Save and ShowObject use the field directly, so only code that reads this
               ' property triggers the room updates.
               For Each mPhong As BLFOGiaoDichPhong.BFOGiaoDichPhong In ChiTietPhong
                   mPhong.Phong.UpdateTrangThaiPhong(BFOPhong.TypeTrangThaiPhong.DaTra)
               Next
           End Get
           Set(ByVal Value As TypeFlag)
               mvarFlagType = Value
           End Set
       End Property
       'Nguoi nhan phuong phuc vu va tra tien phong
       Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
           Get
               NguoiDung = mvarNguoiDung
           End Get
           Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
               mvarNguoiDung = Value
           End Set
       End Property
       'Level
       Public Property CapDo() As Integer
           Get
               CapDo = mvarCapDo
           End Get
           Set(ByVal Value As Integer)
               mvarCapDo = Value
           End Set
       End Property
       Public Property TGTN() As Date
           Get
               TGTN = mvarTGTN
           End Get
           Set(ByVal Value As Date)
               mvarTGTN = Value
           End Set
       End Property
       'Chi tiet giay to
       Public Property ChiTietGiayTo() As BLColThongTinGiayTo
           Get
               ChiTietGiayTo = mvarChiTietGiayTo
           End Get
           Set(ByVal Value As BLColThongTinGiayTo)
               mvarChiTietGiayTo = Value
           End Set
       End Property
       Public Property TableNameChiTietGiayTo() As String
           Get
               TableNameChiTietGiayTo = mvarTableNameChiTietGiayTo
           End Get
           Set(ByVal Value As String)
               mvarTableNameChiTietGiayTo = Value
           End Set
       End Property

       'Chi tiet phong s
       Public Property ChiTietPhong() As BLFOGiaoDichPhong.BFOColGiaoDichPhong
           Get
               ChiTietPhong = mvarChiTietPhong
           End Get
           Set(ByVal Value As BLFOGiaoDichPhong.BFOColGiaoDichPhong)
               mvarChiTietPhong = Value
           End Set
       End Property
       Public Property TableNameChiTietPhong() As String
           Get
               TableNameChiTietPhong = mvarTableNameChiTietPhong
           End Get
           Set(ByVal Value As String)
               mvarTableNameChiTietPhong = Value
           End Set
       End Property
       'Chi tiet nha hang
       Public Property ChiTietNhaHang() As GiaoDichNhaHang.BFOColGiaoDichNhaHang
           Get
               ChiTietNhaHang = mvarChiTietNhaHang
           End Get
           Set(ByVal Value As GiaoDichNhaHang.BFOColGiaoDichNhaHang)
               mvarChiTietNhaHang = Value
           End Set
       End Property
       Public Property TableNameChiTietNhaHang() As String
           Get
               TableNameChiTietNhaHang = mvarTableNameChiTietNhaHang
           End Get
           Set(ByVal Value As String)
               mvarTableNameChiTietNhaHang = Value
           End Set
       End Property
       'Chi tiet giao dich vat tu hang hoa dich vu khac
       Public Property ChiTietGiaoDichKhac() As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
           Get
               ChiTietGiaoDichKhac = mvarChiTietGiaoDichKhac
           End Get
           Set(ByVal Value As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1)
               mvarChiTietGiaoDichKhac = Value
           End Set
       End Property
       Public Property TableNameChiTietGiaoDichKhac() As String
           Get
               TableNameChiTietGiaoDichKhac = mvarTableNameChiTietGiaoDichKhac
           End Get
           Set(ByVal Value As String)
               mvarTableNameChiTietGiaoDichKhac = Value
           End Set
       End Property
#End Region

#End Region

       'Cac ham trong giao dien
#Region "Interface methods"

       ' Giao dich phong thue khong qua tong dai
       Public Function Show(ByRef mColNhaHang As GiaoDichNhaHang.BFOColNhaHang, ByRef mColHangHoa As BLKVatTu60.BLColVatTu1, ByRef mColDichVu As BLKVatTu60.BLColVatTu1, ByRef mColPhong As BFOColPhong, ByRef mColPhanLoaiGiayTo As BLColIndex, ByRef mColPhanLoai As BLColIndex, Optional ByRef mPhongNgamDinh As BFOPhong = Nothing, Optional ByRef frmCaption As String = "") As Boolean
           ' Opens the edit dialog for this stay. It returns True only when the user confirms
           ' with OK and the control values have been copied back into this object.
           Dim frm As New frmGiaoDichKhach
           Try
               With frm
                   If Trim(frmCaption) <> "" Then .Text = frmCaption
                   .mObject = Me
                   .ColDichVu = mColDichVu
                   .ColHangHoa = mColHangHoa
                   .ColPhanLoaiKhach = mColPhanLoai
                   .ColPhong = mColPhong
                   .ColPhanLoaiGiayTo = mColPhanLoaiGiayTo
                   .ColNhaHang = mColNhaHang
                   .PhongNgamDinh = mPhongNgamDinh
                   ' SetControlToObject runs first because ShowObject and TakeObject reach the
                   ' form only through the control fields it fills. ShowObject runs after
                   ' PrepareControls, so the record's values are the last ones written before the
                   ' dialog opens.
                   Me.SetControlToObject(frm)
                   .CreateHeaderListview()
                   .PrepareControls()
                   Me.ShowObject()
                   .ShowDialog()
                   If .DialogResult = Windows.Forms.DialogResult.OK Then
                       ' TakeObject only copies control text into fields and nothing reaches the
                       ' database here, so a caller that wants the edit kept must call Save
                       ' afterwards.
                       Show = Me.TakeObject()
                   Else
                       Show = False
                   End If
               End With
               ' The form is disposed on both the normal path and the error path, and any failure
               ' inside the block returns False after showing the message.
               frm.Dispose()
               frm = Nothing
           Catch e As Exception
               If Not frm Is Nothing Then frm.Dispose()
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Show = False
           End Try
       End Function

       ' Ket thuc phong thue khong qua tong dai
       Public Function EndSession(ByRef mColNhaHang As GiaoDichNhaHang.BFOColNhaHang, ByRef mColHangHoa As BLKVatTu60.BLColVatTu1, ByRef mColDichVu As BLKVatTu60.BLColVatTu1, ByRef mColPhong As BLFOPhong05.BFOColPhong, ByRef mColPhanLoaiGiayTo As BLColIndex, ByRef mColPhanLoai As BLColIndex, Optional ByRef mPhongNgamDinh As BFOPhong = Nothing, Optional ByRef frmCaption As String = "") As Boolean
           ' Follows the same steps as Show. The one difference is that bIsEndSession is set on
           ' the form before ShowObject and ShowDialog, so the form already sees it when it opens.
           ' As with Show, nothing is saved here.
           Dim frm As New frmGiaoDichKhach
           Try
               With frm
                   If Trim(frmCaption) <> "" Then .Text = frmCaption
                   .mObject = Me
                   .ColDichVu = mColDichVu
                   .ColHangHoa = mColHangHoa
                   .ColPhanLoaiKhach = mColPhanLoai
                   .ColPhong = mColPhong
                   .ColPhanLoaiGiayTo = mColPhanLoaiGiayTo
                   .ColNhaHang = mColNhaHang
                   .PhongNgamDinh = mPhongNgamDinh
                   Me.SetControlToObject(frm)
                   .CreateHeaderListview()
                   .PrepareControls()
                   .bIsEndSession = True
                   Me.ShowObject()
                   .ShowDialog()
                   If .DialogResult = Windows.Forms.DialogResult.OK Then
                       EndSession = Me.TakeObject()
                   Else
                       EndSession = False
                   End If
               End With
               frm.Dispose()
               frm = Nothing
           Catch e As Exception
               If Not frm Is Nothing Then frm.Dispose()
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               EndSession = False
           End Try
       End Function
#End Region
#Region "Binding method"
       ''' <summary>
       ''' mForm is typed Object, so each member such as mForm.txtMa is found by late binding at run
       ''' time, which Option Strict Off permits. A form missing one of these members raises an
       ''' error that is shown and makes the result False, and fields assigned before it keep their
       ''' new controls. Reassigning a WithEvents field also moves the Handles event wiring from any
       ''' previous control to the new one.
       ''' </summary>
       Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
           Try
               Me.txtMa = mForm.txtMa
               Me.txtNgayThang = mForm.txtNgayThang
               Me.cboKhachHang = mForm.cboKhachHang
               Me.txtTSTienPhong = mForm.txtTSTienPhong
               Me.txtTSTienNhaHang = mForm.txtTSTienNhaHang
               Me.txtTSTienKhac = mForm.txtTSTienKhac
               Me.txtTSTienDienThoai = mForm.txtTSTienDienThoai
               Me.txtTyLeGiam = mForm.txtTyLeGiam
               Me.txtSoTienGiam = mForm.txtSoTienGiam
               Me.txtTongSoTien = mForm.txtTongSoTien
               Me.txtGhiChu = mForm.txtGhiChu
               Me.txtFlagType = mForm.txtFlagType
               Me.cboNguoiDung = mForm.cboNguoiDung
               Me.txtCapDo = mForm.txtCapDo
               Me.txtTGTN = mForm.txtTGTN
               Me.lvChiTietGiayTo = mForm.lvChiTietGiayTo
               Me.lvChiTietPhong = mForm.lvChiTietPhong
               Me.lvChiTietNhaHang = mForm.lvChiTietNhaHang
               Me.lvChiTietGiaoDichKhac = mForm.lvChiTietGiaoDichKhac
               Me.cmdOK = mForm.cmdOK
               Me.cmdCancel = mForm.cmdCancel
               'Print 
               Me.cmdNone = mForm.cmdNone
               Me.cmdPrint = mForm.cmdPrint
               SetControlToObject = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               SetControlToObject = False
           End Try
       End Function
#End Region
#Region "Binding controls"
       'Reset cac control
       Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
           ' Blanks the text fields, puts "0" into the numeric ones and empties all four list
           ' views. cboNguoiDung and txtTGTN keep their contents, and the object's own fields are
           ' not touched; only the controls change.
           Try
               txtMa.Text = ""
               txtNgayThang.Text = ""
               cboKhachHang.Text = ""
               txtTSTienPhong.Text = "0"
               txtTSTienNhaHang.Text = "0"
               txtTSTienKhac.Text = "0"
               txtTSTienDienThoai.Text = "0"
               txtTyLeGiam.Text = "0"
               txtSoTienGiam.Text = "0"
               txtTongSoTien.Text = "0"
               txtGhiChu.Text = ""
               txtFlagType.Text = "0"
               txtCapDo.Text = "0"
               lvChiTietGiaoDichKhac.Items.Clear()
               lvChiTietGiayTo.Items.Clear()
               lvChiTietNhaHang.Items.Clear()
               lvChiTietPhong.Items.Clear()
               ResetControls = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               ResetControls = False
           End Try
       End Function

       ' Show du lieu ra tung loai control 
       Friend Function ShowObject() As Boolean
           Try
               txtMa.Text = mvarMa
               ' A Date field left unset equals Nothing, which for Date is its default, the same
               ' value as Date.MinValue. The Load overloads use that value for a null column, so
               ' both a new record and one with no stored date show today's date here.
               txtNgayThang.Text = CStr(IIf(mvarNgayThang <> Nothing, mvarNgayThang, Date.Today))
               cboKhachHang.Text = mvarKhachHang.Ten
               ' Zero is shown as the plain text "0", and any other amount is formatted with
               ' FORMAT_NUMBER. IIf evaluates both branches before choosing, so ToString runs even
               ' when the amount is 0. TakeObject reads these boxes back with CDbl, so the format
               ' must produce text that CDbl can parse in the current culture.
               txtTSTienPhong.Text = CStr(IIf(mvarTSTienPhong <> 0, mvarTSTienPhong.ToString(FORMAT_NUMBER), 0))
               txtTSTienNhaHang.Text = CStr(IIf(mvarTSTienNhaHang <> 0, mvarTSTienNhaHang.ToString(FORMAT_NUMBER), 0))
               txtTSTienKhac.Text = CStr(IIf(mvarTSTienKhac <> 0, mvarTSTienKhac.ToString(FORMAT_NUMBER), 0))
               txtTSTienDienThoai.Text = CStr(IIf(mvarTSTienDienThoai <> 0, mvarTSTienDienThoai.ToString(FORMAT_NUMBER), 0))
               txtTyLeGiam.Text = CStr(IIf(mvarTyLeGiam <> 0, mvarTyLeGiam.ToString(FORMAT_NUMBER), 0))
               txtSoTienGiam.Text = CStr(IIf(mvarSoTienGiam <> 0, mvarSoTienGiam.ToString(FORMAT_NUMBER), 0))
               txtTongSoTien.Text = CStr(IIf(mvarTongSoTien <> 0, mvarTongSoTien.ToString(FORMAT_NUMBER), 0))
               txtGhiChu.Text = mvarGhiChu
               ' FindStringExact returns -1 when no item matches the user name, and setting
               ' SelectedIndex to -1 clears the selection rather than raising an error.
               cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(mvarNguoiDung.UserName)
               txtCapDo.Text = CStr(IIf(mvarCapDo <> 0, mvarCapDo.ToString(FORMAT_NUMBER), 0))
               txtTGTN.Text = CStr(IIf(mvarTGTN <> Nothing, mvarTGTN, Date.Today))

               '=================
               Call ShowChiTietGiayTo()
               Call ShowChiTietPhong()
               Call ShowChiTietNhaHang()
               Call ShowChiTietGiaoDichKhac()

               ' Tat nut Print di
               If Me.ID = 0 Then
                   ' ID stays 0 until Save inserts the row, so this keeps the Print button off for
                   ' a record that has never been stored.
                   Me.cmdPrint.Enabled = False
               End If


               ShowObject = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               ShowObject = False
           End Try
       End Function

       ''' <summary>
       ''' Each ShowChiTiet helper has two overloads, and both delegate to the collection's
       ''' ShowToListView. The parameterless one targets the list view bound by SetControlToObject
       ''' with AddNew True. The one taking Lv lets a caller draw the same rows into another view
       ''' and choose AddNew.
       ''' </summary>
       Public Function ShowChiTietGiayTo() As Boolean
           Try
               mvarChiTietGiayTo.ShowToListView(lvChiTietGiayTo, True)
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function
       Public Function ShowChiTietGiayTo(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean
           Try
               mvarChiTietGiayTo.ShowToListView(Lv, AddNew)
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function
       Public Function ShowChiTietPhong() As Boolean
           Try
               mvarChiTietPhong.ShowToListView(lvChiTietPhong, True)
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function
       Public Function ShowChiTietPhong(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean
           Try
               mvarChiTietPhong.ShowToListView(Lv, AddNew)
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function
       Public Function ShowChiTietNhaHang() As Boolean
           Try
               mvarChiTietNhaHang.ShowToListView(lvChiTietNhaHang, True)
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function
       Public Function ShowChiTietNhaHang(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean
           Try
               mvarChiTietNhaHang.ShowToListView(Lv, AddNew)
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function
       Public Function ShowChiTietGiaoDichKhac() As Boolean
           Try
               mvarChiTietGiaoDichKhac.ShowToListView(lvChiTietGiaoDichKhac, True)
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function
       Public Function ShowChiTietGiaoDichKhac(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean
           Try
               mvarChiTietGiaoDichKhac.ShowToListView(Lv, AddNew)
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function

       ' Lay du lieu vao co so du lieu 
       Friend Function TakeObject() As Boolean
           Try
               ' Blank numeric boxes become 0; for example, an empty txtSoTienGiam gives
               ' SoTienGiam 0. Text that CDbl or CInt cannot convert raises an error, and an empty
               ' or invalid txtNgayThang makes CDate fail the same way. Either way the message is
               ' shown and the result stays False, with fields before the failing line already
               ' overwritten. cboKhachHang, cboNguoiDung and txtFlagType are not read, so the
               ' customer, user and flag keep their values.
               mvarMa = txtMa.Text.Trim
               mvarNgayThang = CDate(txtNgayThang.Text.Trim)
               mvarTSTienPhong = If(txtTSTienPhong.Text.Trim <> "", CDbl(txtTSTienPhong.Text.Trim), 0)
               mvarTSTienNhaHang = If(txtTSTienNhaHang.Text.Trim <> "", CDbl(txtTSTienNhaHang.Text.Trim), 0)
               mvarTSTienKhac = If(txtTSTienKhac.Text.Trim <> "", CDbl(txtTSTienKhac.Text.Trim), 0)
               mvarTSTienDienThoai = If(txtTSTienDienThoai.Text.Trim <> "", CDbl(txtTSTienDienThoai.Text.Trim), 0)
               ' CInt rounds fractional text to the nearest integer, with halves going to the even
               ' number. With a point as decimal separator, "2.5" gives 2 and "3.5" gives 4.
               mvarTyLeGiam = If(txtTyLeGiam.Text.Trim <> "", CInt(txtTyLeGiam.Text.Trim), 0)
               mvarSoTienGiam = If(txtSoTienGiam.Text.Trim <> "", CDbl(txtSoTienGiam.Text.Trim), 0)
               mvarTongSoTien = If(txtTongSoTien.Text.Trim <> "", CDbl(txtTongSoTien.Text.Trim), 0)
               mvarGhiChu = txtGhiChu.Text.Trim
               mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
               mvarTGTN = Now()
               TakeObject = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function
#End Region

#Region "Database method"
       ' Load data from database
       Public Overloads Overrides Function Load() As Boolean
           ' Runs TableName & "_Load" with the current ID and maps the first 17 columns by
           ' position. The procedure's column order must therefore stay: ID, Parent, Ma,
           ' NgayThang, customer ID, the four subtotals, TyLeGiam, SoTienGiam, TongSoTien, GhiChu,
           ' flag, user ID, CapDo, TGTN. Null columns become 0, an empty string or Date.MinValue.
           ' The customer, the user and the four detail lists are then loaded in turn. An error at
           ' any step closes the reader, shows the message and returns False, and fields read so
           ' far keep their values.
           Dim adoCommand As SqlCommand
           Dim rsData As SqlDataReader = Nothing
           Dim strSQL As String

           adoCommand = New SqlCommand
           Try
               strSQL = TableName & "_Load"

               adoCommand.CommandText = strSQL
               adoCommand.Connection = DBWork

               adoCommand.Parameters.Add("@mvarID", Me.mvarID)
               adoCommand.CommandType = CommandType.StoredProcedure

               rsData = adoCommand.ExecuteReader()
               ' When no row matches, the fields keep their earlier values, and the customer, user
               ' and detail lists are still loaded for the unchanged IDs.
               If (rsData.Read()) Then
                   mvarID = CInt(IIf(rsData.IsDBNull(0), 0, rsData.GetValue(0)))
                   mvarParent = CInt(IIf(rsData.IsDBNull(1), 0, rsData.GetValue(1)))
                   mvarMa = CStr(IIf(rsData.IsDBNull(2), "", rsData.GetValue(2)))
                   mvarNgayThang = CDate(IIf(rsData.IsDBNull(3), Date.MinValue, rsData.GetValue(3)))
                   mvarKhachHang.ID = CInt(IIf(rsData.IsDBNull(4), 0, rsData.GetValue(4)))
                   mvarTSTienPhong = CDbl(IIf(rsData.IsDBNull(5), 0, rsData.GetValue(5)))
                   mvarTSTienNhaHang = CDbl(IIf(rsData.IsDBNull(6), 0, rsData.GetValue(6)))
                   mvarTSTienKhac = CDbl(IIf(rsData.IsDBNull(7), 0, rsData.GetValue(7)))
                   mvarTSTienDienThoai = CDbl(IIf(rsData.IsDBNull(8), 0, rsData.GetValue(8)))
                   mvarTyLeGiam = CInt(IIf(rsData.IsDBNull(9), 0, rsData.GetValue(9)))
                   mvarSoTienGiam = CDbl(IIf(rsData.IsDBNull(10), 0, rsData.GetValue(10)))
                   mvarTongSoTien = CDbl(IIf(rsData.IsDBNull(11), 0, rsData.GetValue(11)))
                   mvarGhiChu = CStr(IIf(rsData.IsDBNull(12), "", rsData.GetValue(12)))
                   mvarFlagType = CInt(IIf(rsData.IsDBNull(13), 0, rsData.GetValue(13)))
                   mvarNguoiDung.ID = CInt(IIf(rsData.IsDBNull(14), 0, rsData.GetValue(14)))
                   mvarCapDo = CInt(IIf(rsData.IsDBNull(15), 0, rsData.GetValue(15)))
                   mvarTGTN = CDate(IIf(rsData.IsDBNull(16), Date.MinValue, rsData.GetValue(16)))
               End If

               rsData.Close()

               ' The customer and user receive this object's connection and IO method before their
               ' Load, so they read through the same connection. They are loaded by the IDs just
               ' read from columns 4 and 14.
               mvarKhachHang.DBWork = Me.DBWork
               mvarKhachHang.DataIOMethod = Me.DataIOMethod
               mvarKhachHang.Load()

               mvarNguoiDung.DBWork = Me.DBWork
               mvarNguoiDung.DataIOMethod = Me.DataIOMethod
               mvarNguoiDung.Load()
               '=================================
               'Load chi tiet giay to
               If Not mvarTableNameChiTietGiayTo Is Nothing Then
                   mvarChiTietGiayTo.TableName = mvarTableNameChiTietGiayTo
               End If
               ' Each detail list gets the connection and is then loaded with
               ' LoadByParent(mvarID), so mvarID must already hold the value read from the row
               ' before these calls.
               mvarChiTietGiayTo.DBWork() = DBWork
               mvarChiTietGiayTo.LoadByParent(mvarID)
               '==================================
               'Load chi tiet phong
               If Not mvarTableNameChiTietPhong Is Nothing Then
                   mvarChiTietPhong.TableName = mvarTableNameChiTietPhong
               End If
               mvarChiTietPhong.DBWork = DBWork
               mvarChiTietPhong.LoadByParent(mvarID)
               '==================================
               'Load chi tiet nha hang
               If Not mvarTableNameChiTietNhaHang Is Nothing Then
                   mvarChiTietNhaHang.TableName = mvarTableNameChiTietNhaHang
               End If
               mvarChiTietNhaHang.DBWork = DBWork
               mvarChiTietNhaHang.LoadByParent(mvarID)
               '==================================
               'Load chi tiet giao dich hang hoa dich vu khac
               If Not mvarTableNameChiTietGiaoDichKhac Is Nothing Then
                   mvarChiTietGiaoDichKhac.TableName = mvarTableNameChiTietGiaoDichKhac
               End If
               mvarChiTietGiaoDichKhac.DBWork = DBWork
               mvarChiTietGiaoDichKhac.LoadByParent(mvarID)
               adoCommand = Nothing
               Load = True
           Catch e As Exception
               If Not rsData Is Nothing AndAlso Not rsData.IsClosed Then rsData.Close()
               Load = False
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function

       ' Load data from a row to object
       Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
           ' Same steps as the SQL Server Load, over the OleDb connection ACCWork. It uses the
           ' same _Load procedure, column order and null defaults, then the IsAccess overloads of
           ' the customer, user and detail loads.
           Dim adoCommand As OleDbCommand
           Dim rsData As OleDbDataReader = Nothing
           Dim strSQL As String

           adoCommand = New OleDbCommand
           Try
               strSQL = TableName & "_Load"

               adoCommand.CommandText = strSQL
               adoCommand.Connection = ACCWork

               adoCommand.Parameters.Add("@mvarID", Me.mvarID)
               adoCommand.CommandType = CommandType.StoredProcedure

               rsData = adoCommand.ExecuteReader()
               If (rsData.Read()) Then
                   mvarID = CInt(IIf(rsData.IsDBNull(0), 0, rsData.GetValue(0)))
                   mvarParent = CInt(IIf(rsData.IsDBNull(1), 0, rsData.GetValue(1)))
                   mvarMa = CStr(IIf(rsData.IsDBNull(2), "", rsData.GetValue(2)))
                   mvarNgayThang = CDate(IIf(rsData.IsDBNull(3), Date.MinValue, rsData.GetValue(3)))
                   mvarKhachHang.ID = CInt(IIf(rsData.IsDBNull(4), 0, rsData.GetValue(4)))
                   mvarTSTienPhong = CDbl(IIf(rsData.IsDBNull(5), 0, rsData.GetValue(5)))
                   mvarTSTienNhaHang = CDbl(IIf(rsData.IsDBNull(6), 0, rsData.GetValue(6)))
                   mvarTSTienKhac = CDbl(IIf(rsData.IsDBNull(7), 0, rsData.GetValue(7)))
                   mvarTSTienDienThoai = CDbl(IIf(rsData.IsDBNull(8), 0, rsData.GetValue(8)))
                   mvarTyLeGiam = CInt(IIf(rsData.IsDBNull(9), 0, rsData.GetValue(9)))
                   mvarSoTienGiam = CDbl(IIf(rsData.IsDBNull(10), 0, rsData.GetValue(10)))
                   mvarTongSoTien = CDbl(IIf(rsData.IsDBNull(11), 0, rsData.GetValue(11)))
                   mvarGhiChu = CStr(IIf(rsData.IsDBNull(12), "", rsData.GetValue(12)))
                   mvarFlagType = CInt(IIf(rsData.IsDBNull(13), 0, rsData.GetValue(13)))
                   mvarNguoiDung.ID = CInt(IIf(rsData.IsDBNull(14), 0, rsData.GetValue(14)))
                   mvarCapDo = CInt(IIf(rsData.IsDBNull(15), 0, rsData.GetValue(15)))
                   mvarTGTN = CDate(IIf(rsData.IsDBNull(16), Date.MinValue, rsData.GetValue(16)))
               End If

               rsData.Close()

               mvarKhachHang.ACCWork = ACCWork
               mvarKhachHang.DataIOMethod = Me.DataIOMethod
               mvarKhachHang.Load(True)

               mvarNguoiDung.ACCWork = ACCWork
               mvarNguoiDung.DataIOMethod = Me.DataIOMethod
               mvarNguoiDung.Load(True)
               '=================================
               'Load chi tiet giay to
               If Not mvarTableNameChiTietGiayTo Is Nothing Then
                   mvarChiTietGiayTo.TableName = mvarTableNameChiTietGiayTo
               End If
               mvarChiTietGiayTo.ACCWork() = ACCWork
               mvarChiTietGiayTo.LoadByParent(mvarID, True)
               '==================================
               'Load chi tiet phong
               If Not mvarTableNameChiTietPhong Is Nothing Then
                   mvarChiTietPhong.TableName = mvarTableNameChiTietPhong
               End If
               mvarChiTietPhong.ACCWork = ACCWork
               mvarChiTietPhong.LoadByParent(mvarID, True)
               '==================================
               'Load chi tiet nha hang
               If Not mvarTableNameChiTietNhaHang Is Nothing Then
                   mvarChiTietNhaHang.TableName = mvarTableNameChiTietNhaHang
               End If
               mvarChiTietNhaHang.ACCWork = ACCWork
               mvarChiTietNhaHang.LoadByParent(mvarID, True)
               '==================================
               'Load chi tiet giao dich hang hoa dich vu khac
               If Not mvarTableNameChiTietGiaoDichKhac Is Nothing Then
                   mvarChiTietGiaoDichKhac.TableName = mvarTableNameChiTietGiaoDichKhac
               End If
               mvarChiTietGiaoDichKhac.ACCWork = ACCWork
               mvarChiTietGiaoDichKhac.LoadByParent(mvarID, True)
               adoCommand = Nothing
               Load = True
           Catch e As Exception
               If Not rsData Is Nothing AndAlso Not rsData.IsClosed Then rsData.Close()
               Load = False
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function

       ' Load data by using mcode's value, instead ID
       Public Overloads Function LoadByMa() As Boolean
           ' Finds the record by Ma through TableName & "_Load_ByMa", so Ma must be set before the
           ' call. The row read replaces ID and every other field, and the detail lists then load
           ' by that ID.
           Dim adoCommand As SqlCommand
           Dim rsData As SqlDataReader = Nothing
           Dim strSQL As String

           adoCommand = New SqlCommand
           Try
               strSQL = TableName & "_Load_ByMa"

               adoCommand.CommandText = strSQL
               adoCommand.Connection = DBWork

               adoCommand.Parameters.Add("@mvarMa", Me.mvarMa)
               adoCommand.CommandType = CommandType.StoredProcedure

               rsData = adoCommand.ExecuteReader()
               ' When no row matches Ma, ID keeps its earlier value, so the customer, user and
               ' lists load for whatever record this object held before.
               If (rsData.Read()) Then
                   mvarID = CInt(IIf(rsData.IsDBNull(0), 0, rsData.GetValue(0)))
                   mvarParent = CInt(IIf(rsData.IsDBNull(1), 0, rsData.GetValue(1)))
                   mvarMa = CStr(IIf(rsData.IsDBNull(2), "", rsData.GetValue(2)))
                   mvarNgayThang = CDate(IIf(rsData.IsDBNull(3), Date.MinValue, rsData.GetValue(3)))
                   mvarKhachHang.ID = CInt(IIf(rsData.IsDBNull(4), 0, rsData.GetValue(4)))
                   mvarTSTienPhong = CDbl(IIf(rsData.IsDBNull(5), 0, rsData.GetValue(5)))
                   mvarTSTienNhaHang = CDbl(IIf(rsData.IsDBNull(6), 0, rsData.GetValue(6)))
                   mvarTSTienKhac = CDbl(IIf(rsData.IsDBNull(7), 0, rsData.GetValue(7)))
                   mvarTSTienDienThoai = CDbl(IIf(rsData.IsDBNull(8), 0, rsData.GetValue(8)))
                   mvarTyLeGiam = CInt(IIf(rsData.IsDBNull(9), 0, rsData.GetValue(9)))
                   mvarSoTienGiam = CDbl(IIf(rsData.IsDBNull(10), 0, rsData.GetValue(10)))
                   mvarTongSoTien = CDbl(IIf(rsData.IsDBNull(11), 0, rsData.GetValue(11)))
                   mvarGhiChu = CStr(IIf(rsData.IsDBNull(12), "", rsData.GetValue(12)))
                   mvarFlagType = CInt(IIf(rsData.IsDBNull(13), 0, rsData.GetValue(13)))
                   mvarNguoiDung.ID = CInt(IIf(rsData.IsDBNull(14), 0, rsData.GetValue(14)))
                   mvarCapDo = CInt(IIf(rsData.IsDBNull(15), 0, rsData.GetValue(15)))
                   mvarTGTN = CDate(IIf(rsData.IsDBNull(16), Date.MinValue, rsData.GetValue(16)))
               End If

               rsData.Close()

               Me.mvarKhachHang.Load()
               Me.mvarNguoiDung.Load()
               '=================================
               'Load chi tiet giay to
               If Not mvarTableNameChiTietGiayTo Is Nothing Then
                   mvarChiTietGiayTo.TableName = mvarTableNameChiTietGiayTo
               End If
               mvarChiTietGiayTo.DBWork() = DBWork
               mvarChiTietGiayTo.LoadByParent(mvarID)
               '==================================
               'Load chi tiet phong
               If Not mvarTableNameChiTietPhong Is Nothing Then
                   mvarChiTietPhong.TableName = mvarTableNameChiTietPhong
               End If
               mvarChiTietPhong.DBWork = DBWork
               mvarChiTietPhong.LoadByParent(mvarID)
               '==================================
               'Load chi tiet nha hang
               If Not mvarTableNameChiTietNhaHang Is Nothing Then
                   mvarChiTietNhaHang.TableName = mvarTableNameChiTietNhaHang
               End If
               mvarChiTietNhaHang.DBWork = DBWork
               mvarChiTietNhaHang.LoadByParent(mvarID)
               '==================================
               'Load chi tiet giao dich hang hoa dich vu khac
               If Not mvarTableNameChiTietGiaoDichKhac Is Nothing Then
                   mvarChiTietGiaoDichKhac.TableName = mvarTableNameChiTietGiaoDichKhac
               End If
               mvarChiTietGiaoDichKhac.DBWork = DBWork
               mvarChiTietGiaoDichKhac.LoadByParent(mvarID)
               adoCommand = Nothing
               LoadByMa = True
           Catch e As Exception
               If Not rsData Is Nothing AndAlso Not rsData.IsClosed Then rsData.Close()
               LoadByMa = False
               '   Loi khi du lieu bi null thi bo qua, khong thong bao loi
           End Try
       End Function

       ' Load data  from a row to object,by using mcode's value, instead ID
       Public Overloads Function LoadByMa(ByRef IsAccess As Boolean) As Boolean
           ' OleDb counterpart of LoadByMa over ACCWork. Ma is passed as the single parameter, and
           ' the rest mirrors the SQL version with the IsAccess loads.
           Dim adoCommand As OleDbCommand
           Dim rsData As OleDbDataReader = Nothing
           Dim strSQL As String

           adoCommand = New OleDbCommand
           Try
               strSQL = TableName & "_Load_ByMa"

               adoCommand.CommandText = strSQL
               adoCommand.Connection = ACCWork

               adoCommand.Parameters.Add("@mvar", Me.mvarMa)
               adoCommand.CommandType = CommandType.StoredProcedure

               rsData = adoCommand.ExecuteReader()
               If (rsData.Read()) Then
                   mvarID = CInt(IIf(rsData.IsDBNull(0), 0, rsData.GetValue(0)))
                   mvarParent = CInt(IIf(rsData.IsDBNull(1), 0, rsData.GetValue(1)))
                   mvarMa = CStr(IIf(rsData.IsDBNull(2), "", rsData.GetValue(2)))
                   mvarNgayThang = CDate(IIf(rsData.IsDBNull(3), Date.MinValue, rsData.GetValue(3)))
                   mvarKhachHang.ID = CInt(IIf(rsData.IsDBNull(4), 0, rsData.GetValue(4)))
                   mvarTSTienPhong = CDbl(IIf(rsData.IsDBNull(5), 0, rsData.GetValue(5)))
                   mvarTSTienNhaHang = CDbl(IIf(rsData.IsDBNull(6), 0, rsData.GetValue(6)))
                   mvarTSTienKhac = CDbl(IIf(rsData.IsDBNull(7), 0, rsData.GetValue(7)))
                   mvarTSTienDienThoai = CDbl(IIf(rsData.IsDBNull(8), 0, rsData.GetValue(8)))
                   mvarTyLeGiam = CInt(IIf(rsData.IsDBNull(9), 0, rsData.GetValue(9)))
                   mvarSoTienGiam = CDbl(IIf(rsData.IsDBNull(10), 0, rsData.GetValue(10)))
                   mvarTongSoTien = CDbl(IIf(rsData.IsDBNull(11), 0, rsData.GetValue(11)))
                   mvarGhiChu = CStr(IIf(rsData.IsDBNull(12), "", rsData.GetValue(12)))
                   mvarFlagType = CInt(IIf(rsData.IsDBNull(13), 0, rsData.GetValue(13)))
                   mvarNguoiDung.ID = CInt(IIf(rsData.IsDBNull(14), 0, rsData.GetValue(14)))
                   mvarCapDo = CInt(IIf(rsData.IsDBNull(15), 0, rsData.GetValue(15)))
                   mvarTGTN = CDate(IIf(rsData.IsDBNull(16), Date.MinValue, rsData.GetValue(16)))
               End If

               rsData.Close()

               Me.mvarKhachHang.Load(True)
               Me.mvarNguoiDung.Load(True)
               '=================================
               'Load chi tiet giay to
               If Not mvarTableNameChiTietGiayTo Is Nothing Then
                   mvarChiTietGiayTo.TableName = mvarTableNameChiTietGiayTo
               End If
               mvarChiTietGiayTo.ACCWork() = ACCWork
               mvarChiTietGiayTo.LoadByParent(mvarID, True)
               '==================================
               'Load chi tiet phong
               If Not mvarTableNameChiTietPhong Is Nothing Then
                   mvarChiTietPhong.TableName = mvarTableNameChiTietPhong
               End If
               mvarChiTietPhong.ACCWork = ACCWork
               mvarChiTietPhong.LoadByParent(mvarID, True)
               '==================================
               'Load chi tiet nha hang
               If Not mvarTableNameChiTietNhaHang Is Nothing Then
                   mvarChiTietNhaHang.TableName = mvarTableNameChiTietNhaHang
               End If
               mvarChiTietNhaHang.ACCWork = ACCWork
               mvarChiTietNhaHang.LoadByParent(mvarID, True)
               '==================================
               'Load chi tiet giao dich hang hoa dich vu khac
               If Not mvarTableNameChiTietGiaoDichKhac Is Nothing Then
                   mvarChiTietGiaoDichKhac.TableName = mvarTableNameChiTietGiaoDichKhac
               End If
               mvarChiTietGiaoDichKhac.ACCWork = ACCWork
               mvarChiTietGiaoDichKhac.LoadByParent(mvarID, True)
               adoCommand = Nothing
               LoadByMa = True
           Catch e As Exception
               If Not rsData Is Nothing AndAlso Not rsData.IsClosed Then rsData.Close()
               LoadByMa = False
               '   Loi khi du lieu bi null thi bo qua, khong thong bao loi
           End Try
       End Function

       ' Save data to database
       Public Overloads Overrides Function Save() As Boolean
           ' Inserts when ID is 0 and updates otherwise, then saves every detail row under the
           ' resulting ID. The shared parameters are added by name after the branch, so the
           ' _Insert and _Update procedures must accept the same names. An error in the header
           ' command or in any detail save shows the message and returns False, and rows written
           ' before it stay in the database.
           Dim adoCommand As New SqlCommand
           If mvarID = 0 Then
               ' Insert
               adoCommand.CommandText = TableName & "_Insert"
               adoCommand.Parameters.Add("@mvarID", Me.mvarID)
               ' On insert @mvarID is an output parameter; the procedure hands the new key back
               ' through it, and the code reads it after ExecuteNonQuery.
               adoCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
           Else
               ' Update
               adoCommand.Parameters.Add("@mvarID", Me.mvarID)
               adoCommand.CommandText = TableName & "_Update"
           End If
           ' The customer is saved before its ID is bound to @mvarKhachHang, so a newly inserted
           ' customer's key is the one stored with this record. This call sits outside the Try, so
           ' an error raised by it reaches the caller instead of the message box.
           mvarKhachHang.Save()
           adoCommand.Connection = DBWork
           adoCommand.CommandType = CommandType.StoredProcedure

           adoCommand.Parameters.Add("@mvarParent", Me.mvarParent)
           adoCommand.Parameters.Add("@mvarMa", Me.mvarMa)
           adoCommand.Parameters.Add("@mvarNgayThang", Me.mvarNgayThang)
           adoCommand.Parameters.Add("@mvarKhachHang", Me.mvarKhachHang.ID)
           adoCommand.Parameters.Add("@mvarTSTienPhong", Me.mvarTSTienPhong)
           adoCommand.Parameters.Add("@mvarTSTienNhaHang", Me.mvarTSTienNhaHang)
           adoCommand.Parameters.Add("@mvarTSTienKhac", Me.mvarTSTienKhac)
           adoCommand.Parameters.Add("@mvarTSTienDienThoai", Me.mvarTSTienDienThoai)
           adoCommand.Parameters.Add("@mvarTyLeGiam", Me.mvarTyLeGiam)
           adoCommand.Parameters.Add("@mvarSoTienGiam", Me.mvarSoTienGiam)
           adoCommand.Parameters.Add("@mvarTongSoTien", Me.mvarTongSoTien)
           adoCommand.Parameters.Add("@mvarGhiChu", Me.mvarGhiChu)
           adoCommand.Parameters.Add("@mvarFlagType", Me.mvarFlagType)
           adoCommand.Parameters.Add("@mvarNguoiDung", Me.mvarNguoiDung.ID)
           adoCommand.Parameters.Add("@mvarCapDo", Me.mvarCapDo)
           adoCommand.Parameters.Add("@mvarTGTN", Me.mvarTGTN)
           Try
               adoCommand.ExecuteNonQuery()

               ' Only on insert, the output value becomes this object's ID, so a second Save of
               ' the same object takes the update branch.
               If mvarID = 0 Then mvarID = CInt(adoCommand.Parameters("@mvarID").Value)
               ' Each detail row gets Parent set to this ID before its own Save, which ties rows
               ' added in the dialog to a header that had no ID until now. Rows are saved list by
               ' list in this order: ChiTietGiayTo, ChiTietPhong, ChiTietNhaHang,
               ' ChiTietGiaoDichKhac.
               For Each objGiayTo As BLThongTinGiayTo In mvarChiTietGiayTo
                   objGiayTo.Parent = mvarID
                   objGiayTo.Save()
               Next
               For Each objPhong As BLFOGiaoDichPhong.BFOGiaoDichPhong In mvarChiTietPhong
                   objPhong.Parent = mvarID
                   objPhong.Save()
               Next
               For Each objNhaHang As GiaoDichNhaHang.BFOGiaoDichNhaHang In mvarChiTietNhaHang
                   objNhaHang.Parent = mvarID
                   objNhaHang.Save()
               Next
               For Each objGiaoDichKhac As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 In mvarChiTietGiaoDichKhac
                   objGiaoDichKhac.Parent = mvarID
                   objGiaoDichKhac.Save()
               Next
               Save = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Save = False
           End Try
           adoCommand = Nothing
       End Function

       ' Save data as a row to database as recording IsAcess 
       Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
           ' On insert no @mvarID parameter is added; the new key is fetched afterwards with
           ' SELECT @@IDENTITY. On update @mvarID is added ahead of the other parameters. That
           ' order matters because OleDb binds stored-procedure parameters by position rather than
           ' by name.
           Dim adoCommand As New OleDbCommand
           If mvarID = 0 Then
               ' Insert
               adoCommand.CommandText = TableName & "_Insert"
           Else
               ' Update
               adoCommand.Parameters.Add("@mvarID", Me.mvarID)
               adoCommand.CommandText = TableName & "_Update"
           End If
           adoCommand.Connection = ACCWork
           adoCommand.CommandType = CommandType.StoredProcedure

           adoCommand.Parameters.Add("@mvarParent", Me.mvarParent)
           adoCommand.Parameters.Add("@mvarMa", Me.mvarMa)
           adoCommand.Parameters.Add("@mvarNgayThang", Me.mvarNgayThang)
           adoCommand.Parameters.Add("@mvarKhachHang", Me.mvarKhachHang.ID)
           adoCommand.Parameters.Add("@mvarTSTienPhong", Me.mvarTSTienPhong)
           adoCommand.Parameters.Add("@mvarTSTienNhaHang", Me.mvarTSTienNhaHang)
           adoCommand.Parameters.Add("@mvarTSTienKhac", Me.mvarTSTienKhac)
           adoCommand.Parameters.Add("@mvarTSTienDienThoai", Me.mvarTSTienDienThoai)
           adoCommand.Parameters.Add("@mvarTyLeGiam", Me.mvarTyLeGiam)
           adoCommand.Parameters.Add("@mvarSoTienGiam", Me.mvarSoTienGiam)
           adoCommand.Parameters.Add("@mvarTongSoTien", Me.mvarTongSoTien)
           adoCommand.Parameters.Add("@mvarGhiChu", Me.mvarGhiChu)
           adoCommand.Parameters.Add("@mvarFlagType", Me.mvarFlagType)
           adoCommand.Parameters.Add("@mvarNguoiDung", Me.mvarNguoiDung.ID)
           adoCommand.Parameters.Add("@mvarCapDo", Me.mvarCapDo)
           adoCommand.Parameters.Add("@mvarTGTN", Me.mvarTGTN)
           Try
               adoCommand.ExecuteNonQuery()

               If mvarID = 0 Then
                   Dim adoCmd As New OleDbCommand
                   adoCmd.Connection = ACCWork
                   ' Access returns from @@IDENTITY the last key generated on this connection, so
                   ' the query has to run on ACCWork right after the insert and before any other
                   ' insert on it.
                   adoCmd.CommandText = "SELECT @@IDENTITY "
                   Try
                       ' If this read fails, the message below is shown, mvarID stays 0 and Save
                       ' returns False before the detail loops that follow.
                       mvarID = CInt(adoCmd.ExecuteScalar)
                       adoCmd = Nothing
                   Catch e As Exception
                       adoCmd = Nothing
                       MessageBox.Show(e.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                       Return False
                   End Try
               End If
               '================================================
               For Each objGiayTo As BLThongTinGiayTo In mvarChiTietGiayTo
                   objGiayTo.Parent = mvarID
                   objGiayTo.Save(True)
               Next
               For Each objPhong As BLFOGiaoDichPhong.BFOGiaoDichPhong In mvarChiTietPhong
                   objPhong.Parent = mvarID
                   objPhong.Save(True)
               Next
               For Each objNhaHang As GiaoDichNhaHang.BFOGiaoDichNhaHang In mvarChiTietNhaHang
                   objNhaHang.Parent = mvarID
                   objNhaHang.Save(True)
               Next
               For Each objGiaoDichKhac As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 In mvarChiTietGiaoDichKhac
                   objGiaoDichKhac.Parent = mvarID
                   objGiaoDichKhac.Save(True)
               Next
               Save = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Save = False
           End Try
           adoCommand = Nothing
       End Function
#End Region


#Region "Initialize Class"
       ''' <summary>
       ''' Shared TextChanged handler for the bound text boxes. sender is Object, so sender.text is
       ''' resolved at run time under Option Strict Off.
       ''' </summary>
       Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As EventArgs) Handles _
           txtMa.TextChanged, txtNgayThang.TextChanged, txtTSTienPhong.TextChanged, txtTSTienNhaHang.TextChanged, _
           txtTSTienKhac.TextChanged, txtTSTienDienThoai.TextChanged, txtTyLeGiam.TextChanged, txtSoTienGiam.TextChanged, _
           txtTongSoTien.TextChanged, txtGhiChu.TextChanged, txtFlagType.TextChanged, txtCapDo.TextChanged, txtTGTN.TextChanged
           ' Any change that leaves non-blank text enables OK. Nothing here disables it again, so
           ' clearing a box afterwards leaves OK on.
           If sender.text.trim <> "" Then cmdOK.Enabled = True
       End Sub

       Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles _
           txtMa.KeyDown, txtNgayThang.KeyDown, txtTSTienPhong.KeyDown, txtTSTienNhaHang.KeyDown, _
           txtTSTienKhac.KeyDown, txtTSTienDienThoai.KeyDown, txtTyLeGiam.KeyDown, txtSoTienGiam.KeyDown, _
           txtTongSoTien.KeyDown, txtGhiChu.KeyDown, txtFlagType.KeyDown, txtCapDo.KeyDown, txtTGTN.KeyDown
           If e.KeyCode = Keys.Enter Then
               ' SendKeys posts a Tab keystroke to the focused window, so Enter also moves focus
               ' to the next control in tab order.
               Windows.Forms.SendKeys.Send("{TAB}")
           End If
       End Sub

       Private Sub txt_Hilight(ByVal sender As Object, ByVal e As EventArgs) Handles _
           txtMa.GotFocus, txtNgayThang.GotFocus, txtTSTienPhong.GotFocus, txtTSTienNhaHang.GotFocus, _
           txtTSTienKhac.GotFocus, txtTSTienDienThoai.GotFocus, txtTyLeGiam.GotFocus, txtSoTienGiam.GotFocus, _
           txtTongSoTien.GotFocus, txtGhiChu.GotFocus, txtFlagType.GotFocus, txtCapDo.GotFocus, txtTGTN.GotFocus
           ' Read-only boxes keep their colour. Editable ones turn yellow while focused and go
           ' back to white in txt_UnHilight.
           If Not sender.ReadOnly Then sender.BackColor = Color.Yellow
       End Sub

       Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As EventArgs) Handles _
           txtMa.LostFocus, txtNgayThang.LostFocus, txtTSTienPhong.LostFocus, txtTSTienNhaHang.LostFocus, _
           txtTSTienKhac.LostFocus, txtTSTienDienThoai.LostFocus, txtTyLeGiam.LostFocus, txtSoTienGiam.LostFocus, _
           txtTongSoTien.LostFocus, txtGhiChu.LostFocus, txtFlagType.LostFocus, txtCapDo.LostFocus, txtTGTN.LostFocus
           If Not sender.ReadOnly Then sender.BackColor = Color.White
       End Sub
       ''' <summary>
       ''' Builds the customer and the ChiTietGiaoDichKhac list with the module's table constants.
       ''' It names the header table "DATA_FOGiaoDichKhach", the start of every stored procedure
       ''' name in this class unless TableName is changed later.
       ''' </summary>
       Public Sub New()
           mintCount = mintCount + 1
           mvarKhachHang = New BL05KhachHang1.BLKhachHang1(TABLE_KhachHang)
           mvarChiTietGiaoDichKhac = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1(TABLE_GiaoDichHHDV_KhachHang)
           mvarChiTietGiaoDichKhac.TableNameHangHoa = TABLE_HangHoaDichVu
           TableName = "DATA_FOGiaoDichKhach"
       End Sub

       ' New a object by Table name 
       Public Sub New(ByVal Table As String)
           mintCount = mintCount + 1
           mvarKhachHang = New BL05KhachHang1.BLKhachHang1
           mvarChiTietGiaoDichKhac = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
           TableName = "DATA_FOGiaoDichKhach"
           ' The second assignment wins, so TableName ends up as the Table argument. The customer
           ' and the ChiTietGiaoDichKhac list are built with their parameterless constructors, and
           ' no table names are passed to them.
           TableName = Table
       End Sub

       Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
           txtTSTienPhong.KeyPress, txtTSTienNhaHang.KeyPress, txtTSTienKhac.KeyPress, txtTSTienDienThoai.KeyPress, _
           txtTyLeGiam.KeyPress, txtSoTienGiam.KeyPress, txtTongSoTien.KeyPress, txtFlagType.KeyPress, txtCapDo.KeyPress
           ' Any key press that IsNumber rejects is marked handled, so the box never receives that
           ' character. KeyPress does not fire for pasted text, so a paste is not filtered by this
           ' handler.
           If Not IsNumber(e) Then e.Handled = True
       End Sub


#End Region

#Region "ListView control handles"
       ''' <summary>
       ''' Writes this record into a list view row: given a ListView it appends a new row, and given
       ''' a ListViewItem it rewrites that row in place. Tag is set to this object so a caller can
       ''' get the record back from the row. An error, such as a row with too few subitems, shows
       ''' the message and returns False.
       ''' </summary>
       Public Function ShowToListView(ByRef Lv As Object) As Boolean
           Try
               Dim Lvs As ListView
               Dim ItemLv As ListViewItem
               Dim i As Integer

               If TypeOf Lv Is ListView Then
                   Lvs = CType(Lv, ListView)
                   ItemLv = Lvs.Items.Add("")
                   ' Columns.Count extra subitems are added on top of the item's own first
                   ' subitem. A 4-column view therefore gets a row of 5 subitems, so SubItems(1)
                   ' to SubItems(3) exist for the Select below.
                   For i = 1 To Lvs.Columns.Count
                       ItemLv.SubItems.Add("")
                   Next
               Else
                   ItemLv = CType(Lv, ListViewItem)
                   Lvs = ItemLv.ListView
               End If
               With ItemLv
                   .Tag = Me
                   ' Layout depends only on the column count. With 0 columns, only
                   ' Tag is set.
                   Select Case Lvs.Columns.Count
                       Case 1
                           .Text = mvarKhachHang.Ten
                       Case 2
                           .Text = CStr(mvarNgayThang)
                           .SubItems(1).Text = mvarKhachHang.Ten
                       Case 3
                           .Text = CStr(mvarNgayThang)
                           .SubItems(1).Text = mvarKhachHang.Ten
                           .SubItems(2).Text = CStr(mvarTongSoTien)
                       ' With 4 or more columns, column 0 gets the date, 1 the customer name, 2
                       ' the room list from ChiTietPhong.DanhSachPhong and 3 TongSoTien. Columns
                       ' past the fourth stay blank.
                       Case Is >= 4
                           .Text = CStr(mvarNgayThang)
                           .SubItems(1).Text = mvarKhachHang.Ten
                           .SubItems(2).Text = mvarChiTietPhong.DanhSachPhong
                           .SubItems(3).Text = CStr(mvarTongSoTien)

                   End Select
               End With
               ShowToListView = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function
       ''' <summary>
       ''' Rewrites an existing row instead of appending. Given a ListView it takes the item at
       ''' nPos, which must lie between 0 and Items.Count - 1; otherwise the error message is shown
       ''' and False returned. The column layout matches the other overload.
       ''' </summary>
       Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
           Try
               Dim Lvs As ListView
               Dim ItemLv As ListViewItem

               If TypeOf Lv Is ListView Then
                   Lvs = CType(Lv, ListView)
                   ItemLv = Lvs.Items(nPos)
               Else
                   ItemLv = CType(Lv, ListViewItem)
                   Lvs = ItemLv.ListView
               End If
               With ItemLv
                   .Tag = Me
                   Select Case Lvs.Columns.Count
                       Case 1
                           .Text = mvarKhachHang.Ten
                       Case 2
                           .Text = CStr(mvarNgayThang)
                           .SubItems(1).Text = mvarKhachHang.Ten
                       Case 3
                           .Text = CStr(mvarNgayThang)
                           .SubItems(1).Text = mvarKhachHang.Ten
                           .SubItems(2).Text = CStr(mvarTongSoTien)
                       Case Is >= 4
                           .Text = CStr(mvarNgayThang)
                           .SubItems(1).Text = mvarKhachHang.Ten
                           .SubItems(2).Text = mvarChiTietPhong.DanhSachPhong
                           .SubItems(3).Text = CStr(mvarTongSoTien)

                   End Select
               End With
               ShowToListView = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function
#End Region


#Region "CopyPaste"

       ''' <summary>
       ''' Returns a separate copy with all IDs cleared so that a later save inserts new rows. It
       ''' saves at once only when IsSave is True.
       ''' </summary>
       Public Function Copy(Optional IsAccess As Boolean = False, Optional IsSave As Boolean = False) As BFOGiaoDichKhach
           Try
               Dim mObject As New BFOGiaoDichKhach
               ' MemberwiseClone copies fields by reference, so the clone shares the same
               ' KhachHang and NguoiDung objects with the original; only the detail lists are
               ' replaced below. The instance built with New on the line above is dropped once the
               ' clone is assigned.
               mObject = CType(Me.MemberwiseClone(), BFOGiaoDichKhach)
               ' The copy has ID 0 and its own detail lists of copies with ID and Parent 0, so Save
               ' takes the insert path for the header and each detail row and the original keeps
               ' its own.
               mObject.ID = 0

               ' Each detail row is copied with its own Copy and gets its Parent reset, so edits
               ' to the copy's rows do not reach the original's. The new collections keep the
               ' original table names, and the ChiTietGiaoDichKhac list also keeps
               ' TableNameHangHoa.
               mObject.ChiTietGiayTo = New BLColThongTinGiayTo(mvarChiTietGiayTo.TableName)
               For Each iGiayTo As BLThongTinGiayTo In mvarChiTietGiayTo
                   Dim objCopy As BLThongTinGiayTo = iGiayTo.Copy()
                   objCopy.Parent = 0
                   mObject.ChiTietGiayTo.Add(objCopy)
               Next
               mObject.ChiTietPhong = New BLFOGiaoDichPhong.BFOColGiaoDichPhong With {.TableName = mvarChiTietPhong.TableName}
               For Each iPhong As BLFOGiaoDichPhong.BFOGiaoDichPhong In mvarChiTietPhong
                   Dim objCopy As BLFOGiaoDichPhong.BFOGiaoDichPhong = iPhong.Copy()
                   objCopy.Parent = 0
                   mObject.ChiTietPhong.Add(objCopy)
               Next
               mObject.ChiTietNhaHang = New GiaoDichNhaHang.BFOColGiaoDichNhaHang With {.TableName = mvarChiTietNhaHang.TableName}
               For Each iNhaHang As GiaoDichNhaHang.BFOGiaoDichNhaHang In mvarChiTietNhaHang
                   Dim objCopy As GiaoDichNhaHang.BFOGiaoDichNhaHang = iNhaHang.Copy()
                   objCopy.Parent = 0
                   mObject.ChiTietNhaHang.Add(objCopy)
               Next
               mObject.ChiTietGiaoDichKhac = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1(mvarChiTietGiaoDichKhac.TableName) With {.TableNameHangHoa = mvarChiTietGiaoDichKhac.TableNameHangHoa}
               For Each iKhac As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 In mvarChiTietGiaoDichKhac
                   Dim objCopy As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 = iKhac.Copy()
                   objCopy.Parent = 0
                   mObject.ChiTietGiaoDichKhac.Add(objCopy)
               Next
               ' With IsSave True, the copy is saved at once through the SQL or Access Save chosen
               ' by IsAccess. After an error anywhere above, the message is shown and Nothing is
               ' returned.
               If IsSave = True Then
                   'khong can load 
                   If Not IsAccess Then
                       mObject.Save()
                   Else
                       mObject.Save(True)
                   End If
               End If

               Copy = mObject
           Catch ex As Exception
               MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function

#End Region


#Region "Object Delete Functions"

       ' Delete data from SQL Server database
       Public Overloads Overrides Function Delete() As Boolean
           ' An object still at ID 0 has no row, so Delete returns True without touching the
           ' database. Otherwise the detail lists are handled first, then TableName & "_Delete"
           ' removes the header. If that command fails, the message is shown and the result stays
           ' False.
           Dim adoCommand As SqlCommand

           ' Check if the ID of Renter = 0 then return 
           If Me.mvarID = 0 Then
               Return True
           End If
           ' Exit For stops after the first row, so DeleteByParent runs once per detail list, on
           ' that list's first row. An empty list makes no call.
           For Each objGiay As BLThongTinGiayTo In mvarChiTietGiayTo
               objGiay.DeleteByParent()
               Exit For
           Next
           For Each objPhong As BLFOGiaoDichPhong.BFOGiaoDichPhong In mvarChiTietPhong
               objPhong.DeleteByParent()
               Exit For
           Next
           For Each objNhaHang As GiaoDichNhaHang.BFOGiaoDichNhaHang In mvarChiTietNhaHang
               objNhaHang.DeleteByParent()
               Exit For
           Next
           For Each objGiaoDichKhac As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 In mvarChiTietGiaoDichKhac
               objGiaoDichKhac.DeleteByParent()
               Exit For
           Next
           '=============================
           adoCommand = New SqlCommand

           adoCommand.CommandText = TableName & "_Delete"
           adoCommand.Connection = DBWork
           adoCommand.CommandType = CommandType.StoredProcedure
           adoCommand.Parameters.Add("@mvarID", Me.mvarID)
           Try
               adoCommand.ExecuteNonQuery()
               Delete = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Exit Try
           End Try
           adoCommand = Nothing
       End Function

       ' Delete data from Access database
       Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
           ' Access counterpart of Delete over ACCWork, with the same ID guard and the same single
           ' DeleteByParent call per detail list. It sets the result to False explicitly when the
           ' header command fails.
           Dim adoCommand As OleDbCommand

           ' Check if the ID of Renter = 0 then return 
           If Me.mvarID = 0 Then
               Return True
           End If

           For Each objGiay As BLThongTinGiayTo In mvarChiTietGiayTo
               objGiay.DeleteByParent(True)
               Exit For
           Next
           For Each objPhong As BLFOGiaoDichPhong.BFOGiaoDichPhong In mvarChiTietPhong
               objPhong.DeleteByParent(True)
               Exit For
           Next
           For Each objNhaHang As GiaoDichNhaHang.BFOGiaoDichNhaHang In mvarChiTietNhaHang
               objNhaHang.DeleteByParent(True)
               Exit For
           Next
           For Each objGiaoDichKhac As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 In mvarChiTietGiaoDichKhac
               objGiaoDichKhac.DeleteByParent(True)
               Exit For
           Next
           '=============================
           adoCommand = New OleDbCommand

           adoCommand.CommandText = TableName & "_Delete"
           adoCommand.Connection = ACCWork
           adoCommand.CommandType = CommandType.StoredProcedure
           adoCommand.Parameters.Add("@mvarID", Me.mvarID)
           Try
               adoCommand.ExecuteNonQuery()
               Delete = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Delete = False
               Exit Try
           End Try
           adoCommand = Nothing
       End Function

       ' SQL Server delete records by Parent
       Public Function DeleteByParent() As Boolean
           ' Returns True at once when this object has no ID. Otherwise it runs TableName &
           ' "_Delete_ByParent" with Parent, not ID, as its argument, and leaves the result False
           ' if the command fails.
           Dim adoCommand As New SqlCommand
           ' Check if the ID of Renter = 0 then return 
           If Me.mvarID = 0 Then
               Return True
           End If

           adoCommand = New SqlCommand
           adoCommand.CommandText = TableName & "_Delete_ByParent"
           adoCommand.Connection = DBWork
           adoCommand.CommandType = CommandType.StoredProcedure
           adoCommand.Parameters.Add("@mvarParent", Me.mvarParent)
           Try
               adoCommand.ExecuteNonQuery()
               DeleteByParent = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               Exit Try
           End Try
           adoCommand = Nothing
       End Function

       ' Access delete records by Parent
       Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
           ' Access version of DeleteByParent over ACCWork, with the same ID guard and the same
           ' Parent argument.
           Dim adoCommand As New OleDbCommand
           ' Check if the ID of Renter = 0 then return 
           If Me.mvarID = 0 Then
               Return True
           End If

           adoCommand = New OleDbCommand
           adoCommand.CommandText = TableName & "_Delete_ByParent"
           adoCommand.Connection = ACCWork
           adoCommand.CommandType = CommandType.StoredProcedure
           adoCommand.Parameters.Add("@mvarParent", Me.mvarParent)
           Try
               adoCommand.ExecuteNonQuery()
               DeleteByParent = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
               DeleteByParent = False
               Exit Try
           End Try
           adoCommand = Nothing
       End Function
#End Region

#Region "Tinh tien"
       ''' <summary>
       ''' Computes the same sum as the TongSoTien getter, but catches errors. For example, detail
       ''' totals of 40, 0 and 300 set TSTienKhac 40, TSTienNhaHang 0 and TSTienPhong 300, and the
       ''' method returns 340. After an error the message is shown and 0 is returned, and fields set
       ''' before the failure keep their new values.
       ''' </summary>
       Public Function TinhTongSoTien() As Double
           Try
               mvarTSTienKhac = mvarChiTietGiaoDichKhac.TinhTongSoTien
               mvarTSTienNhaHang = mvarChiTietNhaHang.TinhTongSoTien
               mvarTSTienPhong = mvarChiTietPhong.TinhTienPhong
               mvarTongSoTien = mvarTSTienKhac + mvarTSTienNhaHang + mvarTSTienPhong
               TinhTongSoTien = mvarTongSoTien
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try

       End Function
       ''' <summary>
       ''' Recomputes the totals, then sets each room's TrangThai to DaTra in memory and calls
       ''' UpdateTrangThaiPhong with the same state; only after that is the record flagged
       ''' DaKetThuc. The header is not saved here, so the new flag and totals reach the database
       ''' only through a later Save. If a room update fails, the flag stays unchanged and the
       ''' result is False.
       ''' </summary>
       Public Function KetThucGiaoDich() As Boolean
           Try
               TinhTongSoTien()
               For Each obPhong As BLFOGiaoDichPhong.BFOGiaoDichPhong In ChiTietPhong
                   obPhong.Phong.TrangThai = BFOPhong.TypeTrangThaiPhong.DaTra
                   obPhong.Phong.UpdateTrangThaiPhong(BFOPhong.TypeTrangThaiPhong.DaTra)
               Next
               mvarFlagType = TypeFlag.DaKetThuc
               KetThucGiaoDich = True
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function

       ''' <summary>
       ''' Hands this object, its ReportFileName and the SQL connection DBWork to BFOPrintGiaoDich,
       ''' switches AllowGetPara on and calls PrintReport. Errors are shown with the fixed caption
       ''' "Error" rather than Title.
       ''' </summary>
       Public Overloads Function Print() As Boolean
           Try
               Dim Rptprint As New BFOPrintGiaoDich
               Rptprint.AllowGetPara = True
               Rptprint.ReportFileName = Me.ReportFileName
               Rptprint.ObjectPrint = Me
               Rptprint.AdoOpen = DBWork
               Rptprint.PrintReport()
               Rptprint = Nothing
           Catch e As Exception
               MessageBox.Show(e.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
           End Try
       End Function

#End Region

   End Class
