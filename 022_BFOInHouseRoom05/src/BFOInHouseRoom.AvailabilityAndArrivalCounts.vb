' Reads room-stay figures for the front office from SQL Server: revenue totals, availability,
' due-in and due-out counts, arrivals, reservations and shared-guest counts. The instance methods
' work through the object's own DBWork connection and its mvarID and mvarParent fields. Most
' shared methods fall into two groups. One group takes a connection string, opens and disposes its
' own connection, and logs plus shows a message box on failure. The other group runs on a
' caller-supplied connection that must already be open, and mostly swallows errors. ExecuteScalar
' results are converted implicitly, so a missing row or a failure usually surfaces as 0, False or
' Nothing.
Imports System.Data.SqlClient
Imports System.Net.Http
Imports System.Windows.Forms
Imports IxdaLio.ModLogger
Imports BLData60
Imports BLFOPhong05
Imports Guest05
Imports HotelSystemOptions
Imports Newtonsoft.Json

Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass

#Region "Variables"


#End Region

    ''' <summary>
    ''' Sums the rate-detail rows whose Parent equals this stay's mvarID, reading over the shared
    ''' DBWork connection, which must already be open. The inner Try turns any query or conversion
    ''' failure into 0, so the date-based fallback below still runs.
    ''' </summary>
    Public Function GetTotalAmountRoomRevenue() As Double
        Try
            Dim dbCom As New SqlCommand
            Dim strSQL As String
            strSQL = "select SUM(Rate) AS Toatal from DATA_FOTransactRoomsRateDetails " &
                    " where Parent=" & mvarID
            dbCom.CommandText = strSQL
            dbCom.Connection = DBWork
            Dim dTotal As Double
            Try
                dTotal = dbCom.ExecuteScalar
            Catch ex As Exception
                dTotal = 0
            End Try
            ' A missing or NULL sum makes the conversion above throw, so dTotal falls back to 0
            ' and the stay is priced as whole days times Rate. For example, 3 days at a Rate of
            ' 500 gives 1500. Days counts the nights between the dates, so an arrival at 14:00 and a
            ' departure at 12:00 three days later gives 3, because the calendar dates are compared.
            If dTotal <= 0 Then dTotal = DepartureDate.Date.Subtract(ArrivalDate.Date).Days * Rate
            GetTotalAmountRoomRevenue = dTotal
        Catch ex As Exception
            GetTotalAmountRoomRevenue = 0
        End Try
    End Function

    ''' <summary>
    ''' Opens its own connection from connectString and runs the room-type availability procedure
    ''' for the range D1 to D2, returning the single value it produces. On failure it logs the
    ''' error, shows a message box and returns 0.
    ''' </summary>
    Public Shared Function CountAvailableRoomByDate_D1D2_RoomType(ByVal connectString As String, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal mvarRT As Integer) As Integer
        Try
            ' The connection is created outside the inner Try, so a malformed connection string is
            ' handled by the outer Catch. Finally only runs once a connection object exists.
            Dim mConnect As New SqlClient.SqlConnection(connectString)
            Try
                Dim mCommand As New SqlClient.SqlCommand()
                Dim vSQL As String
                vSQL = "DATA_FOTransactRooms_GetAvailabilites_D1D2_RoomType_MinValue"
                mCommand.CommandText = vSQL
                mCommand.Connection = mConnect
                mCommand.Parameters.AddWithValue("@mvarRT", mvarRT)
                mCommand.Parameters.AddWithValue("@D1", dNgayDau)
                mCommand.Parameters.AddWithValue("@D2", dNgayCuoi)
                mCommand.CommandType = CommandType.StoredProcedure
                mConnect.Open()
                ' The Object from ExecuteScalar is converted implicitly to Integer. A NULL result
                ' throws InvalidCastException, which lands in the outer Catch, so the caller gets
                ' 0 after the message box.
                CountAvailableRoomByDate_D1D2_RoomType = mCommand.ExecuteScalar
            Finally
                If mConnect IsNot Nothing Then
                    ' Runs whether the query succeeds or fails, so the connection opened above is
                    ' released on every path out of the inner Try.
                    mConnect.Dispose()
                End If
            End Try
        Catch ex As System.Exception
            ' The StackTrace is built inside this method, so frame 0 is this method itself and
            ' methodName names the failing function in both the log and the message box. The same
            ' pattern repeats in every connection-string method below.
            Dim frame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            Dim methodName As String = frame.GetMethod().Name
            LogError(ex, "ERROR in: " & methodName & " " & ex.Message)
            MessageBox.Show("Có lỗi xảy ra/ERROR in: " & methodName & " " & ex.Message, "Availability Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same availability query family, but for all room types at once. The result is filled into a
    ''' new DataTable whose columns are whatever the procedure returns. On error the function
    ''' returns Nothing after logging, so callers must check for Nothing before reading rows.
    ''' </summary>
    Public Shared Function CountAvailableRoomByDate_D1D2_AllRoomType(ByVal connectString As String, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As DataTable
        Try
            Using cnn = New SqlClient.SqlConnection(connectString)
                Using mCommand = New SqlClient.SqlCommand()
                    Dim vSQL = "DATA_FOTransactRooms_GetAvailabilites_D1D2_ALLRoomType_MinValue"
                    mCommand.CommandText = vSQL
                    mCommand.Connection = cnn
                    mCommand.Parameters.AddWithValue("@D1", dNgayDau)
                    mCommand.Parameters.AddWithValue("@D2", dNgayCuoi)
                    mCommand.CommandType = CommandType.StoredProcedure
                    Using da = New SqlClient.SqlDataAdapter(mCommand)
                        Dim tAvail As DataTable = New DataTable
                        ' The connection is opened explicitly before Fill. The Using blocks close
                        ' and dispose adapter, command and connection when the table has been
                        ' filled or an exception escapes.
                        cnn.Open()
                        da.Fill(tAvail)

                        CountAvailableRoomByDate_D1D2_AllRoomType = tAvail
                    End Using
                End Using
            End Using
        Catch ex As System.Exception
            Dim frame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            Dim methodName As String = frame.GetMethod().Name
            LogError(ex, "ERROR in: " & methodName & " " & ex.Message)
            MessageBox.Show("Có lỗi xảy ra/ERROR in: " & methodName & " " & ex.Message, "Availability Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Night-audit due-in counts for one calendar day. The result starts as zero rooms and zero
    ''' guests, so the caller still gets a usable object when there is no row, when a column is NULL
    ''' or after a failure that was caught.
    ''' </summary>
    Public Shared Function CountDueIn(ByVal strConnect As String, ByVal dDate As Date) As DueInInfo
        CountDueIn = New DueInInfo With {.Rooms = 0, .Guests = 0}
        ' The connection is constructed outside the Try, so an invalid connection string
        ' propagates to the caller. Failures from Open onwards are logged and shown instead.
        Using mConnect = New SqlClient.SqlConnection(strConnect)
            Try
                mConnect.Open()
                Using mCommand = New SqlClient.SqlCommand("SP_NightAudit_CountDueIn", mConnect)
                    mCommand.CommandType = CommandType.StoredProcedure
                    ' Only the date part is sent. A dDate of 14:30 and one of 00:00 on the same
                    ' day therefore give the same counts.
                    mCommand.Parameters.AddWithValue("@AuditDate", dDate.Date)
                    Using reader As SqlDataReader = mCommand.ExecuteReader()
                        If reader.Read() Then
                            ' Column order matters: ordinal 0 is read as Guests and ordinal 1 as
                            ' Rooms. GetInt32 needs int columns. Any other type throws into the
                            ' Catch, possibly after Guests has already been set, so the result can
                            ' be partly filled.
                            If Not reader.IsDBNull(0) Then CountDueIn.Guests = reader.GetInt32(0)
                            If Not reader.IsDBNull(1) Then CountDueIn.Rooms = reader.GetInt32(1)
                        End If
                    End Using
                End Using
            Catch ex As System.Exception
                Dim frame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
                Dim methodName As String = frame.GetMethod().Name
                LogError(ex, "ERROR in: " & methodName & " " & ex.Message)
                MessageBox.Show("Có lỗi xảy ra/ERROR in: " & methodName & " " & ex.Message, "Availability Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Mirrors CountDueIn for departures. It has the same zero defaults, the same date truncation
    ''' and the same error handling, and calls SP_NightAudit_CountDueOut instead.
    ''' </summary>
    Public Shared Function CountDueOut(ByVal strConnect As String, ByVal dDate As Date) As DueOutInfo
        CountDueOut = New DueOutInfo With {.Rooms = 0, .Guests = 0}
        Using mConnect = New SqlClient.SqlConnection(strConnect)
            Try
                mConnect.Open()
                Using mCommand = New SqlClient.SqlCommand("SP_NightAudit_CountDueOut", mConnect)
                    mCommand.CommandType = CommandType.StoredProcedure
                    mCommand.Parameters.AddWithValue("@AuditDate", dDate.Date)
                    Using reader As SqlDataReader = mCommand.ExecuteReader()
                        If reader.Read() Then
                            ' As in CountDueIn, the first column is Guests and the second is
                            ' Rooms. Swapping either side would exchange the two counts without
                            ' any error.
                            If Not reader.IsDBNull(0) Then CountDueOut.Guests = reader.GetInt32(0)
                            If Not reader.IsDBNull(1) Then CountDueOut.Rooms = reader.GetInt32(1)
                        End If
                    End Using
                End Using
            Catch ex As System.Exception
                Dim frame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
                Dim methodName As String = frame.GetMethod().Name
                LogError(ex, "ERROR in: " & methodName & " " & ex.Message)
                MessageBox.Show("Có lỗi xảy ra/ERROR in: " & methodName & " " & ex.Message, "Availability Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Returns the allotment statistics the procedure produces for one company over FromDate to
    ''' ToDate. Its parameter names differ from the availability procedures and must match this
    ''' procedure exactly. On error it returns Nothing after logging and showing the message.
    ''' </summary>
    Public Shared Function CountAllottment_Remain_ByCompany_D1D2_AllRoomType(ByVal connectString As String, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal nCompanyID As Integer) As DataTable
        Try
            Using cnn = New SqlClient.SqlConnection(connectString)
                Using mCommand = New SqlClient.SqlCommand()
                    Dim vSQL = "SP_Report_Allotment_Statistics_Company_Pivot"
                    mCommand.CommandText = vSQL
                    mCommand.Connection = cnn
                    mCommand.Parameters.AddWithValue("@FromDate", dNgayDau)
                    mCommand.Parameters.AddWithValue("@ToDate", dNgayCuoi)
                    mCommand.Parameters.AddWithValue("@CompanyID", nCompanyID)
                    mCommand.CommandType = CommandType.StoredProcedure
                    Using da = New SqlClient.SqlDataAdapter(mCommand)
                        Dim tAvail As DataTable = New DataTable
                        cnn.Open()
                        da.Fill(tAvail)

                        CountAllottment_Remain_ByCompany_D1D2_AllRoomType = tAvail
                    End Using
                End Using
            End Using
        Catch ex As System.Exception
            Dim frame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            Dim methodName As String = frame.GetMethod().Name
            LogError(ex, "ERROR in: " & methodName & " " & ex.Message)
            MessageBox.Show("Có lỗi xảy ra/ERROR in: " & methodName & " " & ex.Message, "Availability Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Returns the pivoted availability table for every room type between D1 and D2. Its column set
    ''' is decided entirely by the procedure. It follows the same Nothing-on-error contract as the
    ''' other table-returning methods.
    ''' </summary>
    Public Shared Function CountAvailableRoomByDate_D1D2_AndAllRoomType_Pivoted(ByVal connectString As String, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As DataTable
        Try
            Using cnn = New SqlClient.SqlConnection(connectString)
                Using mCommand = New SqlClient.SqlCommand()
                    Dim vSQL = "DATA_FOTransactRooms_GetAvailabilites_D1D2_RoomType_Pivoted"
                    mCommand.CommandText = vSQL
                    mCommand.Connection = cnn
                    mCommand.Parameters.AddWithValue("@D1", dNgayDau)
                    mCommand.Parameters.AddWithValue("@D2", dNgayCuoi)
                    mCommand.CommandType = CommandType.StoredProcedure
                    Using da = New SqlClient.SqlDataAdapter(mCommand)
                        Dim tAvail As DataTable = New DataTable
                        cnn.Open()
                        da.Fill(tAvail)

                        CountAvailableRoomByDate_D1D2_AndAllRoomType_Pivoted = tAvail
                    End Using
                End Using
            End Using
        Catch ex As System.Exception
            Dim frame As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            Dim methodName As String = frame.GetMethod().Name
            LogError(ex, "ERROR in: " & methodName & " " & ex.Message)
            MessageBox.Show("Có lỗi xảy ra/ERROR in: " & methodName & " " & ex.Message, "Availability Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Counts arriving rooms between two dates on the caller's connection. The connection is passed
    ''' ByRef but never reassigned, so the caller's variable is unchanged. It must be open: a closed
    ''' connection makes ExecuteScalar throw, and the empty Catch then returns 0, which looks the
    ''' same as no arrivals.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDate(ByRef DBW As SqlClient.SqlConnection,
                                                   ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "DATA_FOTransactionRooms_GetArrivalsRooms"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.CommandType = CommandType.StoredProcedure
            ' The Object from ExecuteScalar is converted to Integer on return. Nothing, when there
            ' is no row, becomes 0. DBNull throws, is swallowed, and the Integer default 0 is
            ' returned.
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    Public Shared Function CountArrivalRoomsByDate(ByRef DBW As SqlClient.SqlConnection,
                                                   ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal nRoomType As Integer) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "DATA_FOTransactionRooms_GetArrivalsRooms"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.Parameters.AddWithValue("@mvarRoomType", nRoomType)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "In House Room Error: ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Takes the same parameters as the room-type overload of CountArrivalRoomsByDate but calls
    ''' DATA_FOTransactionRooms_GetArrivalsRoomsActure. Errors are swallowed silently and give 0.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDateActure(ByRef DBW As SqlClient.SqlConnection,
                                                   ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal nRoomType As Integer) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "DATA_FOTransactionRooms_GetArrivalsRoomsActure"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.Parameters.AddWithValue("@mvarRoomType", nRoomType)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Guest-count counterpart of the two-date CountArrivalRoomsByDate on the caller's open
    ''' connection, with no room-type filter. Any failure returns 0.
    ''' </summary>
    Public Shared Function CountArrivalGuestsByDate(ByRef DBW As SqlClient.SqlConnection,
                                           ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "DATA_FOTransactionRooms_GetArrivalsGuests"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function



    Public Shared Function CountArrivalRooomsByDate_National(ByRef DBW As SqlClient.SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal sMa As String) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "PRINT_TKNationalityStatistic_CountArrRoom"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.Parameters.AddWithValue("@mvarMa", sMa)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Guest-count version of CountArrivalRooomsByDate_National. It has the same parameters and the
    ''' same silent 0 on failure.
    ''' </summary>
    Public Shared Function CountArrivalGuestsByDate_National(ByRef DBW As SqlClient.SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal sMa As String) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "PRINT_TKNationalityStatistic_CountArrGuest"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.Parameters.AddWithValue("@mvarMa", sMa)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Same parameters as CountArrivalGuestsByDate_National but calls the _ByParent procedure, so
    ''' the two can return different counts for the same inputs.
    ''' </summary>
    Public Shared Function CountArrivalGuestsByDate_National_ByParent(ByRef DBW As SqlClient.SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal sMa As String) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "PRINT_TKNationalityStatistic_CountArrGuest_ByParent"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.Parameters.AddWithValue("@mvarMa", sMa)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Counts reservations made in the date range through DATA_COUNT_RESERVATIN_MADE on the
    ''' caller's connection. A failure is returned as 0.
    ''' </summary>
    Public Shared Function CountResevationMadeByDate(ByRef DBW As SqlClient.SqlConnection,
                                                    ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "DATA_COUNT_RESERVATIN_MADE"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Counterpart of CountResevationMadeByDate for cancelled reservations. It has identical
    ''' parameters and error behaviour.
    ''' </summary>
    Public Shared Function CountResevationCancelledByDate(ByRef DBW As SqlClient.SqlConnection,
                                                   ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "DATA_COUNT_RESERVATIN_CANCELLED"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Takes the same inputs as CountArrivalGuestsByDate but calls the Acture guest procedure.
    ''' Errors give 0.
    ''' </summary>
    Public Shared Function CountArrivalGuestsByDateActure(ByRef DBW As SqlClient.SqlConnection,
                                           ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "DATA_FOTransactionRooms_GetArrivalsGuestsActure"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Runs the EndDay variant of the Acture guest-arrival procedure with the same two dates. Any
    ''' failure returns 0.
    ''' </summary>
    Public Shared Function Night_CountArrivalGuestsActure(ByRef DBW As SqlClient.SqlConnection,
                                           ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "DATA_FOTransactionRooms_GetArrivalsGuestsActureEndDay"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Reads the Deposit of one stay row by ID. An unknown ID yields Nothing, which converts to 0.
    ''' A NULL Deposit throws InvalidCastException, which is caught, so 0 is returned. Only that
    ''' exception type is caught, so SQL errors and a closed connection reach the caller.
    ''' </summary>
    Public Shared Function GetDeposit(ByRef DBW As SqlClient.SqlConnection, ByVal nID As Integer) As Double
        Try
            Dim vSQL As String
            Dim mCommand As New SqlClient.SqlCommand
            vSQL = "Select Deposit From DATA_FOTransactRooms Where ID=" & nID
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.CommandType = CommandType.Text
            Return mCommand.ExecuteScalar
        Catch ex As InvalidCastException

        End Try
    End Function

    ''' <summary>
    ''' Reads the IsNet flag of one stay row. An unknown ID converts from Nothing to False, and a
    ''' NULL value or any exception also returns False. A missing flag therefore cannot be told
    ''' apart from False.
    ''' </summary>
    Public Shared Function GetIsNet(ByRef DBW As SqlClient.SqlConnection, ByVal nID As Integer) As Boolean
        Try
            Dim vSQL As String
            Dim mCommand As New SqlClient.SqlCommand
            vSQL = "Select IsNet From DATA_FOTransactRooms Where ID=" & nID
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.CommandType = CommandType.Text
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Totals room revenue and fixed charges over the rows loaded by this record's mvarParent. It
    ''' adds into the caller's ByRef variables without resetting them, so pass zeros. For example,
    ''' starting from 0, rooms with revenue 1000 and 600 and fixed charges 50 and 0 leave dRoomRev
    ''' 1600 and dFixCharge 50, and the method returns 1650.
    ''' </summary>
    Public Function GetTotalAmountGroup(ByRef dRoomRev As Double, ByRef dFixCharge As Double) As Double
        Try
            Dim mCols As BFOColInHouseMini
            mCols = New BFOColInHouseMini
            ' The collection reuses this object's DBWork, so it loads over the same connection and
            ' needs it open too.
            mCols.DBWork = DBWork
            mCols.LoadByParent(mvarParent)
            For Each mRoom As BFOInHouseMini In mCols
                ' Only rows with ParentMe 0 and a status at or below CHECKED_IN contribute. Rows
                ' whose ParentMe points at another row are skipped.
                If (mRoom.ParentMe = 0) And (mRoom.Status <= TypeStatusRoom.CHECKED_IN) Then
                    dRoomRev = dRoomRev + mRoom.GetTotalAmountRoomRevenue(False)
                    dFixCharge = dFixCharge + mRoom.GetTotalAmountFixCharge
                End If
            Next

            GetTotalAmountGroup = dRoomRev + dFixCharge
        Catch ex As Exception
            ' On failure the return value is 0, but the ByRef totals keep whatever was added
            ' before the exception, so the outputs and the return value can disagree.
            GetTotalAmountGroup = 0
        End Try
    End Function


    Public Shared Function CountDayUseGuests(ByRef DBW As SqlClient.SqlConnection, ByVal dNgayThang As Date) As Integer
        Try
            Dim mCommand As SqlClient.SqlCommand
            mCommand = New SqlClient.SqlCommand
            Dim vSQL As String
            vSQL = "DATA_FOTransactionRooms_GetDayUseGuests"
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            mCommand.CommandType = CommandType.StoredProcedure
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Đếm tất cả các khách liên quan phòng, để show alert khi dùng.
    ''' </summary>
    ''' <param name="DBW">Connection.</param>
    ''' <param name="nIDMainGuest">ID phòng chính với ParentMe = 0.</param>
    ''' <returns>Count tổng tất cả người ở Parent.</returns>
    Public Shared Function CountSharedGuests(ByRef DBW As SqlClient.SqlConnection, ByVal nIDMainGuest As Integer) As Integer
        Try
            Dim vSQL As String
            Dim mCommand As New SqlClient.SqlCommand
            'Chỉ lấy ra những khách còn trong HOTEL (ngoài hotel hoặc out đều không tính)
            vSQL = "Select COUNT(ID) from DATA_FOTransactRooms Where ParentMe=" & nIDMainGuest & " AND Status <=1"
            ' Counts rows whose ParentMe is the given main row's ID and whose Status is 1 or less.
            ' The main row itself has ParentMe 0, so it is not among the rows counted by this
            ' query.
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.CommandType = CommandType.Text
            ' COUNT always returns a row, so no matches gives 0 rather than NULL. A closed
            ' connection or other error is swallowed and also gives 0.
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Đếm tất cả các khách liên quan phòng, để show alert khi dùng.
    ''' </summary>
    ''' <param name="DBW">Connection.</param>
    ''' <param name="nIDMainGuest">ID phòng chính với ParentMe = 0.</param>
    ''' <param name="nStatus">Status phòng cần đếm.</param>
    ''' <returns>Count tổng tất cả người ở Parent kèm theo Status.</returns>
    Public Shared Function CountSharedGuests(ByRef DBW As SqlClient.SqlConnection, ByVal nIDMainGuest As Integer, ByVal nStatus As BFOInHouseRoom.TypeStatusRoom) As Integer
        Try
            Dim vSQL As String
            Dim mCommand As New SqlClient.SqlCommand
            ' The status is matched exactly rather than as an upper bound. Passing one status
            ' counts only rows with that status, whereas the overload above includes every status
            ' up to 1.
            vSQL = "Select COUNT(ID) from DATA_FOTransactRooms Where ParentMe=" & nIDMainGuest & " AND Status =" & nStatus
            mCommand.CommandText = vSQL
            mCommand.Connection = DBW
            mCommand.CommandType = CommandType.Text
            Return mCommand.ExecuteScalar
        Catch ex As Exception

        End Try
    End Function


End Class
