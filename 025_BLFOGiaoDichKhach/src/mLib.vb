''' <summary>
''' Holds shared constants for date and number formats, company header text and database table
''' names, plus a keystroke check for numeric input.
''' </summary>
Module mLib

#Region "Const Lib"
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADDNEW"
#End Region
#Region "Const Format"
    Public Const FORMAT_DATE As String = "dd/MM/yyyy"
    Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
    ''' <summary>
    ''' A zero value formats as an empty string, because # placeholders drop insignificant zeros.
    ''' </summary>
    Public Const FORMAT_NUMBER As String = "##################"
    ''' <summary>
    ''' Rounds to two decimals and omits the leading zero, so 0.5 formats as ".50".
    ''' </summary>
    Public Const FORMAT_CURRENTCY As String = "######.00"
    Public Const ZENLETEC_ERR_CODE As Integer = -1
#End Region
#Region "CONSTS FOR COMPANY"
    Public Const sCompany As String = "Công ty Mẫu"
    Public Const sCompanyE As String = "Sample Company"
    Public Const sDiaChi As String = "1 Đường Mẫu, Thành phố Mẫu"
    Public Const sMaSoThueBan As String = "0000000000"
#End Region
#Region "CONST TABLE"
    Public Const TABLE_KhachHang As String = "DMUC_CHKhachHang"
    Public Const TABLE_HangHoaDichVu As String = "DMUC_CHHangHoaDichVu"
    Public Const TABLE_NhomHang As String = "DMUC_CHNhomHang"

    Public Const TABLE_GiaoDichHHDV_KhachHang As String = "DATA_GiaoDichHangHoaDichVu_KhachHang"

#End Region
    ''' <summary>
    ''' Returns True for backspace, line feed, escape, the signs + - . , and the digits 0 to 9; it
    ''' only reports and never sets e.Handled.
    ''' </summary>
    Public Function IsNumber(ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        Return e.KeyChar = ChrW(8) Or e.KeyChar = ChrW(10) Or e.KeyChar = Convert.ToChar(27) OrElse (InStr("+-.,", e.KeyChar) <> 0 Or (e.KeyChar >= "0" And e.KeyChar <= "9"))
    End Function
    Public Const ZENLETEC_MIN_DATE As Date = #1/1/1900#
End Module
