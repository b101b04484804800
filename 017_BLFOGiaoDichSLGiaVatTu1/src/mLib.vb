' Holds shared format constants, a key filter for numeric text boxes, and a copier that turns a
' SqlDataReader's columns and rows into a one-table DataSet.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Module mLib
	
	Public Const ADD_NEW_ITEM As String = "BNH_ADDNEW"
	Public Const FORMAT_DATE As String = "dd/MM/yyyy"
	Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy HH:mm"
	Public Const FORMAT_NUMBER As String = "############"
	Public Const FORMAT_CURRENTCY As String = "### ###.00"
	Public Const BNH_MIN_DATE As Date = #1/1/1900#
	Public Const BNH_ERR_CODE As Integer = -1
	
	Public Function IsNumber(ByRef e As System.Windows.Forms.KeyPressEventArgs) As Boolean
        ' Returns True for Backspace, line feed, Escape, the signs + - . , and the digits 0 to 9;
        ' any other character gives False.
        IsNumber = (e.KeyChar = CChar(vbBack) Or e.KeyChar = CChar(vbLf) Or e.KeyChar = System.Convert.ToChar(System.Windows.Forms.Keys.Escape)) OrElse (InStr("+-.,", e.KeyChar) <> 0 Or (e.KeyChar >= "0" And e.KeyChar <= "9"))
    End Function
	
	Public Function ConvertDataReaderToDataSet(ByVal reader As SqlDataReader) As DataSet
		Dim configSet As New DataSet
		Dim dt As DataTable
		Dim i As Integer
		
		Dim schemaTable As System.Data.DataTable = reader.GetSchemaTable
		' You can create a schema table by hand, or you can use
		' the method DataReader.GetSchemaTable()
		dt = New DataTable
		' Each schema row describes one reader column, in field order.
		For i = 0 To schemaTable.Rows.Count - 1
			Dim row As DataRow = schemaTable.Rows(i)
			Dim colName As String = CStr(row.Item("ColumnName"))
            ' Columns keep reader order so rows can fill by index. A repeated column name gets
            ' a numeric suffix.
            Dim baseName As String = colName
            Dim n As Integer = 1
            While dt.Columns.Contains(colName)
                ' For example, a second "Ma" becomes "Ma1" and a third becomes "Ma2".
                colName = baseName & n
                n = n + 1
            End While
            ' The schema's DataType gives each column the reader's type, so GetValue results fit
            ' it.
            Dim col As DataColumn = New DataColumn(colName, row.Item("DataType"))
			dt.Columns.Add(col)
		Next
		configSet.Tables.Add(dt)
		
		' With no rows this loop never runs and the function returns Nothing; otherwise the inner
		' loop copies the remaining rows before the DataSet is returned.
		While reader.Read
			Dim row As DataRow = dt.NewRow
			For i = 0 To reader.FieldCount - 1
				row.Item(i) = reader.GetValue(i)
			Next
			dt.Rows.Add(row)
			While reader.Read
				row = dt.NewRow
				For i = 0 To reader.FieldCount - 1
					row.Item(i) = reader.GetValue(i)
				Next
				
				' Append to the Table.
				dt.Rows.Add(row)
			End While
			ConvertDataReaderToDataSet = configSet
			Exit While
		End While
	End Function
End Module
