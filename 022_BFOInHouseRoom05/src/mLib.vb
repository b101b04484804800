''' <summary>
''' Gathers values used across the project: format strings for dates and numbers, table names, grid
''' column headers, print-section codes and four integer IDs. TABLE_LoaiPhong is the table that
''' BFORoomAllotment passes when it builds its room type.
''' </summary>
Module mLib
    Public sPreferredUICulture As String
    ''' <summary>
    ''' Month comes before day, so day 2 of month 3 prints as 03/02 followed by the four-digit year.
    ''' </summary>
    Public Const FORMAT_DATE As String = "MM/dd/yyyy"
    ''' <summary>
    ''' HH is the 24-hour clock, so morning and evening times print apart without an AM/PM marker.
    ''' </summary>
    Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
    ''' <summary>
    ''' Each # drops leading zeros and the comma groups thousands, while .00 always gives two
    ''' decimals, so 1234.5 prints as 1,234.50 and 0.5 prints as .50.
    ''' </summary>
    Public Const FORMAT_NUMBER As String = "###,###,###,###.00"
    ''' <summary>
    ''' This uses the same grouping with no decimals, so 1234.6 rounds to 1,235.
    ''' </summary>
    Public Const FORMAT_NUMBER_VN As String = "###,###,###,###"
    ''' <summary>
    ''' There is no comma, so digits are not grouped, and up to two decimals are kept with trailing
    ''' zeros dropped: 1234.5 prints as 1234.5 and 1234 prints as 1234.
    ''' </summary>
    Public Const FORMAT_CURRENTCY As String = "############.##"
    Public Const BNH_ERR_CODE As Integer = -1
    Public Const ID_PARENT_DUMP_ROOM As Integer = 1
    Public Const BNH_MIN_DATE As Date = #1/1/1900#
    Public Const ADD_NEW_ITEM As String = "BNH_ADDNEW"
    ''' <summary>
    ''' These are fields, not Const, so any code can reassign them while the program runs; they
    ''' start as 1 to 4.
    ''' </summary>
    Public mIDCash As Integer = 1
    Public mIDCreditCard As Integer = 2
    Public mIDOOO As Integer = 3
    Public mIDOOS As Integer = 4
    ''' <summary>
    ''' Table names are held as string constants. The DMUC_ and DATA_ prefixes split them into two
    ''' groups.
    ''' </summary>
    Public Const TABLE_EVENT_TYPE As String = "DMUC_FOEventType"
    Public Const TABLE_EVENT_Market As String = "DMUC_FOEventMarket"
    Public Const TABLE_EVENT_Location As String = "DMUC_FOEventLocation"
    Public Const TABLE_Reservation As String = "DATA_FOReservation"
    Public Const TABLE_TinhTrang As String = "DMUC_CHTinhTrang"
    Public Const TABLE_TrangThaiPhong As String = "DMUC_FOTrangThaiPhong"
    Public Const TABLE_LoaiPhong As String = "DMUC_FOLoaiPhong"
    Public Const TABLE_Guest As String = "DATA_FOGuest"
    Public Const TABLE_HangHoaDichVu As String = "DMUC_CHHangHoaDichVu"
    Public Const TABLE_NhomHang As String = "DMUC_CHNhomHang"
    Public Const TABLE_GuestType As String = "DMUC_FOGuestType"
    Public Const TABLE_GuestLanguages As String = "DMUC_CHGuestLanguages"
    Public Const TABLE_GuestTitle As String = "DMUC_FOGuestTitle"
    Public Const TABLE_CCMadeBy As String = "DMUC_CHCreditCardMadeBy"
    Public Const TABLE_RateCode As String = "DMUC_FORateCode"
    Public Const TABLE_DonViTienTe As String = "DMUC_CHDonViTienTe"
    Public Const TABLE_GuestSource As String = "DMUC_FOGuestSource"
    Public Const TABLE_CHQuocGia As String = "DMUC_CHQuocGia"
    Public Const TABLE_KhachHang As String = "DMUC_CHKhachHang"
    Public Const TABLE_ReserMarket As String = "DMUC_FOReservationMarket"
    Public Const TABLE_ReservType As String = "DMUC_FOReservationType"
    Public Const TABLE_ReservSource As String = "DMUC_FOReservationSource"
    Public Const TABLE_ReservChanel As String = "DMUC_FOReservationChanel"
    Public Const TABLE_DiscountReason As String = "DMUC_FODiscountReason"
    Public Const TABLE_DiscountAuthority As String = "DMUC_FODiscountAuthority"
    Public Const TABLE_PaymentMethod As String = "DMUC_CHPaymentMethod"
    Public Const TABLE_Packages As String = "DMUC_FOPackages"
    Public Const TABLE_Special As String = "DMUC_FOSpecial"
    Public Const TABLE_GiaoDichMiniBar As String = "DATA_FOGiaoDichHangHoaMiniBar"
    Public Const TABLE_GiaoDichGiatLa As String = "DATA_GiaoDichQuanAoGiatLa"
    Public Const TABLE_GiaoDichHangHoaDichVuKhac As String = "DATA_GiaoDichHangHoaDichVuKhac"
    Public Const TABLE_ChiTietGiaoDichMiniBar As String = "DATA_FOChiTietGiaoDichMiniBar"
    Public Const TABLE_ChiTietGiaoDichGiatLa As String = "DATA_FOChiTietGiaoDichLaundry"
    Public Const TABLE_ChiTietGiaoDichHangHoaDichVuKhac As String = "DATA_FOChiTietGiaoDichHangHoaDichVuKhac"
    ''' <summary>
    ''' These are header texts with spaces and a slash, so a lookup by column name must match each
    ''' string exactly.
    ''' </summary>
    Public Const GRID_COL_FIRST_NAME As String = "First Name"
    Public Const GRID_COL_LAST_NAME As String = "Last Name"
    Public Const GRID_COL_ROOM_NO As String = "Room"
    Public Const GRID_COL_ROOM_TYPE As String = "Room Type"
    Public Const GRID_COL_ARRIVAL As String = "Arrival"
    Public Const GRID_COL_DEPARTURE As String = "Departure"
    Public Const GRID_COL_STATUS As String = "Status"
    Public Const GRID_COL_AGENT_COMPANY As String = "Agent/Company"

    ''' <summary>
    ''' The six Byte codes run from 0 to 5 with no gaps, so a six-slot array or a loop from 0 to 5
    ''' covers every print section.
    ''' </summary>
    Public Const ID_PRINT_ROOM_CHARGE As Byte = 0
    Public Const ID_PRINT_ROOM_TELEPHONE As Byte = 1
    Public Const ID_PRINT_ROOM_MINIBAR As Byte = 2
    Public Const ID_PRINT_ROOM_LAUNDRY As Byte = 3
    Public Const ID_PRINT_ROOM_RESTAURANT As Byte = 4
    Public Const ID_PRINT_ROOM_OTHER As Byte = 5

End Module
