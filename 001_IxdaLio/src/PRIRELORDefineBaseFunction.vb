' Parses a fixed-layout date string, opens a SQL Server connection from login settings, and reads
' one GUID from a settings table. OpenDatabase hands the caller a connection through its ByRef
' argument and leaves it open, and GetHotelGUID runs its query on such a connection. Failures
' return fallback values (the 1900 date, Guid.Empty or False) instead of throwing.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Public Class PRIRELORDefineBaseFunction
    ''' <summary>
    ''' Fallback value returned when a date string cannot be parsed, so callers can compare against
    ''' it.
    ''' </summary>
    Public Const BNH_MIN_DATE As Date = #1/1/1900#

    Public Shared Function CreateDateFromString_YYYY_MM_DD(ByVal sFrom As String) As Date
        Try
            ' Characters are read by position: year at 0-3, month at 5-6, day at 8-9, and whatever
            ' sits between them is ignored. A shorter string, a non-numeric part or an impossible
            ' month or day all land in the catch.
            Dim sYear As String = sFrom.Substring(0, 4)
            Dim sMonth As String = sFrom.Substring(5, 2)
            Dim sDay As String = sFrom.Substring(8, 2)
            Return New Date(CInt(sYear), CInt(sMonth), CInt(sDay))
        Catch ex As Exception
            Return BNH_MIN_DATE
        End Try
    End Function

    ''' <summary>
    ''' On failure the error is shown in a message box and False is returned, but DBW still points
    ''' to the new unopened connection.
    ''' </summary>
    Public Shared Function OpenDatabase(ByRef DBW As SqlClient.SqlConnection,
                                        sCfgDatabaseName As String,
                                        sCfgServeName As String,
                                        mStrUserLogin As String,
                                        mStrPasswordLogin As String) As Boolean
        Try
            DBW = New SqlClient.SqlConnection
            ' Only the user id is trimmed, and the password is used exactly as given.
            DBW.ConnectionString = "user id=" & mStrUserLogin.Trim & "; password=" & mStrPasswordLogin & "; initial catalog=" & sCfgDatabaseName & "; server=" & sCfgServeName & ";"
            DBW.Open()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Login Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Also passes the error text back through sRetError, which is left unchanged on success.
    ''' </summary>
    Public Shared Function OpenDatabase(  ByRef DBW As SqlClient.SqlConnection,
                                          ByVal sCfgDatabaseName As String,
                                          ByVal sCfgServeName As String,
                                          ByVal mStrUserLogin As String,
                                          ByVal mStrPasswordLogin As String,
                                          ByRef sRetError As String) As Boolean

        Try
            DBW = New SqlClient.SqlConnection
            DBW.ConnectionString = "user id=" & mStrUserLogin.Trim & "; password=" & mStrPasswordLogin & "; initial catalog=" & sCfgDatabaseName & "; server=" & sCfgServeName & ";"
            DBW.Open()
            Return True
        Catch ex As Exception
            sRetError = ex.Message
            MessageBox.Show(ex.Message, "Login Database Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Shared Function GetHotelGUID(ByRef DBW As SqlClient.SqlConnection) As Guid
        Try
            Try
                Dim comm As New SqlClient.SqlCommand
                Dim sSQL As String = "Select Top (1) [GUID] from DMUC_CHHotelSetting where id=1"
                comm.CommandText = sSQL
                comm.Connection = DBW
                comm.CommandType = CommandType.Text

                Dim objectValue As Object = comm.ExecuteScalar()
                ' ExecuteScalar gives Nothing when no row has id 1 and DBNull when the column is
                ' null, and both cases return Guid.Empty.
                If Not IsDBNull(objectValue) AndAlso objectValue IsNot Nothing Then
                    ' DirectCast needs a uniqueidentifier column, and any other type throws into
                    ' the inner catch.
                    Return DirectCast(objectValue, Guid)
                Else
                    Return Guid.Empty ' Hoặc bạn có thể trả về giá trị mặc định cho kiểu dữ liệu trong cơ sở dữ liệu của bạn
                End If
            Catch ex As Exception
                Return Guid.Empty
            End Try
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Get Hotel Guid", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Guid.Empty
        End Try
    End Function
End Class
