Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Public Class DatabaseHelper
    Private ReadOnly DBWork As SqlConnection

    Public Sub New(connection As SqlConnection)
        DBWork = connection
    End Sub
    '==> Handling dynamic ==============================================================
    Public Shared Function GetRowById(DBWork As SqlConnection, tableName As String, nValue As Integer) As Dictionary(Of String, Object)
        ' Kiểm tra điều kiện kết nối cơ sở dữ liệu
        If DBWork.State <> ConnectionState.Open Then
            ' The caller owns the connection: it must already be open, and this function never
            ' opens or closes it.
            Throw New InvalidOperationException("Database connection is not open.")
        End If

        ' Kiểm tra giá trị tên bảng
        If String.IsNullOrWhiteSpace(tableName) OrElse Not Regex.IsMatch(tableName, "^[a-zA-Z0-9_]+$") Then
            ' Only letters, digits and underscore pass, because the name is pasted into the SQL
            ' text; bracketed or schema-qualified names such as dbo.Orders are rejected.
            Throw New ArgumentException("Invalid table name.")
        End If
        ' Thực hiện truy vấn
        Using command As New SqlCommand($"SELECT TOP 1 * FROM {tableName} WHERE ID = @ID", DBWork)
            command.Parameters.AddWithValue("@ID", nValue)

            Using reader As SqlDataReader = command.ExecuteReader()
                ' Kiểm tra xem có dòng dữ liệu trả về không
                If reader.Read() Then
                    Dim result As New Dictionary(Of String, Object)()

                    ' Đọc tất cả các cột và gán giá trị vào từ điển
                    For i = 0 To reader.FieldCount - 1
                        ' DBNull becomes Nothing so callers test for Nothing; a repeated column
                        ' name would make Add throw.
                        result.Add(reader.GetName(i), If(reader.IsDBNull(i), Nothing, reader(i)))
                    Next

                    ' Returning here still disposes the reader and command, leaving the connection
                    ' open.
                    Return result
                Else
                    ' Trả về Nothing nếu không có dữ liệu
                    Return Nothing
                End If
            End Using
        End Using
    End Function
    Public Shared Function GetRowById_SP(DBWork As SqlConnection, tableName As String, nValue As Integer) As Dictionary(Of String, Object)
        ' Kiểm tra điều kiện kết nối cơ sở dữ liệu
        If DBWork.State <> ConnectionState.Open Then
            Throw New InvalidOperationException("Database connection is not open.")
        End If

        ' Thực hiện truy vấn
        Using command As New SqlCommand("GetRowByIdDynamic", DBWork)
            command.CommandType = CommandType.StoredProcedure ' Đặt loại lệnh là Stored Procedure
            command.Parameters.AddWithValue("@TableName", tableName)
            command.Parameters.AddWithValue("@ID", nValue)

            Using reader As SqlDataReader = command.ExecuteReader()
                ' Kiểm tra xem có hàng dữ liệu trả về không
                If reader.Read() Then
                    Dim result As New Dictionary(Of String, Object)()

                    ' Đọc tất cả các cột và gán giá trị vào từ điển
                    For i = 0 To reader.FieldCount - 1
                        ' Only the first row of the first result set is read; any further rows are
                        ' ignored.
                        result.Add(reader.GetName(i), If(reader.IsDBNull(i), Nothing, reader(i)))
                    Next

                    Return result
                Else
                    ' Trả về Nothing nếu không tìm thấy dữ liệu
                    Return Nothing
                End If
            End Using
        End Using
    End Function
End Class
