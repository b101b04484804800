Imports System.Data.SqlClient

Public Class PRIRELOR_DatabaseManager
    ''' <summary>
    ''' Used only by ExecuteQuery; the Shared methods and GetStringValueById take their own
    ''' connection string.
    ''' </summary>
    Private connectionString As String

    Public Sub New(connectionString As String)
        Me.connectionString = connectionString
    End Sub

    Public Shared Function GetStringConnections(sDBName As String, sServerName As String, sPwd As String, sUser As String) As String
        Try
            ' Arguments come in the order database, server, password, user, unlike the output. A
            ' null user makes Trim throw, and the result is an empty string.
            Return "user id=" & sUser.Trim & "; password=" & sPwd & "; initial catalog=" & sDBName & "; server=" & sServerName & ";"
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Table and column are bracket-quoted with ']' doubled and no schema, so the login's default
    ''' schema applies. The result is False when no row has that ID. Blank names and SQL errors are
    ''' thrown to the caller, not returned as False.
    ''' </summary>
    Public Shared Function UpdateColumn_INT(connecString As String, sTableName As String, columnName As String, nValue As Integer, idValue As Integer) As Boolean
        Try
            ' Kiểm tra đầu vào
            If String.IsNullOrWhiteSpace(sTableName) OrElse String.IsNullOrWhiteSpace(columnName) Then
                Throw New ArgumentException("Tên bảng hoặc tên cột không được để trống.")
            End If

            ' Câu lệnh SQL để cập nhật bản ghi
            Dim query As String = $"UPDATE [{sTableName.Replace("]", "]]")}] SET [{columnName.Replace("]", "]]")}] = @nValue WHERE [ID] = @idValue"

            ' Tạo kết nối
            Using connection As New SqlConnection(connecString)
                connection.Open()

                ' Tạo lệnh SQL
                Using cmd As New SqlCommand(query, connection)
                    ' Thêm tham số để tránh SQL Injection
                    cmd.Parameters.AddWithValue("@nValue", nValue)
                    cmd.Parameters.AddWithValue("@idValue", idValue)

                    ' Thực thi lệnh và trả về kết quả
                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                    Return rowsAffected > 0
                End Using
            End Using

        Catch ex As Exception
            ' Ghi log lỗi hoặc xử lý nếu cần
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Same as the ID overload but matches the GUID column. The name check runs before the Try and
    ''' throws directly.
    ''' </summary>
    Public Shared Function UpdateColumn_INT(connecString As String, sTableName As String, columnName As String, nValue As Integer, guidValue As Guid) As Boolean

        ' Kiểm tra đầu vào
        If String.IsNullOrWhiteSpace(sTableName) OrElse String.IsNullOrWhiteSpace(columnName) Then
            Throw New ArgumentException("Tên bảng hoặc tên cột không được để trống.")
        End If

        Try

            ' Câu lệnh SQL để cập nhật bản ghi
            Dim query As String = $"UPDATE [{sTableName.Replace("]", "]]")}] SET [{columnName.Replace("]", "]]")}] = @nValue WHERE [GUID] = @guidValue"

            ' Tạo kết nối
            Using connection As New SqlConnection(connecString)
                connection.Open()

                ' Tạo lệnh SQL
                Using cmd As New SqlCommand(query, connection)
                    ' Thêm tham số để tránh SQL Injection
                    cmd.Parameters.AddWithValue("@nValue", nValue)
                    cmd.Parameters.AddWithValue("@guidValue", guidValue)

                    ' Thực thi lệnh và trả về kết quả
                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                    Return rowsAffected > 0
                End Using
            End Using

        Catch
            ' Ghi log lỗi hoặc xử lý nếu cần
            Throw
        End Try
    End Function

    ''' <summary>
    ''' AddWithValue types the parameter from sValue as nvarchar. A Nothing sValue leaves the
    ''' parameter without a value, and SqlClient fails the command rather than writing NULL.
    ''' </summary>
    Public Shared Function UpdateColumn_String(connecString As String, sTableName As String, columnName As String, sValue As String, idValue As Integer) As Boolean
        Try
            ' Kiểm tra đầu vào
            If String.IsNullOrWhiteSpace(sTableName) OrElse String.IsNullOrWhiteSpace(columnName) Then
                Throw New ArgumentException("Tên bảng hoặc tên cột không được để trống.")
            End If

            ' Câu lệnh SQL để cập nhật bản ghi
            Dim query As String = $"UPDATE [{sTableName.Replace("]", "]]")}] SET [{columnName.Replace("]", "]]")}] = @sValue WHERE [ID] = @idValue"

            ' Tạo kết nối
            Using connection As New SqlConnection(connecString)
                connection.Open()

                ' Tạo lệnh SQL
                Using cmd As New SqlCommand(query, connection)
                    ' Thêm tham số để tránh SQL Injection
                    cmd.Parameters.AddWithValue("@sValue", sValue)
                    cmd.Parameters.AddWithValue("@idValue", idValue)

                    ' Thực thi lệnh và trả về kết quả
                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                    Return rowsAffected > 0
                End Using
            End Using

        Catch ex As Exception
            ' Ghi log lỗi hoặc xử lý nếu cần
            Throw ex
        End Try
    End Function
    Public Shared Function UpdateColumn_String(connecString As String, sTableName As String, columnName As String, sValue As String, guidValue As Guid) As Boolean

        ' Kiểm tra đầu vào
        If String.IsNullOrWhiteSpace(sTableName) OrElse String.IsNullOrWhiteSpace(columnName) Then
            Throw New ArgumentException("Tên bảng hoặc tên cột không được để trống.")
        End If

        Try

            ' Câu lệnh SQL để cập nhật bản ghi
            Dim query As String = $"UPDATE [{sTableName.Replace("]", "]]")}] SET [{columnName.Replace("]", "]]")}] = @sValue WHERE [GUID] = @guidValue"

            ' Tạo kết nối
            Using connection As New SqlConnection(connecString)
                connection.Open()

                ' Tạo lệnh SQL
                Using cmd As New SqlCommand(query, connection)
                    ' Thêm tham số để tránh SQL Injection
                    cmd.Parameters.AddWithValue("@sValue", sValue)
                    cmd.Parameters.AddWithValue("@guidValue", guidValue)

                    ' Thực thi lệnh và trả về kết quả
                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                    Return rowsAffected > 0
                End Using
            End Using

        Catch
            ' Ghi log lỗi hoặc xử lý nếu cần
            Throw
        End Try
    End Function

    ''' <summary>
    ''' AddWithValue sends dValue as SQL float. A decimal or int column receives it through SQL
    ''' Server's own conversion on assignment.
    ''' </summary>
    Public Shared Function UpdateColumn_Double(connecString As String, sTableName As String, columnName As String, dValue As Double, idValue As Integer) As Boolean
        Try
            ' Kiểm tra đầu vào
            If String.IsNullOrWhiteSpace(sTableName) OrElse String.IsNullOrWhiteSpace(columnName) Then
                Throw New ArgumentException("Tên bảng hoặc tên cột không được để trống.")
            End If

            ' Câu lệnh SQL để cập nhật bản ghi
            Dim query As String = $"UPDATE [{sTableName.Replace("]", "]]")}] SET [{columnName.Replace("]", "]]")}] = @dValue WHERE [ID] = @idValue"

            ' Tạo kết nối
            Using connection As New SqlConnection(connecString)
                connection.Open()

                ' Tạo lệnh SQL
                Using cmd As New SqlCommand(query, connection)
                    ' Thêm tham số để tránh SQL Injection
                    cmd.Parameters.AddWithValue("@dValue", dValue)
                    cmd.Parameters.AddWithValue("@idValue", idValue)

                    ' Thực thi lệnh và trả về kết quả
                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                    Return rowsAffected > 0
                End Using
            End Using

        Catch ex As Exception
            ' Ghi log lỗi hoặc xử lý nếu cần
            Throw ex
        End Try
    End Function
    Public Shared Function UpdateColumn_Double(connecString As String, sTableName As String, columnName As String, dValue As Double, guidValue As Guid) As Boolean

        ' Kiểm tra đầu vào
        If String.IsNullOrWhiteSpace(sTableName) OrElse String.IsNullOrWhiteSpace(columnName) Then
            Throw New ArgumentException("Tên bảng hoặc tên cột không được để trống.")
        End If

        Try

            ' Câu lệnh SQL để cập nhật bản ghi
            Dim query As String = $"UPDATE [{sTableName.Replace("]", "]]")}] SET [{columnName.Replace("]", "]]")}] = @dValue WHERE [GUID] = @guidValue"

            ' Tạo kết nối
            Using connection As New SqlConnection(connecString)
                connection.Open()

                ' Tạo lệnh SQL
                Using cmd As New SqlCommand(query, connection)
                    ' Thêm tham số để tránh SQL Injection
                    cmd.Parameters.AddWithValue("@dValue", dValue)
                    cmd.Parameters.AddWithValue("@guidValue", guidValue)

                    ' Thực thi lệnh và trả về kết quả
                    Dim rowsAffected As Integer = cmd.ExecuteNonQuery()
                    Return rowsAffected > 0
                End Using
            End Using

        Catch
            ' Ghi log lỗi hoặc xử lý nếu cần
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Uses the connectString argument, not the field. A missing row, a NULL value and any error
    ''' all return Nothing, so those cases cannot be told apart. A null table or column name becomes
    ''' [] and the query fails.
    ''' </summary>
    Public Function GetStringValueById(connectString As String, tableName As String, columnName As String, id As Integer) As String
        Dim result As String = Nothing
        Dim query As String = $"SELECT [{If(columnName, "").Replace("]", "]]")}] FROM [{If(tableName, "").Replace("]", "]]")}] WHERE ID = @ID"

        Try
            Using connection As New SqlConnection(connectString)
                Using command As New SqlCommand(query, connection)
                    command.Parameters.AddWithValue("@ID", id)

                    connection.Open()
                    Dim scalarResult = command.ExecuteScalar()
                    ' Non-string values go through Convert.ToString, so numbers and dates follow
                    ' the current culture.
                    If scalarResult IsNot Nothing AndAlso Not Convert.IsDBNull(scalarResult) Then
                        result = Convert.ToString(scalarResult)
                    End If
                End Using
            End Using
        Catch ex As Exception
            result = Nothing
        End Try

        Return result
    End Function
    Public Async Function ExecuteQuery(query As String, parameters As List(Of SqlParameter), Optional isStoredProcedure As Boolean = False) As Task(Of DataTable)
        ' Uses the connection string given to the constructor. Parameters may be Nothing. Each
        ' SqlParameter stays attached to this command's collection, so pass new SqlParameter
        ' objects on every call; reusing the same ones raises an ArgumentException.
        Dim dataTable As New DataTable()
        Using connection As New SqlConnection(connectionString)
            Await connection.OpenAsync()
            Using command As New SqlCommand(query, connection)
                ' With isStoredProcedure set, query must be the procedure name only.
                If isStoredProcedure Then
                    command.CommandType = CommandType.StoredProcedure
                End If
                If parameters IsNot Nothing Then
                    command.Parameters.AddRange(parameters.ToArray())
                End If

                Using reader As SqlDataReader = Await command.ExecuteReaderAsync()
                    ' Load reads all rows now, so the returned table stays usable after the reader
                    ' and connection are disposed.
                    dataTable.Load(reader)
                End Using
            End Using
        End Using

        Return dataTable
    End Function

End Class
