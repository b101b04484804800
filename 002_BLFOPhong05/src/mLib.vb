' Holds shared constants for the program: date and number format strings, catalogue and data table
' names, an error code and a minimum date. It also provides two helpers. IsNumber filters key
' presses down to numeric input. ConvertDataReaderToDataSet copies an open SqlDataReader into a
' one-table DataSet.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Module mLib
    Public sPreferredUICulture As String
    Public Const ADD_NEW_ITEM As String = "BNH_ADDNEW"
    Public Const FORMAT_DATE As String = "dd/MM/yyyy"
    Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
    ''' <summary>
    ''' With .NET custom formats, "#" prints no digit for a zero value, so 0 formats as an empty
    ''' string with these patterns; 1234567 with FORMAT_NUMBER_VN gives "1,234,567" under a culture
    ''' using comma grouping.
    ''' </summary>
    Public Const FORMAT_NUMBER As String = "##################"
    Public Const FORMAT_NUMBER_VN As String = "###,###,###,###"
    ''' <summary>
    ''' This pattern always shows two decimals, so 1234.5 becomes "1234.50".
    ''' </summary>
    Public Const FORMAT_CURRENTCY As String = "######.00"
    Public Const BNH_ERR_CODE As Integer = -1
    Public Const BNH_MIN_DATE As Date = #1/1/1900#

    '=========================BEG CONST BLCHItaiSan
    Public Const TABLE_TinhTrang As String = "DMUC_CHTinhTrang"
    '=========================END CONST

    '=========================BEG CONST FO_PHONG
    Public Const TABLE_TrangThaiPhong As String = "DMUC_FOTrangThaiPhong"
    Public Const TABLE_LoaiPhong As String = "DMUC_FOLoaiPhong"
    '=========================END CONST

    '=========================BEG COSNT CH
    Public Const TABLE_DonViTienTe As String = "DMUC_CHDonViTienTe"
    Public Const TABLE_PhanLoaiGiayTo As String = "DMUC_CHPhanLoaiGiayTo"
    Public Const TABLE_ChiTietDoDungTrongPhong As String = "DATA_FOChiTietDoDungTrongPhong"

    'hotel
    Public Const TABLE_HangHoaDichVu As String = "DMUC_CHHangHoaDichVu"
    Public Const TABLE_NhomHang As String = "DMUC_CHNhomHang"

    Public Const TABLE_DoDung As String = "DMUC_CHDoDung"
    '=========================END CONST

    Public Const TABLE_ReservSource As String = "DMUC_FOReservationSource" 'Nguồn khách
    Public Const TABLE_EVENT_TYPE As String = "DMUC_FOEventType"
    Public Const TABLE_EVENT_Market As String = "DMUC_FOEventMarket"

    Public Function IsNumber(ByRef e As Windows.Forms.KeyPressEventArgs) As Boolean
        ' Accepts backspace (8), line feed (10), escape (27), the characters + - . , and the
        ' digits 0 to 9. InStr returns 0 when the character is absent from "+-.,". The function
        ' only reports the result and never sets e.Handled, so the caller must reject the key
        ' itself.
        IsNumber = (e.KeyChar = Chr(8) Or e.KeyChar = Chr(10) Or e.KeyChar = Chr(27)) OrElse (InStr("+-.,", e.KeyChar) <> 0 Or (e.KeyChar >= "0" And e.KeyChar <= "9"))
    End Function
    Public Function ConvertDataReaderToDataSet(ByVal reader As SqlDataReader) As DataSet
        Dim dataSet As New DataSet()
        Dim schemaTable As DataTable = reader.GetSchemaTable()
        Dim dataTable As New DataTable()
        Dim i As Integer = 0
        ' Builds one column per schema row, in ordinal order, so column i matches reader field i
        ' below. A repeated column name would make Columns.Add throw.
        Do While (i < schemaTable.Rows.Count)
            Dim dataRow As DataRow = schemaTable.Rows(i)
            Dim columnName As String = (CType(dataRow("ColumnName"), String))
            Dim column As DataColumn = New DataColumn(columnName, (CType(dataRow("DataType"), Type)))
            dataTable.Columns.Add(column)
            i = (i + 1)
        Loop
        dataSet.Tables.Add(dataTable)

        ' The outer loop only makes the first Read. The inner loop then copies that row and every
        ' later one, and the method returns. If there are no rows, the function returns a data set
        ' with an empty table.
        Do While reader.Read()
            dataTable.NewRow()
            Do
                Dim row As DataRow = dataTable.NewRow()
                For i = 0 To reader.FieldCount - 1
                    ' A database NULL arrives as DBNull.Value and is stored as such.
                    row(i) = reader.GetValue(i)
                Next
                dataTable.Rows.Add(row)
            Loop While reader.Read()
            Return dataSet
        Loop
        Return dataSet
    End Function

End Module
