' Keeps one room stay record (room, check-in and check-out times, price, discount, totals, note,
' user and three charge collections) and moves it between a modal dialog, list views and a
' database reached through SqlClient stored procedures or OleDb saved queries. Show binds the
' form's controls to this class's WithEvents fields with SetControlToObject, fills them with
' ShowObject and, after an OK close, copies them back with TakeObject; the Handles clauses in this
' class then act directly on the form's controls. Load, Save and Delete each come as a SQL version
' and an Access version picked by the IsAccess overload, and each cascades to
' CacGiaoDichDienThoai, CacGiaoDichMiniBar and CacGiaoDichHHDVKhac, whose rows carry this record's
' ID as Parent. Save writes the parent row first so that a new ID exists before children are
' saved, while Delete removes children before the parent row. TinhTienPhong and SoNgayThue derive
' the charge and the day count from the two stay times.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms
Imports BLData60.BNHBaseDataClass

Public Class BFOGiaoDichPhong
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Shared by every instance: each constructor adds one and no shown code subtracts, so it
    ''' counts objects created, not objects alive; the MemberwiseClone in Copy runs no constructor
    ''' and so is not counted.
    ''' </summary>
    Private Shared mintCount As Integer
    Private mvarReportFileName As String
    ''' <summary>
    ''' Duration charged by TinhTienPhong when check-out falls less than a whole day after check-in;
    ''' only its Days part is used, so a value of one day charges exactly one DonGia.
    ''' </summary>
    Private mvarDonViTinh As TimeSpan
    Private mvarThoiGianLuuTru As TimeSpan
    ''' <summary>
    ''' Written each time SoNgayThue is read; Load and Save neither set nor store it.
    ''' </summary>
    Private mvarSoNgayThue As Byte
    Private mvarTimeStam As Byte
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarNgayThang As Date
    Private mvarPhong As BLFOPhong05.BFOPhong
    Private mvarNgayDat As Date
    Private mvarNgayTra As Date
    Private mvarDonGia As Double
    Private mvarThanhTien As Double
    Private mvarTyLeGiamTru As Double
    Private mvarSoTienGiam As Double
    Private mvarTongSoTien As Double
    Private mvarGhiChu As String
    ''' <summary>
    ''' Created by both constructors; like the room, only its ID is read and written with the row,
    ''' and its other data come from its own Load.
    ''' </summary>
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    Private mvarCapDo As Integer
    Private mvarTGTN As Date
    ''' <summary>
    ''' Each of the three collections holds rows whose Parent is this record's ID; Save writes the
    ''' ID into every member before saving it, and Load fills the collection by that ID.
    ''' </summary>
    Private mvarCacGiaoDichDienThoai As BLFOGiaoDichDienThoai.BFOColGiaoDichDienThoai
    ''' <summary>
    ''' Table override for the collection, applied by Load only when it is not Nothing; otherwise
    ''' the collection keeps the table given to it in the constructor.
    ''' </summary>
    Private mvarTableNameCacGiaoDichDienThoai As String
    Private mvarCacGiaoDichMiniBar As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
    Private mvarTableNameCacGiaoDichMiniBar As String
    Private mvarCacGiaoDichHHDVKhac As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
    Private mvarTableNameCacGiaoDichHHDVKhac As String
    ''' <summary>
    ''' Recomputed on every read from the two stay times, not from a stored field; check-in at 14:00
    ''' and check-out at 12:00 two days later gives 1 day 22 hours, and a check-out before check-in
    ''' gives a negative span.
    ''' </summary>
    ReadOnly Property ThoiGianLuuTru() As TimeSpan
        Get
            Return mvarNgayTra.Subtract(mvarNgayDat)
        End Get
    End Property
    Property DonViTinh() As TimeSpan
        Get
            Return mvarDonViTinh
        End Get
        Set(ByVal Value As TimeSpan)
            mvarDonViTinh = Value
        End Set
    End Property
    Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property
    Property TimeStam() As Byte
        Get
            Return mvarTimeStam
        End Get
        Set(ByVal Value As Byte)
            mvarTimeStam = Value
        End Set
    End Property
    ''' <summary>
    ''' SetControlToObject points these WithEvents fields at the dialog's own controls; assigning a
    ''' WithEvents field attaches this class's Handles clauses to the new control and detaches them
    ''' from the old one, which is how the key, focus and text handlers below reach the form.
    ''' </summary>
    Private WithEvents cmdOK As System.Windows.Forms.Button
        Private WithEvents cmdCancel As System.Windows.Forms.Button
        Private WithEvents cmdNone As System.Windows.Forms.Button
        Private WithEvents cmdPrint As System.Windows.Forms.Button

Private WithEvents txtNgayThang As System.Windows.Forms.TextBox

        Private WithEvents cboPhong As System.Windows.Forms.ComboBox

Private WithEvents txtNgayDat As System.Windows.Forms.TextBox

Private WithEvents txtNgayTra As System.Windows.Forms.TextBox

Private WithEvents txtDonGia As System.Windows.Forms.TextBox

Private WithEvents txtThanhTien As System.Windows.Forms.TextBox

Private WithEvents txtTyLeGiamTru As System.Windows.Forms.TextBox

Private WithEvents txtSoTienGiam As System.Windows.Forms.TextBox

Private WithEvents txtTongSoTien As System.Windows.Forms.TextBox

        Private WithEvents txtGhiChu As System.Windows.Forms.TextBox

        Private WithEvents cboNguoiDung As System.Windows.Forms.ComboBox

Private WithEvents txtCapDo As System.Windows.Forms.TextBox

Private WithEvents txtTGTN As System.Windows.Forms.TextBox

Private WithEvents lvCacGiaoDichDienThoai As System.Windows.Forms.ListView

Private WithEvents lvCacGiaoDichMiniBar As System.Windows.Forms.ListView

Private WithEvents lvCacGiaoDichHHDVKhac As System.Windows.Forms.ListView

