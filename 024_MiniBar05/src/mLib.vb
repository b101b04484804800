' Holds shared constants for the program's date, number and error formats, along with two helpers.
' One helper filters key presses down to characters that can appear in a number. The other copies
' an open SqlDataReader into a new DataSet that holds a single table.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Module mLib
    Public Const ADD_NEW_ITEM As String = "BNH_ADDNEW"
    Public Const FORMAT_DATE As String = "dd/MM/yyyy"
    Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
    Public Const FORMAT_NUMBER As String = "### ###"
    Public Const FORMAT_CURRENTCY As String = "### ###.00"
    Public Const BNH_MIN_DATE As Date = #1/1/1900#
    Public Const BNH_ERR_CODE As Integer = -1
    Public Function IsNumber(ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        ' Backspace (8), line feed (10) and escape (27) are always allowed so editing and closing
        ' still work.
        IsNumber = e.KeyChar = Chr(8) Or e.KeyChar = Chr(10) Or e.KeyChar = Chr(27)
        If Not IsNumber Then
            ' Signs and both separators are accepted anywhere, so a text like "1-,2" passes the
            ' check. This helper only filters single key presses and does not validate the whole
            ' number.
            IsNumber = InStr("+-.,", e.KeyChar) <> 0 Or (e.KeyChar >= "0" And e.KeyChar <= "9")
        End If
    End Function
    Function ConvertDataReaderToDataSet(ByVal reader As SqlDataReader) As DataSet

        ' Create new DataSet and DataTable.
        Dim result As New DataSet()
        ' Each column is built from the schema's ColumnName and DataType values, and values are
        ' then copied by ordinal. This relies on the schema rows being in the same order as the
        ' reader's fields.
        Dim schemaTable As DataTable = reader.GetSchemaTable()
        Dim table As New DataTable()

        ' For each field in the table...
        Dim i As Integer
        For i = 0 To schemaTable.Rows.Count - 1

            ' Add the field as a column in the table.
            Dim row As DataRow = schemaTable.Rows(i)
            Dim name As String = CStr(row("ColumnName"))
            Dim column As New DataColumn(name, CType(row("DataType"), Type))
            table.Columns.Add(column)
        Next i

        ' Add the table to the DataSet.
        result.Tables.Add(table)

        ' Scoop through each row in the reader and add it to the DataTable.
        While reader.Read()

            Dim dataRow As DataRow = table.NewRow()
            For i = 0 To reader.FieldCount - 1
                dataRow(i) = reader.GetValue(i)
            Next i
            table.Rows.Add(dataRow)

            ' The first row is added above, and this inner loop reads all remaining rows before
            ' the function returns. If the reader has no rows, the result is a DataSet with one
            ' empty table. The reader is left open for the caller to close.
            While reader.Read()

                Dim row As DataRow = table.NewRow()
                For i = 0 To reader.FieldCount - 1

                    row(i) = reader.GetValue(i)
                Next i
                table.Rows.Add(row)
            End While
            Return result
        End While
        Return result

    End Function


End Module
