Imports System.Data.SqlClient

''' <summary>
''' The link to the MELREMEX accounting database: ConnectDatabase opens (or keeps) the connection,
''' sqlClientQuery sends a batch of statements on it, AutoGenVoucherID gives the next voucher number,
''' RndID a new RecID that ties a voucher header to its lines.
''' </summary>
Public Module mMELREMEX
    Private mvarSQLOpen As SqlConnection
    Private mvarRnd As New Random

    ''' <summary>
    ''' Opens the accounting database; an open connection with the same string is kept. False, with
    ''' no message, when it cannot be opened.
    ''' </summary>
    Public Function ConnectDatabase(ByVal sConnectionString As String) As Boolean
        Try
            If mvarSQLOpen IsNot Nothing AndAlso mvarSQLOpen.State = ConnectionState.Open _
               AndAlso mvarSQLOpen.ConnectionString = sConnectionString Then Return True
            If mvarSQLOpen IsNot Nothing Then mvarSQLOpen.Dispose()
            mvarSQLOpen = New SqlConnection(sConnectionString)
            mvarSQLOpen.Open()
            Return True
        Catch ex As Exception
            mvarSQLOpen = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the statements in order. bTransaction: all or none (rolled back on the first error);
    ''' bShowError: the error is shown in a message box; bClearQuery: the list is emptied once sent.
    ''' </summary>
    Public Function sqlClientQuery(ByVal arrQuery As List(Of String), ByVal bTransaction As Boolean, ByVal bShowError As Boolean, ByVal bClearQuery As Boolean) As Boolean
        Dim trans As SqlTransaction = Nothing
        Try
            If bTransaction Then trans = mvarSQLOpen.BeginTransaction
            For Each sQuery As String In arrQuery
                Dim cmd As New SqlCommand(sQuery, mvarSQLOpen, trans)
                cmd.ExecuteNonQuery()
            Next
            If trans IsNot Nothing Then trans.Commit()
            If bClearQuery Then arrQuery.Clear()
            Return True
        Catch ex As Exception
            If trans IsNot Nothing Then
                Try
                    trans.Rollback()
                Catch
                End Try
            End If
            If bShowError Then MessageBox.Show(ex.Message, "MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>A new RecID: a random whole number below 10^12, exact as a Double.</summary>
    Public Function RndID() As Double
        Return Math.Floor(mvarRnd.NextDouble * 1000000000000.0) + 1
    End Function

    ''' <summary>The date without its time of day.</summary>
    Public Function To_ShortDate(ByVal dNgay As Date) As Date
        Return dNgay.Date
    End Function

    ''' <summary>
    ''' Next voucher number of sTable: the highest so_ct that is sPrefix and digits only (rows where
    ''' sField is set, filtered by sWhere; other numbers, such as a literal "PXK", are skipped) plus
    ''' nStep, written in sFormat after sPrefix; with no such voucher yet it starts at nStep.
    ''' bShowError: a failure is shown, and "" is returned either way.
    ''' </summary>
    Public Function AutoGenVoucherID(ByVal sTable As String, ByVal sField As String, ByVal sWhere As String, ByVal sFormat As String, ByVal sOrderBy As String, ByVal nStep As Integer, ByVal bShowError As Boolean, ByVal sPrefix As String) As String
        Try
            Dim cmd As New SqlCommand("SELECT so_ct FROM " & sTable & " WHERE " & sField & " IS NOT NULL " & sWhere & " " & sOrderBy, mvarSQLOpen)
            Dim nLast As Long = 0
            Using rs As SqlDataReader = cmd.ExecuteReader
                While rs.Read
                    Dim m As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(If(rs.IsDBNull(0), "", CStr(rs(0))), "^" & Text.RegularExpressions.Regex.Escape(sPrefix) & "(\d+)$")
                    If m.Success Then nLast = Math.Max(nLast, CLng(m.Groups(1).Value))
                End While
            End Using
            Return sPrefix & (nLast + nStep).ToString(sFormat)
        Catch ex As Exception
            If bShowError Then MessageBox.Show(ex.Message, "MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function
End Module
