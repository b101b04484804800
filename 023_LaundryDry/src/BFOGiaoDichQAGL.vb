Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class BFOGiaoDichQAGL
    Inherits BLData60.BNHBaseDataClass
    '---------------------------------------------------------------------------------
    '---------------------------------------------------------------------------------
    'si dung de kiem tra xem co bao nhieu doi tuong duoc tao ra
    Private Shared mintCount As Integer
    'bien dem
    Private Shared mvarCountMe As Integer
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDichQAGL.
    'Dung lam gi
    '    Dung de tu giao dich len cac truong cua giao dich
    'Trang thai cua doi tuong
    '    Dang hoan tat
    'Ten Bien    Tac dung
    'mvarCount    Dung để đếm tổng số Record  khi Load dữ liệu
    'mvarCountMe    Cot thu tu tu dong tang
    'mvarReportFileName    Ten file de xem bao cao lien quan den giao dich
    'mvarStatus    Trang thai cua giao dich
    Private mvarReportFileName As String
    Private mvarStatus As BFOGiaoDichQAGL.TypeStatusGiaoDich
    'cho phep xac nhan bill free cho guest
    Private mvarFreeCharge As Boolean

    Public Enum TypeStatusCharge
        Charge = 0
        FreeCharge = 1
    End Enum

    Public ReadOnly Property Count() As Integer
        Get
            Return mvarCountMe
        End Get
    End Property

    Public Property FreeCharge() As Boolean
        Get
            Return mvarFreeCharge
        End Get
        Set(ByVal Value As Boolean)
            mvarFreeCharge = Value
        End Set
    End Property

    Public Enum TypeStatusGiaoDich
        StatusOK = 0
        StatusNotOK = 1
    End Enum

    Public Property Status() As BFOGiaoDichQAGL.TypeStatusGiaoDich
        Get
            Status = mvarStatus
        End Get
        Set(ByVal Value As BFOGiaoDichQAGL.TypeStatusGiaoDich)
            mvarStatus = Value
        End Set
    End Property

    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    '-----------------------------------------
    '  DECLARE CONTROLS
    '-----------------------------------------
    Private WithEvents cmdOK As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents cmdNone As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Private WithEvents txtNgayThang As System.Windows.Forms.TextBox

    Private WithEvents txtSo As System.Windows.Forms.TextBox

    Private WithEvents txtThanhTien As System.Windows.Forms.TextBox

    Private WithEvents txtTyLeGiamTru As System.Windows.Forms.TextBox

    Private WithEvents txtSoTienGiamTru As System.Windows.Forms.TextBox

    Private WithEvents txtTongSoTien As System.Windows.Forms.TextBox
    ' Week 222 *
    Private WithEvents txtTongVND As System.Windows.Forms.TextBox
    Private WithEvents txtGhiChu As System.Windows.Forms.TextBox
    Private WithEvents txtNguoiDung As System.Windows.Forms.TextBox
    Private WithEvents txtCapDo As System.Windows.Forms.TextBox

    Private WithEvents txtTGTN As System.Windows.Forms.TextBox
    Private WithEvents txtRoomNo As System.Windows.Forms.TextBox      'Lay gia tri phong cap nhat vao bang giao dich
    Private WithEvents cboGuets As System.Windows.Forms.ComboBox
    Private WithEvents txtServicesCharge As System.Windows.Forms.TextBox
    Private WithEvents txtVATCharge As System.Windows.Forms.TextBox
    Private WithEvents lvColChiTiet As System.Windows.Forms.ListView    'cho phep dang chuoi tren moi mat hang
    Private WithEvents chkFreeCharge As System.Windows.Forms.CheckBox
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarNgayThang As Date = #12/30/1899#
    Private mvarSo As String = ""
    Private mvarThanhTien As Double
    Private mvarTyLeGiamTru As Double
    Private mvarSoTienGiamTru As Double
    Private mvarTongSoTien As Double
    Private mvarGhiChu As String = ""
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    Private mvarCapDo As Integer
    Private mvarTGTN As Date = #12/30/1899#
    Private mvarGuest As BFOGuest05.BFOGuest
    Private mvarColChiTiet As BFOColChiTietGiaoDichQAGL

    Private mvarTableNameColChiTiet As String
    Private mvarServicesCharge As Double
    Private mvarVATCharge As Double
    'Truong de xem nhung giao dich nay da duoc Tu Dong dua vao bang ke phong khong
    '0 : chua chuyen
    '1 : da thuc hien
    Private mvarNightAuditorRun As Integer
    Private mvarTongVND As Double
    Public Property TongVND() As Double
        Get
            TongVND = mvarTongVND
        End Get
        Set(ByVal Value As Double)
            mvarTongVND = Value
        End Set
    End Property

    Public Enum TypeTagNightAuditor
        NotRun = 0
        Runned = 1
    End Enum

    ''' <summary>
    ''' Stored as 0 (NotRun) or 1 (Runned) and written through on every Save.
    ''' </summary>
    Public Property NightAuditorRun() As BFOGiaoDichQAGL.TypeTagNightAuditor
        Get
            NightAuditorRun = mvarNightAuditorRun
        End Get
        Set(ByVal Value As BFOGiaoDichQAGL.TypeTagNightAuditor)
            mvarNightAuditorRun = Value
        End Set
    End Property
    Public Property ServicesCharge() As Double
        Get
            ServicesCharge = mvarServicesCharge
        End Get
        Set(ByVal Value As Double)
            mvarServicesCharge = Value
        End Set
    End Property
    Public Property VATCharge() As Double
        Get
            VATCharge = mvarVATCharge
        End Get
        Set(ByVal Value As Double)
            mvarVATCharge = Value
        End Set
    End Property
    Public Property Guest() As BFOGuest05.BFOGuest
        Get
            Guest = mvarGuest
        End Get
        Set(ByVal Value As BFOGuest05.BFOGuest)
            mvarGuest = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: ID
    'Tac dung: Thuoc tinh de bao cho phep dinh nghia dinh dang cua ma phong 
    '          va tra ve doi tuong 
    'Ngay tao: 01/11/06
    'Ngay sua: Chưa dung den
    '-----------------------------------------------------------------------------------------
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
    '----------------------------------------------------------------------------------------
    'Ten bien: NgayThang
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    ? Chi ra ngay thang giao dich mua, ban hoac mua hang
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property NgayThang() As Date
        Get
            NgayThang = mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: So
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    Tu dong tao ra 1 so thu tu cho giao dich dua tren MAS_SoChungTu
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property So() As String
        Get
            So = mvarSo
        End Get
        Set(ByVal Value As String)
            mvarSo = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: ThanhTien
    'Tac dung: Hien thi tong so tien cua giao dich sau khi cong tru tat ca cac yeu to
    'Ngay tao: 06/04/07
    'Ngay sua: Chua dung
    '-----------------------------------------------------------------------------------------
    Public Property ThanhTien() As Double
        Get
            ThanhTien = mvarThanhTien
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: TyLeGiamTru
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    ? Chi ra ty le giam tru tren don hang giao dich
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property TyLeGiamTru() As Double
        Get
            TyLeGiamTru = mvarTyLeGiamTru
        End Get
        Set(ByVal Value As Double)
            mvarTyLeGiamTru = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: SoTienGiamTru
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    ? Chi ra So tien bi giam tru thanh tien tren don hang
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property SoTienGiamTru() As Double
        Get
            SoTienGiamTru = mvarSoTienGiamTru
        End Get
        Set(ByVal Value As Double)
            mvarSoTienGiamTru = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: TongSoTien
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    ? Chi ra tong so tien thanh tien cua sau khi tru giam gia (neu co)
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property TongSoTien() As Double
        Get
            TongSoTien = mvarTongSoTien
        End Get
        Set(ByVal Value As Double)
            mvarTongSoTien = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: GhiChu
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    ? Chi ra chu thich giao dich
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property GhiChu() As String
        Get
            GhiChu = mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: NguoiDung
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    ? Tao ra doi tuong nguoi dung
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: CapDo
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    ? Chi ra Cap do giao dich quan ao
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property CapDo() As Integer
        Get
            CapDo = mvarCapDo
        End Get
        Set(ByVal Value As Integer)
            mvarCapDo = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: TGTN
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property TGTN() As Date
        Get
            TGTN = mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: ColChiTiet
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    Dung de tao cac chi tiet cua giao dich
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property ColChiTiet() As BFOColChiTietGiaoDichQAGL
        Get
            ColChiTiet = mvarColChiTiet
        End Get
        Set(ByVal Value As BFOColChiTietGiaoDichQAGL)
            mvarColChiTiet = Value
        End Set
    End Property
    '----------------------------------------------------------------------------------------
    'Ten bien: TableNameColChiTiet
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    Dung de tao cac chi tiet cua giao dich
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Property TableNameColChiTiet() As String
        Get
            TableNameColChiTiet = mvarTableNameColChiTiet
        End Get
        Set(ByVal Value As String)
            mvarTableNameColChiTiet = Value
        End Set
    End Property
    'Show() 
    'cho phep show form nhap lieu
    Public Overridable Function Show(ByRef mColHangHoa As BHSKPColQuanAoGiatLa, Optional ByRef mObjInHouse As Object = Nothing, Optional ByRef frmCaption As String = "", Optional ByRef bIsMustInputDetails As Boolean = True) As Boolean
        Dim mFrm As frmGiaoDichQAGL
        mFrm = New frmGiaoDichQAGL

        Try
            With mFrm
                'set caption
                If Trim(frmCaption) <> "" Then .Text = frmCaption 'ex Giao Dich Quan Ao Giat La
                .mObject = Me
                .IsMustInputDetails = bIsMustInputDetails
                .ColHangHoa = mColHangHoa
                If Not mObjInHouse Is Nothing Then
                    .ObjectParent = CType(mObjInHouse, BFOInHouseRoom05.BFOInHouseMini)
                    .mObject.Parent = mObjInHouse.ID 'phong
                    .mObject.Guest.ID = mObjInHouse.GuestID 'khach
                End If
                ' The form controls must be captured before ShowObject, because ShowObject writes
                ' straight into them.
                SetControlToObject(mFrm)
                'create the header
                .CreateHeaderListview()
                .PrepareGrid()
                .PrepareControls()
                'STEP: Show Object on  Form
                Me.ShowObject()
                .ShowColChiTiet()
                .SetStatusControls()
                'Show form
                .ShowDialog()
                If .DialogResult = System.Windows.Forms.DialogResult.OK Then
                    Show = True
                End If
                .Dispose()
            End With
            mFrm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    ''----------------------------------------------------------------------------------------
    'Ten bien: SetControlToObject
    'Tac dung: Map du lieu vao cac controls tren form vao cac doi tuong tuong ung 
    'Ngay tao: 01/11/06
    'Ngay sua: Chua dung den
    '-----------------------------------------------------------------------------------------
    Protected Friend Function SetControlToObject(ByRef mForm As Object) As Boolean
        Try
            txtNgayThang = mForm.txtNgayThang
            txtSo = mForm.txtSo

            txtThanhTien = mForm.txtThanhTien

            txtTyLeGiamTru = mForm.txtTyLeGiamTru

            txtSoTienGiamTru = mForm.txtSoTienGiamTru

            txtTongSoTien = mForm.txtTongSoTien
            txtTongVND = mForm.txtTongVND
            txtGhiChu = mForm.txtGhiChu
            txtNguoiDung = mForm.txtNguoiDung
            txtCapDo = mForm.txtCapDo

            txtTGTN = mForm.txtTGTN
            lvColChiTiet = mForm.lvColChiTiet
            txtRoomNo = mForm.txtRoomNo
            cboGuets = mForm.cboGuets
            chkFreeCharge = mForm.chkFreeCharge
            txtServicesCharge = mForm.txtServicesCharge
            txtVATCharge = mForm.txtVATCharge
            cmdOK = mForm.cmdOK
            cmdCancel = mForm.cmdCancel
            cmdNone = mForm.cmdNone
            cmdPrint = mForm.cmdPrint

            SetControlToObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            SetControlToObject = False
        End Try
    End Function

    '----------------------------------------------------------------------------------------
    'Ten bien: ResetControls
    'Tac dung: Khoi tao va reset du lieu vao cac doi tuong dieu khien tuong ung tren form
    'Ngay tao: 01/11/06
    'Ngay sua: Chua dung den
    '-----------------------------------------------------------------------------------------
    Protected Friend Function ResetControls(ByRef mForm As Object) As Boolean
        Try
            txtNgayThang.Text = ""
            txtSo.Text = ""

            txtThanhTien.Text = "0"

            txtTyLeGiamTru.Text = "0"

            txtSoTienGiamTru.Text = "0"

            txtTongSoTien.Text = "0"
            txtGhiChu.Text = ""
            txtNguoiDung.Text = "0"
            txtCapDo.Text = "0"
            txtTGTN.Text = ""
            txtRoomNo.Text = ""
            cboGuets.Text = ""
            txtServicesCharge.Text = "0"
            txtVATCharge.Text = "0"
            chkFreeCharge.Checked = False
            ResetControls = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControls = False
        End Try
    End Function

    '----------------------------------------------------------------------------------------
    'Ten ham: ShowObject
    'Tac dung: Show Object to Form control
    'Ngay tao: 01/11/06
    'Ngay sua: Chua dung den
    '-----------------------------------------------------------------------------------------
    Friend Function ShowObject() As Boolean
        Try
            ' 12/30/1899 marks an unset date. For that value the box shows today instead.
            txtNgayThang.Text = IIf(mvarNgayThang <> #12/30/1899#, mvarNgayThang, Today)
            txtSo.Text = mvarSo
            If mvarParent <> 0 Then
                txtRoomNo.Text = BFOInHouseRoom05.BFOInHouseRoom.GetRoomNumber(DBWork, mvarParent)
            Else
                txtRoomNo.Text = ""
            End If
            ' Non-zero amounts are shown with thousands separators and two decimals, for example
            ' 1234567.5 as "1,234,567.50". Zero is shown as a bare "0".
            txtThanhTien.Text = IIf(mvarThanhTien <> 0, mvarThanhTien.ToString(FORMAT_NUMBER), 0)
            txtTyLeGiamTru.Text = IIf(mvarTyLeGiamTru <> 0, mvarTyLeGiamTru.ToString(FORMAT_NUMBER), 0)
            txtSoTienGiamTru.Text = IIf(mvarSoTienGiamTru <> 0, mvarSoTienGiamTru.ToString(FORMAT_NUMBER), 0)
            txtTongSoTien.Text = IIf(mvarTongSoTien <> 0, mvarTongSoTien.ToString(FORMAT_NUMBER), 0)
            txtTongVND.Text = IIf(mvarTongVND <> 0, mvarTongVND.ToString(FORMAT_NUMBER), 0)
            txtGhiChu.Text = mvarGhiChu
            ' The level is an integer but is shown with two decimals, for example 3 as "3.00".
            ' TakeObject reads it back with CInt.
            txtCapDo.Text = IIf(mvarCapDo <> 0, mvarCapDo.ToString(FORMAT_NUMBER), 0)
            ' A set entry time is shown as MM/dd/yyyy only, so its time of day is not on the form.
            txtTGTN.Text = IIf(mvarTGTN <> #12/30/1899#, mvarTGTN.ToString("MM/dd/yyyy"), Today)
            txtServicesCharge.Text = IIf(mvarServicesCharge <> 0, mvarServicesCharge.ToString(FORMAT_NUMBER), 0)
            txtVATCharge.Text = IIf(mvarVATCharge <> 0, mvarVATCharge.ToString(FORMAT_NUMBER), 0)
            chkFreeCharge.Checked = mvarFreeCharge
            ShowColChiTiet()
            ' An unsaved charge (ID 0) has no stored record, so printing is turned off until it is
            ' saved.
            If ID = 0 Then cmdPrint.Enabled = False
            ShowObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ShowObject = False
        End Try
    End Function

    '----------------------------------------------------------------------------------------
    'Ten ham: ShowColChiTiet
    'Tac dung: Show ColChitiet to listview (lay theo mvarID)
    'Ngay tao: 15/02/07
    'Ngay sua: Chua dung den
    '-----------------------------------------------------------------------------------------
    Public Function ShowColChiTiet() As Boolean
        Try
            ' Refills the form's line-item list, passing True for AddNew.
            mvarColChiTiet.ShowToListView(lvColChiTiet, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Shows the line items in any given ListView, for example a list on another form.
    ''' </summary>
    Public Function ShowColChiTiet(ByRef Lv As System.Windows.Forms.ListView, Optional ByRef AddNew As Boolean = True) As Boolean
        Try
            mvarColChiTiet.ShowToListView(Lv, AddNew)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '----------------------------------------------------------------------------------------
    'Ten ham: TakeObject
    'Tac dung: Map cac gia tri cua controls tren form vao cac doi tuong tuong ung.
    '         Tuc la lay gia tri cua cac control dang chua du lieu dua vao cac doi tuong
    '         dung de luu vao CSDL
    'Ngay tao: 01/11/06
    'Ngay sua: Chua dung den
    '-----------------------------------------------------------------------------------------
    Friend Function TakeObject() As Boolean
        Try

            If txtNgayThang.Text.Trim <> "" Then ' Week 222
                mvarNgayThang = CDate(txtNgayThang.Text.Trim)
                ' A date typed without a time of day gets the current time added. For example, a
                ' date-only entry made at 14:05:09 is stored as that day at 14:05:09, which keeps
                ' charges on the same day in entry order. An empty box stores the 12/30/1899 value
                ' that ShowObject treats as unset.
                If mvarNgayThang.Hour = 0 And _
                 mvarNgayThang.Minute = 0 And _
                 mvarNgayThang.Second = 0 Then
                    mvarNgayThang = mvarNgayThang.AddHours(Now.Hour)
                    mvarNgayThang = mvarNgayThang.AddMinutes(Now.Minute)
                    mvarNgayThang = mvarNgayThang.AddSeconds(Now.Second)
                End If
            Else
                mvarNgayThang = #12/30/1899#
            End If
            ' Amounts are parsed from the same text ShowObject formats, so "1,234.50" has to
            ' convert with the current culture's separators.
            mvarSo = IIf(txtSo.Text.Trim <> "", txtSo.Text.Trim, "")
            'Thuc hien tra ve thanh tien hay tong so tien
            mvarThanhTien = If(txtThanhTien.Text.Trim <> "", CDbl(txtThanhTien.Text.Trim), 0)
            mvarTyLeGiamTru = If(txtTyLeGiamTru.Text.Trim <> "", CDbl(txtTyLeGiamTru.Text.Trim), 0)
            mvarSoTienGiamTru = If(txtSoTienGiamTru.Text.Trim <> "", CDbl(txtSoTienGiamTru.Text.Trim), 0)
            mvarTongSoTien = If(txtTongSoTien.Text.Trim <> "", CDbl(txtTongSoTien.Text.Trim), 0)
            mvarTongVND = If(txtTongVND.Text.Trim <> "", CDbl(txtTongVND.Text.Trim), 0)
            mvarGhiChu = txtGhiChu.Text.Trim
            mvarCapDo = If(txtCapDo.Text.Trim <> "", CInt(txtCapDo.Text.Trim), 0)
            ' The entry time is always reset to the local clock on every take, whatever the form
            ' shows.
            mvarTGTN = Date.Now
            mvarServicesCharge = If(txtServicesCharge.Text.Trim <> "", CDbl(txtServicesCharge.Text.Trim), 0)
            mvarVATCharge = If(txtVATCharge.Text.Trim <> "", CDbl(txtVATCharge.Text.Trim), 0)
            ' The free-of-charge flag is taken as is. No amount is cleared here when it is set.
            mvarFreeCharge = chkFreeCharge.Checked


            TakeObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '----------------------------------------------------------------------------------------
    'Ten ham: GetObject
    'Tac dung: Truy xuat tung mau tin theo tung dong cua bang ghi trong CSDL. 
    'Ngay tao: 01/11/06
    'Ngay sua: Chua dung den
    '-----------------------------------------------------------------------------------------
    Private Function GetObject(ByRef myReader As System.Data.OleDb.OleDbDataReader, ByRef IsAccess As Boolean) As Boolean
        Try
            ' Column positions 0 to 18 must match the column order returned by the _Load
            ' procedure. A null column becomes 0, an empty string, False or 1/1/1900. If no row
            ' comes back, every field keeps its earlier value and the child loads still run with
            ' the current IDs.
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), ZENLETEC_MIN_DATE, myReader.GetValue(2))
                mvarSo = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))

                mvarThanhTien = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))

                mvarTyLeGiamTru = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))

                mvarSoTienGiamTru = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))

                mvarTongSoTien = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))

                mvarGhiChu = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))

                mvarNguoiDung.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))

                mvarTGTN = IIf(myReader.IsDBNull(11), ZENLETEC_MIN_DATE, myReader.GetValue(11))
                mvarGuest.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarFreeCharge = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
                mvarStatus = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarServicesCharge = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarVATCharge = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarNightAuditorRun = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))


                mvarTongVND = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
            End If
            myReader.Close()
            mvarNguoiDung.ACCWork = Me.ACCWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod

            ' The reader is closed before the user, guest and line items load, because each of
            ' them runs its own command on the same connection and an open reader would block
            ' that.
            mvarNguoiDung.Load(True)
            mvarGuest.ACCWork = Me.ACCWork
            mvarGuest.DataIOMethod = Me.DataIOMethod

            mvarGuest.Load(True)
            If Not TableNameColChiTiet Is Nothing Then mvarColChiTiet.TableName = TableNameColChiTiet

            mvarColChiTiet.ACCWork = Me.ACCWork

            mvarColChiTiet.LoadByParent(mvarID, True)

            GetObject = True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function GetObject(ByRef myReader As System.Data.SqlClient.SqlDataReader) As Boolean
        Try
            ' Column positions 0 to 18 must match the column order returned by the _Load
            ' procedure. A null column becomes 0, an empty string, False or 1/1/1900. If no row
            ' comes back, every field keeps its earlier value and the child loads still run with
            ' the current IDs.
            If myReader.Read Then
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarNgayThang = IIf(myReader.IsDBNull(2), ZENLETEC_MIN_DATE, myReader.GetValue(2))
                mvarSo = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))

                mvarThanhTien = IIf(myReader.IsDBNull(4), 0, myReader.GetValue(4))

                mvarTyLeGiamTru = IIf(myReader.IsDBNull(5), 0, myReader.GetValue(5))

                mvarSoTienGiamTru = IIf(myReader.IsDBNull(6), 0, myReader.GetValue(6))

                mvarTongSoTien = IIf(myReader.IsDBNull(7), 0, myReader.GetValue(7))

                mvarGhiChu = IIf(myReader.IsDBNull(8), "", myReader.GetValue(8))

                mvarNguoiDung.ID = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCapDo = IIf(myReader.IsDBNull(10), 0, myReader.GetValue(10))

                mvarTGTN = IIf(myReader.IsDBNull(11), ZENLETEC_MIN_DATE, myReader.GetValue(11))
                mvarGuest.ID = IIf(myReader.IsDBNull(12), 0, myReader.GetValue(12))
                mvarFreeCharge = IIf(myReader.IsDBNull(13), False, myReader.GetValue(13))
                mvarStatus = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarServicesCharge = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarVATCharge = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarNightAuditorRun = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))
                mvarTongVND = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
            End If
            ' The reader is closed before the user, guest and line items load, because each runs
            ' its own command on the same connection, and SqlClient allows only one open reader
            ' per connection unless multiple active result sets are enabled.
            myReader.Close()
            mvarNguoiDung.DBWork = Me.DBWork
            mvarNguoiDung.DataIOMethod = Me.DataIOMethod

            mvarNguoiDung.Load()
            mvarGuest.DBWork = Me.DBWork
            mvarGuest.DataIOMethod = Me.DataIOMethod

            mvarGuest.Load()
            If Not TableNameColChiTiet Is Nothing Then mvarColChiTiet.TableName = TableNameColChiTiet

            mvarColChiTiet.DBWork = Me.DBWork

            mvarColChiTiet.LoadByParent(mvarID)

            GetObject = True
        Catch ex As Exception
            If Not myReader.IsClosed Then myReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '----------------------------------------------------------------------------------------
    'Ten ham: Load
    'Tac dung: Truy xuat bang ghi trong CSDL theo mvarID 
    'Ngay tao: 01/11/06
    'Ngay sua: Chua dung den
    '-----------------------------------------------------------------------------------------
    Public Overrides Function Load() As Boolean
        ' Runs TableName_Load with @mvarID. It returns True even when no row is found, because
        ' GetObject returns True then too.
        Dim mCommand As New SqlCommand
        Try
            Dim mstrSQL As String
            mstrSQL = TableName & "_Load"
            mCommand.CommandText = mstrSQL
            mCommand.Connection = DBWork

            mCommand.Parameters.Add("@mvarID", mvarID)
            mCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = mCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            mCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    '----------------------------------------------------------------------------------------
    'Ten ham: Load
    'Tac dung: Truy xuat bang ghi trong CSDL theo mvarID 
    'Ngay tao: 01/11/06
    'Ngay sua: Chua dung den
    '-----------------------------------------------------------------------------------------
    Public Overrides Function Load(ByRef [IsAccess] As Boolean) As Boolean
        ' Access variant of Load. It runs the same TableName_Load procedure through ACCWork.
        Dim mCommand As New OleDbCommand
        Try
            Dim mstrSQL As String
            mstrSQL = TableName & "_Load"
            mCommand.CommandText = mstrSQL
            mCommand.Connection = ACCWork

            mCommand.Parameters.Add("@mvarID", mvarID)
            mCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDbDataReader
            myReader = mCommand.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            myReader = Nothing
            mCommand = Nothing
            Load = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    'nay dung de load du lieu len form NhapNhanh
    Public Function LoadBySo() As Boolean
        Dim mCommand As New SqlCommand
        Try
            Dim mstrSQL As String
            mstrSQL = TableName & "_Load_BySo"
            mCommand.CommandText = mstrSQL
            mCommand.Connection = DBWork

            mCommand.Parameters.Add("@mvarSo", mvarSo)
            mCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader
            myReader = mCommand.ExecuteReader
            If Not GetObject(myReader) Then Return False
            mCommand = Nothing
            LoadBySo = True
        Catch ex As Exception
            LoadBySo = False
        End Try
    End Function

    ''' <summary>
    ''' Access variant of LoadBySo. It uses the same _Load_BySo procedure and also returns False
    ''' silently on error.
    ''' </summary>
    Public Function LoadByMa(ByRef [IsAccess] As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        Try
            Dim mstrSQL As String
            mstrSQL = TableName & "_Load_BySo"
            mCommand.CommandText = mstrSQL
            mCommand.Connection = ACCWork

            mCommand.Parameters.Add("@mvarSo", mvarSo)
            mCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As OleDbDataReader
            myReader = mCommand.ExecuteReader
            If Not GetObject(myReader, True) Then Return False
            mCommand = Nothing
            LoadByMa = True
        Catch ex As Exception
            LoadByMa = False
        End Try
    End Function

    '----------------------------------------------------------------------------------------
    'Ten ham: Save
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '   Lưu thông tin vào bảng
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Overrides Function Save() As Boolean
        Dim mCommand As New SqlCommand
        ' ID 0 means a new record. _Insert is called with @mvarID as an output parameter, and
        ' anything else calls _Update with @mvarID as input. Parameter names must match the
        ' procedure's parameters.
        If mvarID = 0 Then
            mCommand.CommandText = TableName & "_Insert"

            mCommand.Parameters.Add("@mvarID", mvarID)
            mCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            mCommand.Parameters.Add("@mvarID", mvarID)
            mCommand.CommandText = TableName & "_Update"
        End If
        mCommand.Connection = DBWork
        mCommand.CommandType = CommandType.StoredProcedure

        ' Cac tham so dau vao
        mCommand.Parameters.Add("@mvarParent", mvarParent)
        mCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        mCommand.Parameters.Add("@mvarSo", mvarSo)
        mCommand.Parameters.Add("@mvarThanhTien", mvarThanhTien)
        mCommand.Parameters.Add("@mvarTyLeGiamTru", mvarTyLeGiamTru)
        mCommand.Parameters.Add("@mvarSoTienGiamTru", mvarSoTienGiamTru)
        mCommand.Parameters.Add("@mvarTongSoTien", mvarTongSoTien)

        mCommand.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        mCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        mCommand.Parameters.Add("@mvarCapDo", mvarCapDo)

        ' This is called before @mvarTGTN is added, so any value it writes into mvarTGTN is the
        ' one that gets stored rather than the local clock value set by TakeObject.
        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        mCommand.Parameters.Add("@mvarTGTN", mvarTGTN)

        mCommand.Parameters.Add("@mvarGuest", mvarGuest.ID)
        mCommand.Parameters.Add("@mvarFreeCharge", mvarFreeCharge)
        mCommand.Parameters.Add("@mvarStatus", mvarStatus)
        mCommand.Parameters.Add("@mvarServicesCharge", mvarServicesCharge)
        mCommand.Parameters.Add("@mvarVATCharge", mvarVATCharge)
        mCommand.Parameters.Add("@mvarNightAuditorRun", mvarNightAuditorRun)
        mCommand.Parameters.Add("@mvarTongVND", mvarTongVND)
        Dim myTransact As SqlTransaction
        Dim mChiTiet As BFOChiTietGiaoDichQAGL
        Try
            ' Only the header row runs inside the transaction. Line items are saved through their
            ' own Save after the commit.
            myTransact = DBWork.BeginTransaction
            mCommand.Transaction = myTransact
            mCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                ' The insert procedure returns the new key through the output parameter. It must
                ' be read before the line items are saved, because each line takes this value as
                ' its Parent.
                mvarID = mCommand.Parameters("@mvarID").Value
            End If
            myTransact.Commit()

            ' Line items are saved one by one after the header has been committed, each with
            ' Parent set to the header ID. A new header therefore passes its freshly assigned ID
            ' to new lines.
            For Each mChiTiet In mvarColChiTiet
                With mChiTiet
                    .DBWork = DBWork
                    .DataIOMethod = Me.DataIOMethod
                    .Parent = mvarID
                    .Save()
                End With
            Next

            Save = True
        Catch ex As Exception
            If myTransact IsNot Nothing AndAlso myTransact.Connection IsNot Nothing Then myTransact.Rollback()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mCommand = Nothing
    End Function

    Public Overrides Function Save(ByRef [IsAccess] As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        ' ID 0 means a new record and calls _Insert without @mvarID, so the key comes from the
        ' SELECT @@IDENTITY below. Otherwise _Update is called with @mvarID as its first
        ' parameter.
        If mvarID = 0 Then
            mCommand.CommandText = TableName & "_Insert"
        Else
            mCommand.Parameters.Add("@mvarID", mvarID)
            mCommand.CommandText = TableName & "_Update"
        End If
        mCommand.Connection = ACCWork
        mCommand.CommandType = CommandType.StoredProcedure

        ' Cac tham so dau vao
        mCommand.Parameters.Add("@mvarParent", mvarParent)
        mCommand.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        mCommand.Parameters.Add("@mvarSo", mvarSo)
        mCommand.Parameters.Add("@mvarThanhTien", mvarThanhTien)
        mCommand.Parameters.Add("@mvarTyLeGiamTru", mvarTyLeGiamTru)
        mCommand.Parameters.Add("@mvarSoTienGiamTru", mvarSoTienGiamTru)
        mCommand.Parameters.Add("@mvarTongSoTien", mvarTongSoTien)

        mCommand.Parameters.Add("@mvarGhiChu", mvarGhiChu)
        mCommand.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
        mCommand.Parameters.Add("@mvarCapDo", mvarCapDo)

        BSHotelSercurity.BSHSubFunctions.GetServeDate(mvarTGTN, DBWork)
        mCommand.Parameters.Add("@mvarTGTN", mvarTGTN)

        mCommand.Parameters.Add("@mvarGuest", mvarGuest.ID)
        mCommand.Parameters.Add("@mvarFreeCharge", mvarFreeCharge)
        mCommand.Parameters.Add("@mvarStatus", mvarStatus)
        mCommand.Parameters.Add("@mvarServicesCharge", mvarServicesCharge)
        mCommand.Parameters.Add("@mvarVATCharge", mvarVATCharge)
        mCommand.Parameters.Add("@mvarNightAuditorRun", mvarNightAuditorRun)
        mCommand.Parameters.Add("@mvarTongVND", mvarTongVND)
        Dim mChiTiet As BFOChiTietGiaoDichQAGL
        Try
            mCommand.ExecuteNonQuery()
            If mvarID = 0 Then
                Dim myCommandAccess As New OleDbCommand
                myCommandAccess.Connection = Me.ACCWork
                ' Access has no output parameters, so the new key is read back with SELECT
                ' @@IDENTITY on the same connection straight after the insert. If that fails,
                ' mvarID stays 0 and Save returns False before the line items below are saved.
                myCommandAccess.CommandText = "SELECT @@IDENTITY "
                Try
                    mvarID = myCommandAccess.ExecuteScalar
                    myCommandAccess = Nothing
                Catch ex As Exception
                    myCommandAccess = Nothing
                    MessageBox.Show(ex.Message.ToString & "Can't get object's ID after inserted to database", Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End Try
            End If

            For Each mChiTiet In mvarColChiTiet
                With mChiTiet
                    .Parent = mvarID
                    .Save(True)
                End With
            Next

            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Save = False
        End Try
        mCommand = Nothing
    End Function

    Private Sub txt_KeyChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSoTienGiamTru.TextChanged, _
                                                                                           txtTongSoTien.TextChanged, _
                                                                                           txtTGTN.TextChanged, _
                                                                                           txtTyLeGiamTru.TextChanged, _
                                                                                           txtThanhTien.TextChanged, _
                                                                                           txtNgayThang.TextChanged, _
                                                                                           txtGhiChu.TextChanged, _
                                                                                           txtCapDo.TextChanged, _
                                                                                           txtNguoiDung.TextChanged, _
                                                                                           txtSo.TextChanged, _
                                                                                           txtServicesCharge.TextChanged, _
                                                                                           txtVATCharge.TextChanged

        ' OK is turned on as soon as any watched box has text. Nothing here turns it off again.
        If sender.text.trim() <> "" Then
            cmdOK.Enabled = True
        End If

    End Sub

    Private Sub txt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCapDo.KeyDown, _
                                                                                                        txtGhiChu.KeyDown, _
                                                                                                        txtNguoiDung.KeyDown, _
                                                                                                        txtSo.KeyDown, _
                                                                                                        txtNgayThang.KeyDown, _
                                                                                                        txtTGTN.KeyDown, _
                                                                                                        txtSoTienGiamTru.KeyDown, _
                                                                                                        txtTongSoTien.KeyDown, _
                                                                                                        txtTyLeGiamTru.KeyDown, _
                                                                                                        txtThanhTien.KeyDown, _
                                                                                                        txtServicesCharge.KeyDown, _
                                                                                                        txtVATCharge.KeyDown
        ' Enter moves to the next control, as Tab does.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If

    End Sub

    Private Sub txt_Hilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCapDo.GotFocus, _
                                                                                         txtGhiChu.GotFocus, _
                                                                                         txtNguoiDung.GotFocus, _
                                                                                         txtSo.GotFocus, _
                                                                                         txtNgayThang.GotFocus, _
                                                                                         txtTGTN.GotFocus, _
                                                                                         txtSoTienGiamTru.GotFocus, _
                                                                                         txtTongSoTien.GotFocus, _
                                                                                         txtTyLeGiamTru.GotFocus, _
                                                                                         txtThanhTien.GotFocus, _
                                                                                         txtServicesCharge.GotFocus, _
                                                                                         txtVATCharge.GotFocus
        ' Read-only boxes keep their colour. Only editable ones show yellow while focused.
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.Yellow
    End Sub

    Private Sub txt_UnHilight(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCapDo.LostFocus, _
                                                                                           txtGhiChu.LostFocus, _
                                                                                           txtNguoiDung.LostFocus, _
                                                                                           txtSo.LostFocus, _
                                                                                           txtNgayThang.LostFocus, _
                                                                                           txtTGTN.LostFocus, _
                                                                                           txtSoTienGiamTru.LostFocus, _
                                                                                           txtTongSoTien.LostFocus, _
                                                                                           txtTyLeGiamTru.LostFocus, _
                                                                                           txtThanhTien.LostFocus, _
                                                                                           txtServicesCharge.LostFocus, _
                                                                                           txtVATCharge.LostFocus
        If Not sender.ReadOnly Then sender.BackColor = System.Drawing.Color.White
    End Sub
    '----------------------------------------------------------------------------------------
    'Ten ham: New
    'Tao khi nao
    '    Nam 2007
    'Dung lam gi
    '    Tao ra 1 doi tuong moi co THEM BANG' va hoat dong binh thuong
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Sub New()
        MyBase.New()
        'moi khi tao ra 1 doi tuong thi Count cua no se tang len 1
        mintCount += 1
        ' mvarCountMe is Shared, so Count returns the sequence number of the most recently
        ' constructed instance, not a value tied to this one.
        mvarCountMe = mintCount

        'Tao ra cac bien doi tuong for child object

        mvarNguoiDung = New BNH_SECURYTY05.BSNguoiDung
        mvarColChiTiet = New BFOColChiTietGiaoDichQAGL
        mvarGuest = New BFOGuest05.BFOGuest
        'Khoi tao lai 1 so bien
        TableName = TABLE_GiaoDichGiatLa
    End Sub

    ''' <summary>
    ''' Table sets TableName, from which every procedure name is built. For example, "X" leads to
    ''' calls of X_Load, X_Insert, X_Update and X_Delete.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        'moi khi tao ra 1 doi tuong thi Count cua no se tang len 1
        mintCount += 1
        mvarCountMe = mintCount

        'Tao ra cac bien doi tuong for child object

        mvarNguoiDung = New BNH_SECURYTY05.BSNguoiDung
        mvarColChiTiet = New BFOColChiTietGiaoDichQAGL
        mvarGuest = New BFOGuest05.BFOGuest

        'Khoi tao lai 1 so bien
        TableName = Table
    End Sub

    Private Sub Check_NumberData(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCapDo.KeyPress, _
                                                                                                                       txtNguoiDung.KeyPress, _
                                                                                                                       txtSo.KeyPress, _
                                                                                                                       txtSoTienGiamTru.KeyPress, _
                                                                                           txtTongSoTien.KeyPress, _
                                                                                           txtTyLeGiamTru.KeyPress, _
                                                                                           txtThanhTien.KeyPress
        ' Keys that mLib.IsNumber rejects are dropped by marking the key press handled. The
        ' service charge and VAT boxes are not in this list.
        If Not mLib.IsNumber(e) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Adds a new row and fills it according to the column count: 1, 2, 3, 4, or 6 or more
    ''' columns. With 0 or 5 columns the row stays blank apart from Tag.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim mItem As System.Windows.Forms.ListViewItem
            Dim mListViewMe As System.Windows.Forms.ListView
            If TypeOf Lv Is System.Windows.Forms.ListView Then
                mListViewMe = CType(Lv, System.Windows.Forms.ListView)
                mItem = mListViewMe.Items.Add("")
                Dim i As Integer
                For i = 1 To mListViewMe.Columns.Count
                    mItem.SubItems.Add("")
                Next
            Else
                mItem = CType(Lv, System.Windows.Forms.ListViewItem)
                mListViewMe = mItem.ListView
            End If
            With mItem
                ' Tag holds this object so a selected row leads back to its charge.
                .Tag = Me
                Select Case mListViewMe.Columns.Count
                    Case 1
                        .Text = mvarNgayThang 'ex Ngay Giao Dich
                    Case 2
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarSo
                    Case 3
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarSo
                        .SubItems(2).Text = mvarTongSoTien
                    Case 4
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarSo
                        .SubItems(2).Text = mvarTongSoTien
                        .SubItems(3).Text = mvarGhiChu
                    Case Is >= 6
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarSo
                        ' The six-column layout looks up the room number in the database for every
                        ' row.
                        .SubItems(2).Text = BFOInHouseRoom05.BFOInHouseRoom.GetRoomNumber(DBWork, mvarParent)
                        .SubItems(3).Text = mvarGuest.FullName
                        .SubItems(4).Text = mvarTongSoTien.ToString(FORMAT_NUMBER)
                        .SubItems(5).Text = mvarNguoiDung.UserName.Trim()
                End Select
            End With
            mItem = Nothing
            mListViewMe = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same as the other overload, but it overwrites the existing row at index nPos instead of
    ''' adding one, so nPos must be within Items.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object, ByVal nPos As Integer) As Boolean
        Try
            Dim mItem As System.Windows.Forms.ListViewItem
            Dim mListViewMe As System.Windows.Forms.ListView
            If TypeOf Lv Is System.Windows.Forms.ListView Then
                mListViewMe = CType(Lv, System.Windows.Forms.ListView)
                mItem = mListViewMe.Items.Item(nPos)
            Else
                mItem = CType(Lv, System.Windows.Forms.ListViewItem)
                mListViewMe = mItem.ListView
            End If
            With mItem
                .Tag = Me
                Select Case mListViewMe.Columns.Count
                    Case 1
                        .Text = mvarNgayThang 'ex Ngay Giao Dich
                    Case 2
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarSo
                    Case 3
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarSo
                        .SubItems(2).Text = mvarTongSoTien
                    Case 4
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarSo
                        .SubItems(2).Text = mvarTongSoTien
                        .SubItems(3).Text = mvarGhiChu
                    Case Is >= 6
                        .Text = mvarNgayThang
                        .SubItems(1).Text = mvarSo
                        .SubItems(2).Text = BFOInHouseRoom05.BFOInHouseRoom.GetRoomNumber(DBWork, mvarParent)
                        .SubItems(3).Text = mvarGuest.FullName
                        .SubItems(4).Text = mvarTongSoTien.ToString(FORMAT_NUMBER)
                        .SubItems(5).Text = mvarNguoiDung.UserName.Trim()

                End Select
            End With
            mItem = Nothing
            mListViewMe = Nothing
            ShowToListView = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function Copy(Optional ByVal IsAccess As Boolean = False, Optional ByVal IsSave As Boolean = False) As BFOGiaoDichQAGL
        Dim mGiaoDich As BFOGiaoDichQAGL
        Dim mChiTiet As BFOChiTietGiaoDichQAGL

        Try
            mGiaoDich = New BFOGiaoDichQAGL
            mGiaoDich = CType(Me.MemberwiseClone(), BFOGiaoDichQAGL)
            ' The copy takes its own copies of the lines. Its header ID and the line IDs and
            ' parents are 0, so the following Save takes the insert path for all of them and this
            ' voucher keeps its rows.
            mGiaoDich.ID = 0
            mGiaoDich.ColChiTiet = New BFOColChiTietGiaoDichQAGL
            For Each mChiTiet In mvarColChiTiet
                mGiaoDich.ColChiTiet.Add(mChiTiet.Copy())
            Next
            If IsSave Then
                If Not IsAccess Then
                    mGiaoDich.Save()
                Else
                    mGiaoDich.Save(True)
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Copy = mGiaoDich
    End Function

    '----------------------------------------------------------------------------------------
    'Ten ham: Delete
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    Dung de xoa record khoi DB. Thong thuong no dung de xoa theo ID.
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Overrides Function Delete() As Boolean
        Dim mChiTiet As BFOChiTietGiaoDichQAGL
        Dim mCommand As New SqlCommand
        ' A charge that was never saved has no row, so it reports success without touching the
        ' database. Line items are removed before the header row.
        If mvarID = 0 Then Delete = True : Exit Function 'neu chua luu vao sql thi khong lam gi
        ' A single DeleteByParent call removes every line of this parent, so the loop stops after
        ' the first item. With no lines in the collection, nothing is deleted from the line table.
        For Each mChiTiet In mvarColChiTiet
            mChiTiet.DeleteByParent()
            Exit For
        Next
        mCommand = New SqlCommand
        mCommand.CommandText = TableName & "_Delete"
        mCommand.Connection = DBWork
        mCommand.CommandType = CommandType.StoredProcedure
        mCommand.Parameters.Add("@mvarID", mvarID)
        Try
            mCommand.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        mCommand = Nothing
    End Function

    '----------------------------------------------------------------------------------------
    'Ten ham: Delete
    'Tao khi nao
    '    Nam 2007
    '    Duoc phat trien tu nhung BFOGiaoDich.
    'Dung lam gi
    '    Dung de xoa record khoi DB. Thong thuong no dung de xoa theo ID.
    'Trang thai cua doi tuong
    '    Dang hoan tat
    '-----------------------------------------------------------------------------------------
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mChiTiet As BFOChiTietGiaoDichQAGL
        Dim mCommand As New OleDbCommand
        ' A charge that was never saved has no row, so it reports success without touching the
        ' database. Line items are removed before the header row.
        If mvarID = 0 Then Delete = True : Exit Function 'neu chua luu vao sql thi khong lam gi
        ' A single DeleteByParent call removes every line of this parent, so the loop stops after
        ' the first item. With no lines in the collection, nothing is deleted from the line table.
        For Each mChiTiet In mvarColChiTiet
            mChiTiet.DeleteByParent(True)
            Exit For
        Next
        mCommand = New OleDbCommand
        mCommand.CommandText = TableName & "_Delete"
        mCommand.Connection = ACCWork
        mCommand.CommandType = CommandType.StoredProcedure
        mCommand.Parameters.Add("@mvarID", mvarID)
        Try
            mCommand.ExecuteNonQuery()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Delete = False
            Exit Try
        End Try
        mCommand = Nothing
    End Function

    Public Function DeleteByParent() As Boolean
        Dim mCommand As New SqlCommand
        ' Nothing is sent while mvarParent is 0. Otherwise every row whose parent equals
        ' mvarParent is deleted, not only this one.
        If mvarParent = 0 Then DeleteByParent = True : Exit Function
        mCommand = New SqlCommand
        mCommand.CommandText = TableName & "_Delete_ByParent"
        mCommand.Connection = DBWork
        mCommand.CommandType = CommandType.StoredProcedure

        mCommand.Parameters.Add("@mvarParent", mvarParent)
        Try
            mCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Try
        End Try
        mCommand = Nothing
    End Function
    ''' <summary>
    ''' Access variant of DeleteByParent, going through ACCWork.
    ''' </summary>
    Public Function DeleteByParent(ByRef IsAccess As Boolean) As Boolean
        Dim mCommand As New OleDbCommand
        ' Nothing is sent while mvarParent is 0. Otherwise every row whose parent equals
        ' mvarParent is deleted, not only this one.
        If mvarParent = 0 Then DeleteByParent = True : Exit Function
        mCommand = New OleDbCommand
        mCommand.CommandText = TableName & "_Delete_ByParent"
        mCommand.Connection = ACCWork
        mCommand.CommandType = CommandType.StoredProcedure
        mCommand.Parameters.Add("@mvarParent", mvarParent)
        Try
            mCommand.ExecuteNonQuery()
            DeleteByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            DeleteByParent = False
            Exit Try
        End Try
        mCommand = Nothing
    End Function

    'Dung de cap nhat mot giao dich sang mot phong khac
    Public Shared Function RoutingFromFO(ByRef DBW As SqlConnection, ByRef nID As Integer, ByRef nNewInHouse As Integer, ByRef nIDNguoiDung As Integer) As Boolean

        Dim d_SQL As String
        Dim d_cmd As New SqlCommand

        Try
            d_SQL = "DATA_GiaoDichQuanAoGiatLa_RoutingFromFO"
            d_cmd.CommandText = d_SQL
            d_cmd.Connection = DBW
            d_cmd.Parameters.Add("@mvarID", nID)
            d_cmd.Parameters.Add("@mvarParent", nNewInHouse)
            d_cmd.Parameters.Add("@mvarNguoiDung", nIDNguoiDung)

            d_cmd.CommandType = CommandType.StoredProcedure

            d_cmd.ExecuteNonQuery()
            RoutingFromFO = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Rounting Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            RoutingFromFO = False
        End Try
    End Function
End Class
