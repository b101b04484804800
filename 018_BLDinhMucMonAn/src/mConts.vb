''' <summary>
''' Holds the program's shared constants: company and address text, paired captions, database table
''' names, a minimum date, tree and add-new markers, display format strings, message text and
''' setting key names. Being Public Const members of a Module, they can be used anywhere in the
''' project without naming the module.
''' </summary>
Module mConts
    Public Const sCompany As String = "SAMPLE FERRY LINE"
    Public Const sCompanyE As String = "SAMPLE FERRY LINE"
    Public Const sDiaChi As String = "123 Sample Street, Viet Nam"
    Public Const sMaSoThueBan As String = "0000000000"
    ''' <summary>
    ''' Each caption comes in a pair, where the _E suffix marks the English form of the same
    ''' caption.
    ''' </summary>
    Public Const sTitleLoaiPhong As String = "Loại phòng"
    Public Const sTitleLoaiPhong_E As String = "Room Type"
    Public Const sTitleNgonNgu As String = "Ngôn ngữ"
    Public Const sTitleNgonNgu_E As String = "Languagues"
    Public Const sTitleDonViTienTe As String = "Đơn vị tiền tệ"
    Public Const sTitleDonViTienTe_E As String = "Currency Unit"
    Public Const sTitleTheTinDung As String = "Thẻ tín dụng"
    Public Const sTitleTheTinDung_E As String = "Credit card"

    '*** Cac bang cua CSDL
    Public Const TABLE_Guest As String = "DATA_FOGuest"
    ''' <summary>
    ''' Table names are kept here so that a renamed table needs changing in only one place.
    ''' </summary>
    Public Const TABLE_NguyenLieu As String = "DMUC_CHNguyenLieu"
    Public Const TABLE_GuestType As String = "DMUC_FOGuestType"
    Public Const TABLE_GuestLanguages As String = "DMUC_CHGuestLanguages"
    Public Const TABLE_GuestTitle As String = "DMUC_FOGuestTitle"
    Public Const TABLE_CCMadeBy As String = "DMUC_CHCreditCardMadeBy"
    Public Const TABLE_GuestSource As String = "DMUC_FOGuestSource"
    Public Const TABLE_CHQuocGia As String = "DMUC_CHQuocGia"
    Public Const TABLE_KhachHang As String = "DMUC_CHKhachHang"
    Public Const TABLE_Reservation As String = "DATA_FOReservation"
    Public Const TABLE_ReserMarket As String = "DMUC_FOReservationMarket"
    Public Const TABLE_ReservType As String = "DMUC_FOReservationType"
    Public Const TABLE_ReservSource As String = "DMUC_FOReservationSource"
    Public Const TABLE_DiscountReason As String = "DMUC_FODiscountReason"
    Public Const TABLE_DiscountAuthority As String = "DMUC_FODiscountAuthority"
    Public Const TABLE_PaymentMethod As String = "DMUC_CHPaymentMethod"
    Public Const TABLE_Packages As String = "DMUC_FOPackages"
    Public Const TABLE_Special As String = "DMUC_FOSpecial"
    ''' <summary>
    ''' TABLE_QuocGia holds the same table name as TABLE_CHQuocGia, so either constant reaches the
    ''' same table.
    ''' </summary>
    Public Const TABLE_QuocGia As String = "DMUC_CHQuocGia"
    Public Const TABLE_DonViTienTe As String = "DMUC_CHDonViTienTe"
    Public Const TABLE_DiaChi As String = ""
    Public Const TABLE_TinhTrang As String = "DMUC_CHTinhTrang"
    Public Const TABLE_TrangThaiPhong As String = "DMUC_FOTrangThaiPhong"
    Public Const TABLE_LoaiPhong As String = "DMUC_FOLoaiPhong"
    Public Const TABLE_PhanLoaiGiayTo As String = "DMUC_CHPhanLoaiGiayTo"
    Public Const TABLE_PhanLoaiLogBook As String = "DMUC_FOPhanLoaiLogBook"
    Public Const TABLE_FOCategory As String = "DATA_FOCategory"
    Public Const TABLE_PhanLoaiKhachHang As String = "DMUC_CHPhanLoaiKhachHang"
    Public Const TABLE_HangHoaDichVu As String = "DMUC_CHHangHoaDichVu"
    Public Const TABLE_NhomHang As String = "DMUC_CHNhomHang"
    Public Const TABLE_DoDung As String = "DMUC_CHDoDung"
    Public Const TABLE_Phong As String = "DMUC_FOPhong"
    ''' <summary>
    ''' A Visual Basic #...# date literal is always read as month/day/year, whatever the machine's
    ''' culture is.
    ''' </summary>
    Public Const ZENLETEC_MIN_DATE As Date = #01/01/1900#
    Public Const ZENLETEC_ROOT_TREEVIEW As String = "BNHROOTTREE"
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADDNEW"

    ''' <summary>
    ''' In a culture with "/" as the date separator, this gives a two-digit month, a two-digit day
    ''' and a four-digit year.
    ''' </summary>
    Public Const FORMAT_DATE As String = "MM/dd/yyyy"
    ''' <summary>
    ''' This gives a two-digit day, an abbreviated month name with no separator, a four-digit year,
    ''' and then the time on a 24-hour clock.
    ''' </summary>
    Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
    ''' <summary>
    ''' The "#" placeholders drop leading zeros, and there is no decimal part, so the value is
    ''' rounded. For example, 1234.5 gives "1,235" and 0 gives an empty string.
    ''' </summary>
    Public Const FORMAT_NUMBER As String = "###,###"
    ''' <summary>
    ''' This always shows two decimals, and a zero integer part is left out. For example, 1234.5
    ''' gives "1,234.50" and 0.5 gives ".50".
    ''' </summary>
    Public Const FORMAT_CURRENTCY As String = "###,###.00"


    '***Loi trong quan ly tai lieu
    Public Const STR_NO_RIGHT As String = "Bạn không có quyền sử dụng chức năng này!"
    Public Const STR_NO_DIST As String = "This Document Don't Distribution To You"

    Public Const CST_DIRECTORY_CODE As String = "BOD"
    Public Const CONFIG_FILENAME As String = "DOCMAN.INI"
    Public Const TREENODE_ZENLETEC_TAG As String = "ROOT"

    Public Const STR_KEY_SERVER_NAME As String = "SERVER_NAME"
    Public Const STR_KEY_DATABASE_NAME As String = "DATABASE_NAME"
    Public Const STR_KEY_DEF_USERNAME As String = "DEF_USERNAME"
    Public Const STR_KEY_DEF_PASSWORD As String = "DEF_PASSWORD"
    Public Const STR_KEY_PATHBMP As String = "PATHBMP"
    Public Const STR_KEY_PATH_REPORTS As String = "PATH_REPORTS"
End Module