Private WithEvents txtSoPhong As System.Windows.Forms.TextBox

    ''' <summary>
    ''' 0 means the record is not stored yet: Save then inserts, Delete and DeleteByParent return
    ''' True without touching the database, and ShowObject disables printing.
    ''' </summary>
    Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Property NgayThang() As Date
        Get
            Return mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property

    Property Phong() As BLFOPhong05.BFOPhong
        Get
            Return mvarPhong
        End Get
        Set(ByVal Value As BLFOPhong05.BFOPhong)
            mvarPhong = Value
        End Set
    End Property

    Property NgayDat() As Date
        Get
            Return mvarNgayDat
        End Get
        Set(ByVal Value As Date)
            mvarNgayDat = Value
        End Set
    End Property

    Property NgayTra() As Date
        Get
            Return mvarNgayTra
        End Get
        Set(ByVal Value As Date)
            mvarNgayTra = Value
        End Set
    End Property

    Property DonGia() As Double
        Get
            Return mvarDonGia
        End Get
        Set(ByVal Value As Double)
            mvarDonGia = Value
        End Set
    End Property

    Property ThanhTien() As Double
        Get
            Return mvarThanhTien
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien = Value
        End Set
    End Property

    Property TyLeGiamTru() As Double
        Get
            Return mvarTyLeGiamTru
        End Get
        Set(ByVal Value As Double)
            mvarTyLeGiamTru = Value
        End Set
    End Property

    Property SoTienGiam() As Double
        Get
            Return mvarSoTienGiam
        End Get
        Set(ByVal Value As Double)
            mvarSoTienGiam = Value
        End Set
    End Property

    Property TongSoTien() As Double
        Get
            Return mvarTongSoTien
        End Get
        Set(ByVal Value As Double)
            mvarTongSoTien = Value
        End Set
    End Property

    Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Property CapDo() As Integer
        Get
            Return mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property

    Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    Property CacGiaoDichDienThoai() As BLFOGiaoDichDienThoai.BFOColGiaoDichDienThoai
        Get
            Return mvarCacGiaoDichDienThoai
        End Get
        Set(ByVal Value As BLFOGiaoDichDienThoai.BFOColGiaoDichDienThoai)
            mvarCacGiaoDichDienThoai = Value
        End Set
    End Property

    Property TableNameCacGiaoDichDienThoai() As String
        Get
            Return mvarTableNameCacGiaoDichDienThoai
        End Get
        Set(ByVal Value As String)
            mvarTableNameCacGiaoDichDienThoai = Value
        End Set
    End Property

    Property CacGiaoDichMiniBar() As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
        Get
            Return mvarCacGiaoDichMiniBar
        End Get
        Set(ByVal Value As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1)
            mvarCacGiaoDichMiniBar = Value
        End Set
    End Property

    Property TableNameCacGiaoDichMiniBar() As String
        Get
            Return mvarTableNameCacGiaoDichMiniBar
        End Get
        Set(ByVal Value As String)
            mvarTableNameCacGiaoDichMiniBar = Value
        End Set
    End Property

    Property CacGiaoDichHHDVKhac() As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1
        Get
            Return mvarCacGiaoDichHHDVKhac
        End Get
        Set(ByVal Value As BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1)
            mvarCacGiaoDichHHDVKhac = Value
        End Set
    End Property

    Property TableNameCacGiaoDichHHDVKhac() As String
        Get
            Return mvarTableNameCacGiaoDichHHDVKhac
        End Get
        Set(ByVal Value As String)
            mvarTableNameCacGiaoDichHHDVKhac = Value
        End Set
    End Property

    ''' <summary>
    ''' Opens the stay dialog modally and returns True only when it is closed with OK and read back.
    ''' The room and goods collections are handed to the form before the controls are filled.
    ''' </summary>
    Public Function Show(ByRef mColPhong As BLFOPhong05.BFOColPhong, ByRef mColHangHoa As BLKVatTu60.BLColVatTu1, ByRef mColDichVu As BLKVatTu60.BLColVatTu1, Optional ByVal mObjPhong As BLFOPhong05.BFOPhong = Nothing, Optional ByRef frmCaption As String = "") As Boolean

        ' A new form is created per call and disposed on every path, so after Show returns the
        ' WithEvents fields still refer to that disposed form's controls until the next call
        ' rebinds them.
        Dim frm As New frmGiaoDichPhong
        Try
            With frm
                ' A blank or whitespace-only caption leaves the form's own title.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                ' The form receives this very object, so setting .mObject.Phong on the next line
                ' changes this object's Phong.
                .mObject = Me
                If Not mObjPhong Is Nothing Then .mObject.Phong = mObjPhong
                .ColHangHoa = mColHangHoa
                .ColDichVu = mColDichVu
                .ColPhong = mColPhong
                ' Binding has to happen before ShowObject, which writes into the bound fields;
                ' unbound fields are Nothing and every write would throw.
                SetControlToObject(frm)
                .CreateHeaderListview()
                .PrepareControls()
                ShowObject()
                ' ShowDialog blocks until the form closes; the outcome is then read from the
                ' form's DialogResult.
                .ShowDialog()
                ' Only OK copies the dialog back into the object. Any other result leaves the
                ' properties as they were; a dialog that cannot be read back returns False.
                If .DialogResult = DialogResult.OK Then
                    Show = TakeObject()
                    ' A room typed in the dialog's number box is marked occupied now that the stay
                    ' is taken.
                    If Show AndAlso mvarPhong.TrangThai = BLFOPhong05.BFOPhong.TypeTrangThaiPhong.Key Then mvarPhong.UpdateTrangThaiPhong(BLFOPhong05.BFOPhong.TypeTrangThaiPhong.Key)
                Else
                    Show = False
                End If
            End With
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            ' Disposes the form if it was created before the failure, then shows the error and
            ' returns False.
            If Not frm Is Nothing Then frm.Dispose()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' mForm is late-bound, so each control is looked up by name at run time; a form lacking one of
    ''' these members raises an error that is shown, and False is returned with the fields before it
    ''' already rebound.
    ''' </summary>
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtNgayThang = CType(mForm.txtNgayThang, TextBox)
            cboPhong = CType(mForm.cboPhong, ComboBox)
            txtSoPhong = CType(mForm.txtSoPhong, TextBox)
            txtNgayDat = CType(mForm.txtNgayDat, TextBox)
            txtNgayTra = CType(mForm.txtNgayTra, TextBox)
            txtDonGia = CType(mForm.txtDonGia, TextBox)
            txtThanhTien = CType(mForm.txtThanhTien, TextBox)
            txtTyLeGiamTru = CType(mForm.txtTyLeGiamTru, TextBox)
            txtSoTienGiam = CType(mForm.txtSoTienGiam, TextBox)
            txtTongSoTien = CType(mForm.txtTongSoTien, TextBox)
            txtGhiChu = CType(mForm.txtGhiChu, TextBox)
            cboNguoiDung = CType(mForm.cboNguoiDung, ComboBox)
            txtCapDo = CType(mForm.txtCapDo, TextBox)
            txtTGTN = CType(mForm.txtTGTN, TextBox)
            lvCacGiaoDichDienThoai = CType(mForm.lvCacGiaoDichDienThoai, ListView)
            lvCacGiaoDichMiniBar = CType(mForm.lvCacGiaoDichMiniBar, ListView)
            lvCacGiaoDichHHDVKhac = CType(mForm.lvCacGiaoDichHHDVKhac, ListView)
            ' cmdOK must be bound for txt_KeyChange and cmdPrint for ShowObject, since both use
            ' them directly.
            cmdOK = CType(mForm.cmdOK, Button)
            cmdCancel = CType(mForm.cmdCancel, Button)

            cmdNone = CType(mForm.cmdNone, Button)
            cmdPrint = CType(mForm.cmdPrint, Button)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the bound controls to blank text, numeric boxes to 0 and the three list views to
    ''' empty, without changing any property of the object; SetControlToObject has to run first.
    ''' </summary>
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtNgayThang.Text = ""
            cboPhong.Text = ""
            txtSoPhong.Text = ""
            txtNgayDat.Text = ""
            txtNgayTra.Text = ""
            txtDonGia.Text = "0"
            txtThanhTien.Text = "0"
            txtTyLeGiamTru.Text = "0"
            txtSoTienGiam.Text = "0"
            txtTongSoTien.Text = "0"
            txtGhiChu.Text = ""
            cboNguoiDung.Text = ""
            txtCapDo.Text = "0"
            txtTGTN.Text = ""

            lvCacGiaoDichDienThoai.Items.Clear()
            lvCacGiaoDichMiniBar.Items.Clear()
            lvCacGiaoDichHHDVKhac.Items.Clear()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills the bound controls from the fields and then the three list views; an error is shown
    ''' and False returned, leaving the controls filled up to the failing step.
    ''' </summary>
    Function ShowObject() As Boolean

        Try
            ' #12:00:00 AM# is the default Date value, the same as the Date.MinValue that Load
            ' stores for a null column, so an unset date shows the current time; IIf returns
            ' Object, which is turned into text with the current culture.
            txtNgayThang.Text = IIf(mvarNgayThang <> #12:00:00 AM#, mvarNgayThang, Date.Now)

            ' FindStringExact returns -1 when no item matches, and SelectedIndex -1 clears the
            ' selection instead of raising.
            cboPhong.SelectedIndex = cboPhong.FindStringExact(mvarPhong.So)
            If Not mvarPhong Is Nothing Then txtSoPhong.Text = mvarPhong.So
            txtNgayDat.Text = IIf(mvarNgayDat <> #12:00:00 AM#, mvarNgayDat, Date.Today)
            ' The check-out box always starts at the current time, not at the stored NgayTra, so
            ' unless the user edits it TakeObject stores the moment the dialog was shown.
            txtNgayTra.Text = Date.Now

            ' The all-# format has no decimal point or group separator, so values are rounded to
            ' whole numbers, e.g. 1250.6 shows as 1251; it renders 0 as an empty string, which is
            ' why zero takes the other IIf branch and shows 0.
            txtDonGia.Text = IIf(mvarDonGia <> 0, mvarDonGia.ToString("##################"), 0)

            txtThanhTien.Text = IIf(mvarThanhTien <> 0, mvarThanhTien.ToString("##################"), 0)

            ' The same format rounds the rate too, so 7.6 shows as 8 and TakeObject reads back 8.
            txtTyLeGiamTru.Text = IIf(mvarTyLeGiamTru <> 0, mvarTyLeGiamTru.ToString("##################"), 0)

            txtSoTienGiam.Text = IIf(mvarSoTienGiam <> 0, mvarSoTienGiam.ToString("##################"), 0)

            txtTongSoTien.Text = IIf(mvarTongSoTien <> 0, mvarTongSoTien.ToString("##################"), 0)

            txtGhiChu.Text = mvarGhiChu
            ' As for the room, a user name not found in the list leaves no selection.
            cboNguoiDung.SelectedIndex = cboNguoiDung.FindStringExact(mvarNguoiDung.UserName)

            txtCapDo.Text = IIf(mvarCapDo <> 0, mvarCapDo.ToString("##################"), 0)

            ' An unset TGTN shows today's date at midnight; TakeObject ignores this box and stamps
            ' the current time instead.
            txtTGTN.Text = IIf(mvarTGTN <> #12:00:00 AM#, mvarTGTN, Date.Today)

            ' The list for CacGiaoDichDienThoai is filled with AddNew False, while the other two
            ' lists pass True.
            ShowCacGiaoDichDienThoai()

            ShowCacGiaoDichMiniBar()

            ShowCacGiaoDichHHDVKhac()

            ' An unsaved record cannot be printed; for a saved one the button keeps whatever state
            ' the form gave it.
            If ID = 0 Then cmdPrint.Enabled = False
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills lvCacGiaoDichDienThoai from CacGiaoDichDienThoai with AddNew False; errors are shown
    ''' rather than raised.
    ''' </summary>
    Public Function ShowCacGiaoDichDienThoai() As Boolean

        Try
            mvarCacGiaoDichDienThoai.ShowToListView(lvCacGiaoDichDienThoai, False)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' The same fill into a ListView chosen by the caller, with AddNew defaulting to True.
    ''' </summary>
    Public Function ShowCacGiaoDichDienThoai(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean

        Try
            mvarCacGiaoDichDienThoai.ShowToListView(Lv, AddNew)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Fills lvCacGiaoDichMiniBar from CacGiaoDichMiniBar with AddNew True; errors are shown rather
    ''' than raised.
    ''' </summary>
    Public Function ShowCacGiaoDichMiniBar() As Boolean

        Try
            mvarCacGiaoDichMiniBar.ShowToListView(lvCacGiaoDichMiniBar, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' The same fill into a caller's ListView, AddNew defaulting to True.
    ''' </summary>
    Public Function ShowCacGiaoDichMiniBar(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean

        Try
            mvarCacGiaoDichMiniBar.ShowToListView(Lv, AddNew)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Fills lvCacGiaoDichHHDVKhac from CacGiaoDichHHDVKhac with AddNew True; errors are shown
    ''' rather than raised.
    ''' </summary>
    Public Function ShowCacGiaoDichHHDVKhac() As Boolean

        Try
            mvarCacGiaoDichHHDVKhac.ShowToListView(lvCacGiaoDichHHDVKhac, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' The same fill into a caller's ListView, AddNew defaulting to True.
    ''' </summary>
    Public Function ShowCacGiaoDichHHDVKhac(ByRef Lv As ListView, Optional ByRef AddNew As Boolean = True) As Boolean

        Try
            mvarCacGiaoDichHHDVKhac.ShowToListView(Lv, AddNew)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Copies the edited boxes into the fields in order; a failed conversion shows the error and
    ''' returns False with the earlier fields already overwritten, e.g. bad check-out text leaves
    ''' the new NgayThang and NgayDat in place. cboPhong, txtSoPhong, cboNguoiDung and txtTGTN are
    ''' not read here.
    ''' </summary>
    Friend Function TakeObject() As Boolean

        Try
            ' CDate parses with the current culture, so the text has to be in a form that culture
            ' accepts; an empty date box throws.
            mvarNgayThang = CDate(txtNgayThang.Text.Trim)
            mvarNgayDat = CDate(txtNgayDat.Text.Trim)
            mvarNgayTra = CDate(txtNgayTra.Text.Trim)
            ' A blank numeric box becomes 0; any other text that is not a number throws.
            mvarDonGia = If(txtDonGia.Text.Trim <> "", CDbl(txtDonGia.Text.Trim), 0)
            mvarThanhTien = If(txtThanhTien.Text.Trim <> "", CDbl(txtThanhTien.Text.Trim), 0)
            mvarTyLeGiamTru = If(txtTyLeGiamTru.Text.Trim <> "", CDbl(txtTyLeGiamTru.Text.Trim), 0)
            mvarSoTienGiam = If(txtSoTienGiam.Text.Trim <> "", CDbl(txtSoTienGiam.Text.Trim), 0)
            mvarTongSoTien = If(txtTongSoTien.Text.Trim <> "", CDbl(txtTongSoTien.Text.Trim), 0)
            mvarGhiChu = txtGhiChu.Text.Trim
            ' CInt rounds a fraction to the nearest whole number, with halves going to the even
            ' neighbour.
            mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            ' TGTN is stamped with the current time on each accepted edit, whatever txtTGTN shows.
            mvarTGTN = Date.Now
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Reads this record by mvarID through the TableName_Load procedure, then loads the room and
    ''' user the row names and the three collections stored under this ID.
    ''' </summary>
    Overloads Overrides Function Load() As Boolean

        Dim oCo As New SqlCommand
        Try

            Dim oDa As SqlDataReader
            Dim strSQL As String

            strSQL = TableName & "_Load"

            oCo.CommandText = strSQL

            oCo.Connection = DBWork
            oCo.Parameters.Add("@mvarID", mvarID)
            oCo.CommandType = CommandType.StoredProcedure

            oDa = oCo.ExecuteReader()

            ' Columns are read by position: 0 ID, 1 Parent, 2 NgayThang, 3 room ID, 4 NgayDat, 5
            ' NgayTra, 6 to 10 the money fields, 11 GhiChu, 12 user ID, 13 CapDo, 14 TGTN. A null
            ' becomes 0, Date.MinValue or an empty string. With no row, all fields keep their
            ' values and the loads below still run with the existing IDs.
            If oDa.Read() Then
                mvarID = IIf(oDa.IsDBNull(0), 0, oDa.GetValue(0))
                mvarParent = IIf(oDa.IsDBNull(1), 0, oDa.GetValue(1))
                mvarNgayThang = IIf(oDa.IsDBNull(2), Date.MinValue, oDa.GetValue(2))
                ' Only the room's ID is set here; its other data come from mvarPhong.Load below.
                mvarPhong.ID = IIf(oDa.IsDBNull(3), 0, oDa.GetValue(3))
                mvarNgayDat = IIf(oDa.IsDBNull(4), Date.MinValue, oDa.GetValue(4))
                mvarNgayTra = IIf(oDa.IsDBNull(5), Date.MinValue, oDa.GetValue(5))
                mvarDonGia = IIf(oDa.IsDBNull(6), 0, oDa.GetValue(6))
                mvarThanhTien = IIf(oDa.IsDBNull(7), 0, oDa.GetValue(7))
                mvarTyLeGiamTru = IIf(oDa.IsDBNull(8), 0, oDa.GetValue(8))
                mvarSoTienGiam = IIf(oDa.IsDBNull(9), 0, oDa.GetValue(9))
                mvarTongSoTien = IIf(oDa.IsDBNull(10), 0, oDa.GetValue(10))
                mvarGhiChu = IIf(oDa.IsDBNull(11), "", oDa.GetValue(11))
                mvarNguoiDung.ID = IIf(oDa.IsDBNull(12), 0, oDa.GetValue(12))
                mvarCapDo = IIf(oDa.IsDBNull(13), 0, oDa.GetValue(13))
                mvarTGTN = IIf(oDa.IsDBNull(14), Date.MinValue, oDa.GetValue(14))
            End If
            oDa.Close()

            ' The room and the user share this object's connection and DataIOMethod before they
            ' load.
            mvarPhong.DBWork = DBWork
            mvarPhong.DataIOMethod = DataIOMethod
            mvarPhong.Load()

            mvarNguoiDung.DBWork = DBWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load()

            ' The override applies only when it has been set; otherwise the collection keeps its
            ' constructor's table.
            If Not TableNameCacGiaoDichDienThoai Is Nothing Then
                mvarCacGiaoDichDienThoai.TableName = TableNameCacGiaoDichDienThoai
            End If
            mvarCacGiaoDichDienThoai.DBWork = DBWork
            ' Children are fetched by the ID just read, so the parent row has to be read before
            ' these calls.
            mvarCacGiaoDichDienThoai.LoadByParent(mvarID)

            If Not TableNameCacGiaoDichMiniBar Is Nothing Then
                mvarCacGiaoDichMiniBar.TableName = TableNameCacGiaoDichMiniBar
            End If
            mvarCacGiaoDichMiniBar.DBWork = DBWork
            mvarCacGiaoDichMiniBar.LoadByParent(mvarID)

            If Not TableNameCacGiaoDichHHDVKhac Is Nothing Then
                mvarCacGiaoDichHHDVKhac.TableName = TableNameCacGiaoDichHHDVKhac
            End If
            mvarCacGiaoDichHHDVKhac.DBWork = DBWork
            mvarCacGiaoDichHHDVKhac.LoadByParent(mvarID)

            oCo = Nothing
            Return True
        Catch ex As Exception
            ' On failure the error is shown and False returned; fields set before the failure stay
            ' changed.
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Access form of Load, using ACCWork and OleDb with the same column order; each nested load
    ''' uses its Access overload.
    ''' </summary>
    Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean

        Dim oCo As New OleDbCommand
        Try

            Dim oDa As OleDbDataReader
            Dim strSQL As String

            strSQL = TableName & "_Load"

            oCo.CommandText = strSQL

            oCo.Connection = ACCWork
            oCo.Parameters.Add("@mvarID", mvarID)
            oCo.CommandType = CommandType.StoredProcedure

            oDa = oCo.ExecuteReader()

            If oDa.Read() Then
                mvarID = IIf(oDa.IsDBNull(0), 0, oDa.GetValue(0))
                mvarParent = IIf(oDa.IsDBNull(1), 0, oDa.GetValue(1))
                mvarNgayThang = IIf(oDa.IsDBNull(2), Date.MinValue, oDa.GetValue(2))
                mvarPhong.ID = IIf(oDa.IsDBNull(3), 0, oDa.GetValue(3))
                mvarNgayDat = IIf(oDa.IsDBNull(4), Date.MinValue, oDa.GetValue(4))
                mvarNgayTra = IIf(oDa.IsDBNull(5), Date.MinValue, oDa.GetValue(5))
                mvarDonGia = IIf(oDa.IsDBNull(6), 0, oDa.GetValue(6))
                mvarThanhTien = IIf(oDa.IsDBNull(7), 0, oDa.GetValue(7))
                mvarTyLeGiamTru = IIf(oDa.IsDBNull(8), 0, oDa.GetValue(8))
                mvarSoTienGiam = IIf(oDa.IsDBNull(9), 0, oDa.GetValue(9))
                mvarTongSoTien = IIf(oDa.IsDBNull(10), 0, oDa.GetValue(10))
                mvarGhiChu = IIf(oDa.IsDBNull(11), "", oDa.GetValue(11))
                mvarNguoiDung.ID = IIf(oDa.IsDBNull(12), 0, oDa.GetValue(12))
                mvarCapDo = IIf(oDa.IsDBNull(13), 0, oDa.GetValue(13))
                mvarTGTN = IIf(oDa.IsDBNull(14), Date.MinValue, oDa.GetValue(14))
            End If
            oDa.Close()

            mvarPhong.ACCWork = ACCWork
            mvarPhong.DataIOMethod = DataIOMethod
            mvarPhong.Load(True)

            mvarNguoiDung.ACCWork = ACCWork
            mvarNguoiDung.DataIOMethod = DataIOMethod
            mvarNguoiDung.Load(True)

            If Not TableNameCacGiaoDichDienThoai Is Nothing Then
                mvarCacGiaoDichDienThoai.TableName = TableNameCacGiaoDichDienThoai
            End If
            mvarCacGiaoDichDienThoai.ACCWork = ACCWork
            mvarCacGiaoDichDienThoai.LoadByParent(mvarID, True)

            If Not TableNameCacGiaoDichMiniBar Is Nothing Then
                mvarCacGiaoDichMiniBar.TableName = TableNameCacGiaoDichMiniBar
            End If
            mvarCacGiaoDichMiniBar.ACCWork = ACCWork
            mvarCacGiaoDichMiniBar.LoadByParent(mvarID, True)

            If Not TableNameCacGiaoDichHHDVKhac Is Nothing Then
                mvarCacGiaoDichHHDVKhac.TableName = TableNameCacGiaoDichHHDVKhac
            End If
            mvarCacGiaoDichHHDVKhac.ACCWork = ACCWork
            mvarCacGiaoDichHHDVKhac.LoadByParent(mvarID, True)

            oCo = Nothing
            Return True
        Catch ex As Exception
            Load = False
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Inserts when mvarID is 0 and updates otherwise, then saves each child with Parent set to the
    ''' resulting ID. It returns True only when the row and every child saved; on an error the
    ''' message is shown and False returned, with the parent row and earlier children already
    ''' written.
    ''' </summary>
    Overloads Overrides Function Save() As Boolean

        Dim oCo As New SqlCommand

        ' Insert hands back the new key through the output @mvarID; update passes the existing key
        ' as input.
        If mvarID = 0 Then
            oCo.CommandText = TableName & "_Insert"
            oCo.Parameters.Add("@mvarID", mvarID)
            oCo.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            oCo.Parameters.Add("@mvarID", mvarID)
            oCo.CommandText = TableName & "_Update"
        End If
        oCo.Connection = DBWork
        oCo.CommandType = CommandType.StoredProcedure

        oCo.Parameters.Add("@mvarParent", mvarParent)
        oCo.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        oCo.Parameters.Add("@mvarPhong", mvarPhong.ID)
        oCo.Parameters.Add("@mvarNgayDat", mvarNgayDat)
        oCo.Parameters.Add("@mvarNgayTra", mvarNgayTra)
        oCo.Parameters.Add("@mvarDonGia", mvarDonGia)
        oCo.Parameters.Add("@mvarThanhTien", mvarThanhTien)
        oCo.Parameters.Add("@mvarTyLeGiamTru", mvarTyLeGiamTru)
        oCo.Parameters.Add("@mvarSoTienGiam", mvarSoTienGiam)
        oCo.Parameters.Add("@mvarTongSoTien", mvarTongSoTien)
        oCo.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        oCo.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        oCo.Parameters.Add("@mvarCapDo", mvarCapDo)
        oCo.Parameters.Add("@mvarTGTN", mvarTGTN)
        Try

            oCo.ExecuteNonQuery()
            ' The output value links children to a newly inserted row, so it has to be read before
            ' the child loops.
            If mvarID = 0 Then mvarID = oCo.Parameters("@mvarID").Value
            Dim objDienThoai As BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai
            ' Every child is re-parented before saving, so children built for a new record, such
            ' as those from Copy, are attached here.
            For Each objDienThoai In mvarCacGiaoDichDienThoai
                objDienThoai.Parent = mvarID
                objDienThoai.Save()
            Next
            Dim objMinibar As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
            For Each objMinibar In mvarCacGiaoDichMiniBar
                objMinibar.Parent = mvarID
                objMinibar.Save()
            Next
            Dim objHanghoa As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
            For Each objHanghoa In mvarCacGiaoDichHHDVKhac
                objHanghoa.Parent = mvarID
                objHanghoa.Save()
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        oCo = Nothing

    End Function

    ''' <summary>
    ''' Access form of Save, using ACCWork and OleDb; children are saved through their Access
    ''' overload.
    ''' </summary>
    Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean

        Dim oCo As New OleDbCommand

        ' The insert query takes no ID and the update takes ID first; OleDb binds parameters by
        ' position, so the order of Add calls must match each saved query's parameter order.
        If mvarID = 0 Then
            oCo.CommandText = TableName & "_Insert"
        Else
            oCo.Parameters.Add("@mvarID", mvarID)
            oCo.CommandText = TableName & "_Update"
        End If
        oCo.Connection = ACCWork
        oCo.CommandType = CommandType.StoredProcedure

        oCo.Parameters.Add("@mvarParent", mvarParent)
        oCo.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        oCo.Parameters.Add("@mvarPhong", mvarPhong.ID)
        oCo.Parameters.Add("@mvarNgayDat", mvarNgayDat)
        oCo.Parameters.Add("@mvarNgayTra", mvarNgayTra)
        oCo.Parameters.Add("@mvarDonGia", mvarDonGia)
        oCo.Parameters.Add("@mvarThanhTien", mvarThanhTien)
        oCo.Parameters.Add("@mvarTyLeGiamTru", mvarTyLeGiamTru)
        oCo.Parameters.Add("@mvarSoTienGiam", mvarSoTienGiam)
        oCo.Parameters.Add("@mvarTongSoTien", mvarTongSoTien)
        oCo.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        oCo.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        oCo.Parameters.Add("@mvarCapDo", mvarCapDo)
        oCo.Parameters.Add("@mvarTGTN", mvarTGTN)
        Try

            oCo.ExecuteNonQuery()

            If mvarID = 0 Then
                ' @@IDENTITY on the same connection returns the last autonumber that connection
                ' produced, which is the row just inserted; if it cannot be read, False is
                ' returned before any child is saved.
                Dim co As New OleDbCommand
                co.Connection = ACCWork
                co.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = CType(co.ExecuteScalar(), Int32)
                    co = Nothing
                Catch ex As Exception
                    co = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If

            Dim objDienThoai As BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai
            For Each objDienThoai In mvarCacGiaoDichDienThoai
                objDienThoai.Parent = mvarID
                objDienThoai.Save(True)
            Next
            Dim objMinibar As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
            For Each objMinibar In mvarCacGiaoDichMiniBar
                objMinibar.Parent = mvarID
                objMinibar.Save(True)
            Next
            Dim objHanghoa As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
            For Each objHanghoa In mvarCacGiaoDichHHDVKhac
                objHanghoa.Parent = mvarID
                objHanghoa.Save(True)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        oCo = Nothing

    End Function

    ''' <summary>
    ''' Enables OK as soon as any listed box holds non-blank text; clearing a box never disables it
    ''' again.
    ''' </summary>
    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.TextChanged, txtNgayDat.TextChanged, _
        txtNgayTra.TextChanged, txtDonGia.TextChanged, txtThanhTien.TextChanged, txtTyLeGiamTru.TextChanged, _
        txtSoTienGiam.TextChanged, txtTongSoTien.TextChanged, txtGhiChu.TextChanged, txtCapDo.TextChanged, txtTGTN.TextChanged

        If sender.text.trim <> "" Then
            cmdOK.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control in tab order by sending a Tab keystroke.
    ''' </summary>
    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNgayThang.KeyDown, txtNgayDat.KeyDown, _
        txtNgayTra.KeyDown, txtDonGia.KeyDown, txtThanhTien.KeyDown, txtTyLeGiamTru.KeyDown, _
        txtSoTienGiam.KeyDown, txtTongSoTien.KeyDown, txtGhiChu.KeyDown, txtCapDo.KeyDown, txtTGTN.KeyDown

        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    ''' <summary>
    ''' sender is late-bound and must expose ReadOnly and BackColor, which the listed TextBoxes do;
    ''' read-only boxes keep their own color.
    ''' </summary>
    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.GotFocus, txtNgayDat.GotFocus, _
        txtNgayTra.GotFocus, txtDonGia.GotFocus, txtThanhTien.GotFocus, txtTyLeGiamTru.GotFocus, _
        txtSoTienGiam.GotFocus, txtTongSoTien.GotFocus, txtGhiChu.GotFocus, txtCapDo.GotFocus, txtTGTN.GotFocus

        If Not sender.ReadOnly Then
            sender.BackColor = Color.Yellow
        End If

    End Sub

    ''' <summary>
    ''' Restores white on leaving; read-only boxes are skipped here as well, so their color is never
    ''' touched.
    ''' </summary>
    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNgayThang.LostFocus, txtNgayDat.LostFocus, _
        txtNgayTra.LostFocus, txtDonGia.LostFocus, txtThanhTien.LostFocus, txtTyLeGiamTru.LostFocus, _
        txtSoTienGiam.LostFocus, txtTongSoTien.LostFocus, txtGhiChu.LostFocus, txtCapDo.LostFocus, txtTGTN.LostFocus

        If Not sender.ReadOnly Then
            sender.BackColor = Color.White
        End If

    End Sub
    ''' <summary>
    ''' Creates an empty room, an empty user and the three collections with their default tables, so
    ''' Load, Save and Show can use them without checking for Nothing; TableName defaults to
    ''' DATA_FOGiaoDichPhong.
    ''' </summary>
    Public Sub New()
        mintCount = mintCount + 1
        mvarPhong = New BLFOPhong05.BFOPhong
        mvarGhiChu = ""

        mvarNguoiDung = New BNH_SECURYTY05.BSNguoiDung
        mvarCacGiaoDichDienThoai = New BLFOGiaoDichDienThoai.BFOColGiaoDichDienThoai
        ' Both goods collections use the same TableNameHangHoa.
        mvarCacGiaoDichMiniBar = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1("DATA_FOGiaoDichHangHoaMiniBar")
        mvarCacGiaoDichMiniBar.TableNameHangHoa = "DMUC_CHHangHoaDichVu"
        mvarCacGiaoDichHHDVKhac = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1("DATA_GiaoDichHangHoaDichVuKhac")
        mvarCacGiaoDichHHDVKhac.TableNameHangHoa = "DMUC_CHHangHoaDichVu"
        TableName = "DATA_FOGiaoDichPhong"
    End Sub
    ''' <summary>
    ''' Works like the parameterless constructor but leaves TableName equal to Table;
    ''' TableNameHangHoa of the two goods collections is not set here.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mintCount = mintCount + 1
        mvarPhong = New BLFOPhong05.BFOPhong
        mvarGhiChu = ""

        mvarNguoiDung = New BNH_SECURYTY05.BSNguoiDung
        mvarCacGiaoDichDienThoai = New BLFOGiaoDichDienThoai.BFOColGiaoDichDienThoai
        mvarCacGiaoDichMiniBar = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1("DATA_FOGiaoDichHangHoaMiniBar")
        mvarCacGiaoDichHHDVKhac = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1("DATA_GiaoDichHangHoaDichVuKhac")
        TableName = "DATA_FOGiaoDichPhong"
        TableName = Table
    End Sub
    ''' <summary>
    ''' A keystroke for which mLib.IsNumber returns False is discarded by setting Handled, so the
    ''' money boxes and txtCapDo receive only what it accepts; the date and note boxes are not
    ''' filtered.
    ''' </summary>
    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDonGia.KeyPress, _
        txtThanhTien.KeyPress, txtTyLeGiamTru.KeyPress, txtSoTienGiam.KeyPress, txtTongSoTien.KeyPress, txtCapDo.KeyPress
        If Not mLib.IsNumber(e) Then
            e.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' Given a ListView, appends a new row; given a ListViewItem, rewrites that row in place.
    ''' Either way Tag holds this object so that a selected row leads back to it. The column order
    ''' is room number, check-in, check-out, TongSoTien.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean

        Try
            Dim Lvs As ListView
            Dim ItemLv As ListViewItem
            Dim i As Integer

            If TypeOf Lv Is ListView Then
                Lvs = Lv
                ' Items.Add creates one subitem for the text and the loop adds one per column,
                ' e.g. 4 columns give 5 subitems, so the indexes 1 to 3 used below exist.
                ItemLv = Lvs.Items.Add("")
                For i = 1 To Lvs.Columns.Count
                    ItemLv.SubItems.Add("")
                Next
            Else
                ' An existing item must already have the subitems its column count needs;
                ' otherwise the write throws and the error is shown.
                ItemLv = Lv
                Lvs = ItemLv.ListView
            End If
            With ItemLv
                .Tag = Me
                ' The column count decides how many fields are written. A list with no
                ' columns gets no text.
                Select Case Lvs.Columns.Count
                    Case 1
                        .Text = mvarPhong.So

                    Case 2
                        .Text = mvarPhong.So
                        .SubItems.Item(1).Text = mvarNgayDat

                    Case 3
                        .Text = mvarPhong.So
                        .SubItems.Item(1).Text = mvarNgayDat
                        ' An unset check-out, the default Date, leaves the column blank.
                        If mvarNgayTra <> Nothing Then .SubItems.Item(2).Text = mvarNgayTra

                    ' Columns past the fourth stay blank.
                    Case Is >= 4

                        .Text = mvarPhong.So
                        .SubItems.Item(1).Text = mvarNgayDat
                        If mvarNgayTra <> Nothing Then .SubItems.Item(2).Text = mvarNgayTra
                        .SubItems.Item(3).Text = mvarTongSoTien
                End Select
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Rewrites the row at index nPos, or the item passed in, with the same layout; unlike the
    ''' other overload it writes check-out even when unset, and an nPos outside the list throws and
    ''' is shown.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean

        Try
            Dim Lvs As ListView
            Dim ItemLv As ListViewItem

            If TypeOf Lv Is ListView Then
                Lvs = Lv
                ItemLv = Lvs.Items(nPos)
            Else
                ItemLv = Lv
                Lvs = ItemLv.ListView
            End If
            With ItemLv
                .Tag = Me
                Select Case Lvs.Columns.Count
                    Case 1
                        .Text = mvarPhong.So
                    Case 2
                        .Text = mvarPhong.So
                        .SubItems.Item(1).Text = mvarNgayDat
                    Case 3
                        .Text = mvarPhong.So
                        .SubItems.Item(1).Text = mvarNgayDat
                        .SubItems.Item(2).Text = mvarNgayTra
                    Case Is >= 4
                        .Text = mvarPhong.So
                        .SubItems.Item(1).Text = mvarNgayDat
                        .SubItems.Item(2).Text = mvarNgayTra
                        .SubItems.Item(3).Text = mvarTongSoTien

                End Select
            End With
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Returns a separate stay with copies of its charges, all with ID 0, so that a later Save writes
    ''' them as new rows and the original keeps its own; saves at once when IsSave is set.
    ''' </summary>
    Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOGiaoDichPhong
        Dim mCopy As BFOGiaoDichPhong
        Try
            mCopy = New BFOGiaoDichPhong
            ' MemberwiseClone copies fields shallowly: the copy shares mvarPhong, mvarNguoiDung
            ' and the bound control references with this object, and no constructor runs.
            mCopy = CType(Me.MemberwiseClone(), BFOGiaoDichPhong)
            ' ID 0 makes Save take the _Insert path. Copied children with ID 0 and Parent 0 are given
            ' the new stay's key as Parent when Save runs.
            mCopy.ID = 0
            ' Fresh collections replace the shared references so that adding copies never changes
            ' this object's lists; table names are carried over.
            mCopy.CacGiaoDichDienThoai = New BLFOGiaoDichDienThoai.BFOColGiaoDichDienThoai With {.TableName = mvarCacGiaoDichDienThoai.TableName}
            mCopy.CacGiaoDichMiniBar = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1(mvarCacGiaoDichMiniBar.TableName) With {.TableNameHangHoa = mvarCacGiaoDichMiniBar.TableNameHangHoa}
            mCopy.CacGiaoDichHHDVKhac = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1(mvarCacGiaoDichHHDVKhac.TableName) With {.TableNameHangHoa = mvarCacGiaoDichHHDVKhac.TableNameHangHoa}
            For Each objDienThoai As BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai In mvarCacGiaoDichDienThoai
                Dim objCopy As BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai = objDienThoai.Copy()
                objCopy.Parent = 0
                mCopy.CacGiaoDichDienThoai.Add(objCopy)
            Next
            For Each objMinibar As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 In mvarCacGiaoDichMiniBar
                Dim objCopy As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 = objMinibar.Copy()
                objCopy.Parent = 0
                mCopy.CacGiaoDichMiniBar.Add(objCopy)
            Next
            For Each objHanghoa As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 In mvarCacGiaoDichHHDVKhac
                Dim objCopy As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 = objHanghoa.Copy()
                objCopy.Parent = 0
                mCopy.CacGiaoDichHHDVKhac.Add(objCopy)
            Next

            ' The copy is saved to SQL unless IsAccess is set; without IsSave it exists only in
            ' memory.
            If IsSave Then
                If Not IsAccess Then
                    mCopy.Save()
                Else
                    mCopy.Save(True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' After an error the copy is returned as far as it was built, or Nothing if cloning itself
        ' failed.
        Return mCopy
    End Function
    Overloads Overrides Function Delete() As Boolean

        ' An unsaved record has nothing stored, so True is returned without touching the database.
        If mvarID = 0 Then Return True
        Dim oCo As New SqlCommand

        'Delete child objects first

        Dim objDienThoai As BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai
        ' Exit For makes each loop run at most once: the first child issues a single by-parent
        ' delete for its collection, and an empty collection issues none. The results of these
        ' deletes are not checked.
        For Each objDienThoai In mvarCacGiaoDichDienThoai
            objDienThoai.DeleteByParent()
            Exit For
        Next
        Dim objMinibar As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
        For Each objMinibar In mvarCacGiaoDichMiniBar
            objMinibar.DeleteByParent()
            Exit For
        Next
        Dim objHanghoa As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
        For Each objHanghoa In mvarCacGiaoDichHHDVKhac
            objHanghoa.DeleteByParent()
            Exit For
        Next
        'then delete the object
        oCo = New SqlCommand
        ' The parent row goes last, after its children; on failure the error is shown and False
        ' returned.
        oCo.CommandText = TableName & "_Delete"
        oCo.Connection = DBWork
        oCo.CommandType = CommandType.StoredProcedure
        oCo.Parameters.Add("@mvarID", mvarID)
        Try
            oCo.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        oCo = Nothing

    End Function

    ''' <summary>
    ''' Access form of Delete, same order, with each by-parent delete using its Access overload.
    ''' </summary>
    Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean

        If mvarID = 0 Then Return True
        Dim oCo As New OleDbCommand

        'Delete child objects first

        Dim objDienThoai As BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai
        For Each objDienThoai In mvarCacGiaoDichDienThoai
            objDienThoai.DeleteByParent(True)
            Exit For
        Next
        Dim objMinibar As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
        For Each objMinibar In mvarCacGiaoDichMiniBar
            objMinibar.DeleteByParent(True)
            Exit For
        Next
        Dim objHanghoa As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1
        For Each objHanghoa In mvarCacGiaoDichHHDVKhac
            objHanghoa.DeleteByParent(True)
            Exit For
        Next
        'then delete the object
        oCo = New OleDbCommand
        oCo.CommandText = TableName & "_Delete"
        oCo.Connection = ACCWork
        oCo.CommandType = CommandType.StoredProcedure
        oCo.Parameters.Add("@mvarID", mvarID)
        Try
            oCo.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        oCo = Nothing

    End Function

    ''' <summary>
    ''' Deletes through TableName_Delete_ByParent using this object's Parent value, not its ID; the
    ''' ID-0 check still skips an unsaved object even when Parent is set.
    ''' </summary>
    Overloads Function DeleteByParent() As Boolean

        If mvarID = 0 Then Return True
        Dim oCo As New SqlCommand

        oCo = New SqlCommand
        oCo.CommandText = TableName & "_Delete_ByParent"
        oCo.Connection = DBWork
        oCo.CommandType = CommandType.StoredProcedure
        oCo.Parameters.Add("@mvarParent", mvarParent)

        Try
            oCo.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        oCo = Nothing

    End Function

    ''' <summary>
    ''' Access form of DeleteByParent with the same rule.
    ''' </summary>
    Overloads Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean

        If mvarID = 0 Then Return True
        Dim oCo As New OleDbCommand

        oCo = New OleDbCommand
        oCo.CommandText = TableName & "_Delete_ByParent"
        oCo.Connection = ACCWork
        oCo.CommandType = CommandType.StoredProcedure
        oCo.Parameters.Add("@mvarParent", mvarParent)

        Try
            oCo.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        oCo = Nothing

    End Function
    ''' <summary>
    ''' Room charge is whole days between check-in and check-out times DonGia; a stay shorter than
    ''' a day is charged as one unit (DonViTinh).
    ''' </summary>
    Function TinhTienPhong() As Double
        On Error Resume Next

        ' Only whole days count: check-in at 14:00 and check-out at 12:00 three days later is 2
        ' days 22 hours, charged 2 × DonGia, so a DonGia of 500000 gives 1000000.
        Dim tsLuuTru As TimeSpan = mvarNgayTra.Subtract(mvarNgayDat)
        ' A span under 24 hours, or a negative one down to minus a day, has Days 0 and falls back
        ' to DonViTinh.
        If tsLuuTru.Days = 0 Then
            tsLuuTru = mvarDonViTinh
        End If

        Return tsLuuTru.Days * mvarDonGia
    End Function
    ReadOnly Property SoNgayThue() As Byte
        Get
            ' Uses the same whole-day count as TinhTienPhong, but a span with 0 whole days counts
            ' as 1, e.g. 10 hours gives 1 and 49 hours gives 2. The result is a Byte, so only
            ' counts from 0 to 255 fit.
            Dim tsLuuTru As TimeSpan = mvarNgayTra.Subtract(mvarNgayDat)
            If tsLuuTru.Days = 0 Then
                tsLuuTru = New TimeSpan(24, 0, 0)
            End If
            mvarSoNgayThue = tsLuuTru.Days
            Return mvarSoNgayThue
        End Get
    End Property
End Class
