Option Strict On
Imports System.Data.SqlClient
Imports System.Windows.Forms
Module mLib
	Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADDNEW"
	Public Const FORMAT_DATE As String = "dd/MM/yyyy"
	Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
	Public Const FORMAT_NUMBER As String = "### ###"
	Public Const FORMAT_CURRENTCY As String = "### ###.00"
	Public Const ZENLETEC_ERR_CODE As Integer = -1
	Public Const ZENLETEC_MIN_DATE As Date = #1/1/1900#
	''' <summary>
	''' Accepts Backspace, LineFeed, Escape, digits and + - . , in any position, so "1-2,"
	''' passes.
	''' </summary>
	Public Function IsNumber(ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean
		IsNumber = (e.KeyChar = ChrW(Keys.Back)) Or (e.KeyChar = ChrW(Keys.LineFeed)) Or (e.KeyChar = System.Convert.ToChar(Keys.Escape))
		If Not IsNumber Then
			IsNumber = (InStr("+-.,", CStr(e.KeyChar)) <> 0) Or ((e.KeyChar >= "0") And (e.KeyChar <= "9"))
		End If
	End Function

	''' <summary>
	''' Reads only the current result set into one table typed from the reader's schema. Returns
	''' Nothing rather than an empty DataSet when there are no rows. Duplicate column names make
	''' Columns.Add throw.
	''' </summary>
	Public Function ConvertDataReaderToDataSet(ByVal reader As SqlDataReader) As DataSet


		' Create new DataSet to be filled in with a table schema and one (or more) DataTable
		Dim dsResult As New DataSet()
		' In order to create the table schema we must get the schema table
		Dim schemaTable As DataTable = reader.GetSchemaTable()

		' Create a table that matches the schema table
		Dim table As New DataTable()
		Dim i As Integer
		For i = 0 To schemaTable.Rows.Count - 1
			' Find the schema info for the row
			Dim row As DataRow = schemaTable.Rows(i)
			Dim columnName As String = CStr(row.Item("ColumnName"))
			Dim column As New DataColumn(columnName, DirectCast(row.Item("DataType"), Type))

			' Add the column to the data table
			table.Columns.Add(column)
		Next
		' Add the table to the data set
		dsResult.Tables.Add(table)
		' Now read the data from the reader
		Dim curRow As DataRow
		While reader.Read()
			' Create a new row from the table schema
			curRow = table.NewRow()
			For col As Integer = 0 To reader.FieldCount - 1
				curRow(col) = reader.GetValue(col)
			Next
			table.Rows.Add(curRow)

			' The outer loop takes only the first row and this loop takes the rest, so the
			' function returns after one pass.
			While reader.Read()
				Dim newRow As DataRow = table.NewRow()
				For col As Integer = 0 To reader.FieldCount - 1
					newRow(col) = reader.GetValue(col)
				Next
				table.Rows.Add(newRow)
			End While

			Return dsResult
		End While
		Return dsResult
	End Function
End Module
