' Holds shared constants (database table names, display format strings and laundry grid column
' captions), public option values for charges and currency codes, and two helpers. IsNumber
' decides whether a single KeyPress character belongs in numeric text. ConvertDataReaderToDataSet
' copies an open SqlDataReader's schema and rows into a new one-table DataSet. The option fields
' are the only mutable state here, and any code in the project can reassign them.
Imports System.Data.SqlClient
Module mLib
    'Table Name 
    Public Const TABLE_TuyChon As String = "DMUC_CHTuyChon"
    Public Const TABLE_Guest As String = "DATA_FOGuest"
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
    Public Const TABLE_DonViTienTe As String = "DMUC_CHDonViTienTe"
    Public Const TABLE_DiaChi As String = ""
    Public Const TABLE_TinhTrang As String = "DMUC_CHTinhTrang"
    Public Const TABLE_TrangThaiPhong As String = "DMUC_FOTrangThaiPhong"
    Public Const TABLE_LoaiPhong As String = "DMUC_FOLoaiPhong"
    Public Const TABLE_PhanLoaiGiayTo As String = "DMUC_CHPhanLoaiGiayTo"
    Public Const TABLE_PhanLoaiKhachHang As String = "DMUC_CHPhanLoaiKhachHang"
    Public Const TABLE_GiaoDichGiatLa As String = "DATA_GiaoDichQuanAoGiatLa"
    Public Const TABLE_GiaoDichMiniBar As String = "DATA_FOGiaoDichHangHoaMiniBar"
    Public Const TABLE_GiaoDichKhac As String = "DATA_GiaoDichHangHoaDichVuKhac"
    Public Const TABLE_GiaoDichHangHoaDichVuKhac As String = "DATA_GiaoDichHangHoaDichVuKhac"
    Public Const TABLE_ChiTietGiaoDichMiniBar As String = "DATA_FOChiTietGiaoDichMiniBar"
    Public Const TABLE_ChiTietGiaoDichGiatLa As String = "DATA_FOChiTietGiaoDichLaundry"
    Public Const TABLE_ChiTietGiaoDichHangHoaDichVuKhac As String = "DATA_FOChiTietGiaoDichHangHoaDichVuKhac"
    Public Const TABLE_HSKPQuanAoGiatLa As String = "DMUC_HSKPQuanAoGiatLa"
    Public Const TABLE_HangHoaDichVu As String = "DMUC_CHHangHoaDichVu"
    Public Const TABLE_NhomHang As String = "DMUC_CHNhomHang"
    Public Const TABLE_DoDung As String = "DMUC_CHDoDung"
    Public Const TABLE_Phong As String = "DMUC_FOPhong"


    Public Const ZENLETEC_ROOT_TREEVIEW As String = "BNHROOTTREE"
    Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADDNEW"
    ''' <summary>
    ''' These are .NET custom format strings; for example, 1234.5 formatted with FORMAT_NUMBER gives
    ''' "1,234.50", and with FORMAT_CURRENTCY it gives "1,234.5", since "#" places drop trailing
    ''' zeros.
    ''' </summary>
    Public Const FORMAT_DATE As String = "MM/dd/yyyy"
    Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
    Public Const FORMAT_NUMBER As String = "###,###,###,##0.00"
    Public Const FORMAT_CURRENTCY As String = "###,###.##"

    '-Grid Column Name-
    Public Const GRID_COL_DESCRIPTION As String = "DESCRIPTION"
    ''' <summary>
    ''' Laundry, dry and pressing each get three captions, one for quantity, one for price and one
    ''' for total, so the grid carries nine columns besides DESCRIPTION.
    ''' </summary>
    Public Const GRID_COL_LAUNDRY As String = "Laundry"
    Public Const GRID_COL_PRICE_LAUDRY As String = "Price L"
    Public Const GRID_COL_TOTAL_LAUNDRY As String = "Total L"
    Public Const GRID_COL_DRY As String = "Dry"
    Public Const GRID_COL_PRICE_DRY As String = "Price D"
    Public Const GRID_COL_TOTAL_DRY As String = "Total D"
    Public Const GRID_COL_PRESSING As String = "Pressing"
    Public Const GRID_COL_PRICE_PRESSING As String = "Price P"
    Public Const GRID_COL_TOTAL_PRESSING As String = "Total P"

    Public Const ZENLETEC_MIN_DATE As Date = #1/1/1900#


    ''' <summary>
    ''' These are Public fields rather than constants, so the values shown are only startup defaults
    ''' and may be reassigned at run time.
    ''' </summary>
    Public mOptServicesCharge As Double = 5
    Public mOptVATCharge As Double = 10
    Public mChongLenThue As Boolean = True
    'CurrentCy defiqne
    Public mOptTienTeNgamDinh As Integer = 2
    Public mOptTienVND As Integer = 1
    Public mOptTienUSD As Integer = 2
    ''' <summary>
    ''' Checks one character at a time, so a string such as "1-2,." still passes keystroke by
    ''' keystroke. The control characters it admits are backspace, line feed and escape. The
    ''' characters + - . , and the digits 0 to 9 also pass, and any other key gives False. And binds
    ''' tighter than Or, so the two digit comparisons are tested together.
    ''' </summary>
    Public Function IsNumber(ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        Return (e.KeyChar = Chr(Keys.Back) Or e.KeyChar = ControlChars.Lf Or e.KeyChar = Convert.ToChar(Keys.Escape)) OrElse (InStr("+-.,", CStr(e.KeyChar)) <> 0 Or (e.KeyChar >= "0") And (e.KeyChar <= "9"))
    End Function
    ''' <summary>
    ''' With no rows the outer loop never runs, and the DataSet comes back with its one empty table,
    ''' columns and all.
    ''' </summary>
    Public Function ConvertDataReaderToDataSet(ByVal reader As SqlDataReader) As DataSet
        Dim dataSet As New DataSet()
        Dim schemaTable As DataTable = reader.GetSchemaTable()
        Dim dataTable As DataTable = New DataTable()
        Dim i As Integer = 0
        ' count is the last schema row index; a reader with no columns gives -1 and no columns are
        ' built.
        Dim count As Integer = schemaTable.Rows.Count - 1

        While i <= count
            Dim dataRow As DataRow = schemaTable.Rows(i)
            Dim columnName As String = CStr(dataRow( _
                "ColumnName"))
            Dim column As DataColumn = New DataColumn(columnName, _
                CType(dataRow("DataType"), Type))
            dataTable.Columns.Add(column)
            i = i + 1
        End While

        dataSet.Tables.Add(dataTable)
        Dim newDataRow As DataRow
        Dim fieldCount As Integer
        Dim nCol As Integer

        ' The outer loop body always ends in Return, so it runs at most once and acts as an If
        ' that tests for a first row.
        While reader.Read()

            newDataRow = dataTable.NewRow()
            fieldCount = reader.FieldCount - 1
            nCol = 0
            While nCol <= fieldCount
                newDataRow(nCol) = reader.GetValue(nCol)
                nCol = nCol + 1
            End While
            dataTable.Rows.Add(newDataRow)

            ' Drains the remaining rows: with three result rows, the outer Read takes row 1, this
            ' loop takes rows 2 and 3, and the fourth Read returns False. GetValue gives
            ' DBNull.Value for null fields, which the row stores as is.
            While reader.Read()
                Dim dataRow2 As DataRow = dataTable.NewRow()
                fieldCount = reader.FieldCount - 1

                nCol = 0
                While nCol <= fieldCount
                    dataRow2(nCol) = reader.GetValue(nCol)
                    nCol = nCol + 1
                End While

                dataTable.Rows.Add(dataRow2)
            End While

            ' The reader is read to its end but not closed here, so closing it is left to the
            ' caller.
            Return dataSet
        End While
        Return dataSet

    End Function
End Module
