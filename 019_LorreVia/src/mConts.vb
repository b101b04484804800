''' <summary>
''' Holds program-wide values in a module, so its Public members can be used without qualification:
''' database table names as string constants, and patterns for formatting dates and numbers. Only
''' sTitle is a variable; every other member is a Const fixed at compile time.
''' </summary>
Module mConts
    ''' <summary>
    ''' Unlike the constants below, this is a mutable shared field, so any code can reassign it at
    ''' run time.
    ''' </summary>
    Public sTitle As String = "Harbor Lane ERP Base Class"

#Region "Table Names"
    'Tat ca cac bang moi phai CO CODE

    'Tab Quan He
    Public Const TABLE_KhachHang As String = "DMUC_CHKhachHang"
    Public Const TABLE_KhoHang As String = "DMUC_KHKhoHang"
    Public Const TABLE_DiaChi As String = "" 'Table dia chi

    'Tab Hang Hoa
    Public Const TABLE_HeThongTaiKhoan As String = "DMUC_CHHeThongTaiKhoan"
    Public Const TABLE_ThoiGianDuTruVatTu As String = "DMUC_CHThoiGianDuTru"
    Public Const TABLE_VatTu As String = "DMUC_CHVatTu"
    Public Const TABLE_NhomHang As String = "DMUC_CHNhomHang"
    Public Const TABLE_LyDo As String = "DMUC_KHLyDo"
    Public Const TABLE_PhanLoaiThanhPham As String = "DMUC_CHPhanLoaiThanhPham"

    Public Const TABLE_BaoGia As String = "DATA_NVBaoGia"
    Public Const TABLE_PTThanhToan As String = "DMUC_CHPhuongThucThanhToan"
    Public Const TABLE_PTVanChuyen As String = "DMUC_CHPhuongThucVanChuyen"
    Public Const TABLE_PTDongGoi As String = "DMUC_CHPhuongThucDongGoi"
    Public Const TABLE_PTXuatHang As String = "DMUC_CHPhuongThucXuatHang"
    Public Const TABLE_CacHangBaoGia As String = "DATA_NVCacHangBaoGia"
    Public Const TABLE_PhanTichGiaThanh As String = "DATA_NVPhanTichGiaThanh"

    Public Const TABLE_ChiPhiVatLieu As String = "DATA_NVChiPhiVL_BaoGia"
    Public Const TABLE_ChiPhiGiaCong As String = "DATA_NVChiPhiGiaCong_BaoGia"
    Public Const TABLE_ChiPhiDongGoi As String = "DATA_NVChiPhiDongGoi_BaoGia"
    Public Const TABLE_ChiPhiKhac As String = "DATA_NVChiPhiKhac_BaoGia"

#End Region

#Region "Format"
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADDNEW"
    ''' <summary>
    ''' Month comes before day, so text written with this pattern reads wrongly if parsed with a
    ''' day-first pattern.
    ''' </summary>
    Public Const FORMAT_DATE As String = "MM/dd/yyyy"
    Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
    ''' <summary>
    ''' Because "#" drops zero digits, 1234567 formats as "1,234,567", 1234.6 rounds to "1,235", and
    ''' 0 gives an empty string.
    ''' </summary>
    Public Const FORMAT_NUMBER As String = "###,###"
    ''' <summary>
    ''' 0.5 formats as ".50", with no leading zero.
    ''' </summary>
    Public Const FORMAT_CURRENTCY As String = "###,###.00"
    ''' <summary>
    ''' VB date literals are always month/day/year, whatever the machine's culture.
    ''' </summary>
    Public Const ZENLETEC_MIN_DATE As Date = #1/1/1900#
    Public Const ZENLETEC_ROOT_TREEVIEW As String = "BNHROOTTREE"
#End Region

End Module
