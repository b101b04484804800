' Wraps a set of SQL Server stored procedures and table-valued functions that report room
' occupancy, out-of-order rooms, arrivals, departures and room revenue for the dates passed in.
' Methods that return tables fill a new DataTable through a SqlDataAdapter and, on any exception,
' show a message box and return Nothing. Methods that return a number call ExecuteScalar and, on
' any exception, silently return 0. All methods are Shared and keep no state; the only thing
' shared between calls is the connection DBW, which the caller owns and must keep usable.
Imports BLData60
Imports System.Data.SqlClient
Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass
#Region "Statistic Modules"

    ''' <summary>
    ''' Runs the forecast departing-guest procedure with dNgayDau and dNgayCuoi and returns its
    ''' rows. If the call fails, the error text is shown in a dialog and the caller gets Nothing,
    ''' not an empty table, so callers must check for Nothing before reading rows.
    ''' </summary>
    Public Shared Function GetDepGUest_Forecast(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As DataTable

        Try
            Dim cmdW As New SqlClient.SqlCommand
            Dim daW As New SqlClient.SqlDataAdapter
            Dim dtB As New DataTable
            ' The procedure name becomes CommandText. It runs as a stored procedure only because
            ' CommandType is set to StoredProcedure before Fill executes.
            Dim sSQL As String = "DATA_FOTransactRoom_GetDEP_GUEST_Date_Forecast"

            cmdW.CommandText = sSQL
            cmdW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmdW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmdW.CommandType = CommandType.StoredProcedure
            cmdW.Connection = DBW
            daW.SelectCommand = cmdW
            ' Fill opens DBW itself if it is closed and closes it again afterwards, so this
            ' table-returning path works with either an open or a closed connection. The scalar
            ' methods further down do not.
            daW.Fill(dtB)
            Return dtB
        Catch ex As Exception

            ' After the dialog closes, execution reaches End Function without a Return, so the
            ' result is Nothing.
            MessageBox.Show(ex.Message.ToString, "Get Dep Guest FORECAST", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function

    Public Shared Function GetOcc_OneDay(ByRef DBW As SqlClient.SqlConnection, dNgayThang As Date, Optional bIncludesDayUse As Integer = 1) As DataTable
        Try
            Dim cmdW As New SqlClient.SqlCommand
            Dim daW As New SqlClient.SqlDataAdapter
            Dim dtB As New DataTable
            Dim sSQL As String = "DATA_FOTransactRoom_GetOCC_RoomType_Date"

            cmdW.CommandText = sSQL
            cmdW.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            ' AddWithValue infers the SQL type from the .NET value, so this goes to the server as
            ' an int, and the two dates go as datetime.
            cmdW.Parameters.AddWithValue("@mvarIncludeDayUse", bIncludesDayUse)
            cmdW.CommandType = CommandType.StoredProcedure
            cmdW.Connection = DBW
            daW.SelectCommand = cmdW
            daW.Fill(dtB)
            Return dtB
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, "Get OCC One Day", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function GetOcc_DurationDay_RoomType(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, ByRef dNgayCuoi As Date, sRoomTypeCode As String) As DataTable

    End Function
    Public Shared Function GetOcc_DurationDay_RoomType(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, ByRef dNgayCuoi As Date, nRoomTypeID As Integer) As DataTable

    End Function
    ''' <summary>
    ''' Returns occupancy rows for the two dates through the FORECAST_GET_OCC_DATE procedure,
    ''' together with the same day-use flag as GetOcc_OneDay. On failure it shows a dialog and
    ''' returns Nothing.
    ''' </summary>
    Public Shared Function GetOcc_DurationDay(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, ByRef dNgayCuoi As Date, Optional bIncludesDayUse As Integer = 1) As DataTable
        Try
            Dim cmdW As New SqlClient.SqlCommand
            Dim daW As New SqlClient.SqlDataAdapter
            Dim dtB As New DataTable
            Dim sSQL As String = "FORECAST_GET_OCC_DATE"

            cmdW.CommandText = sSQL
            ' Parameter names must match the procedure's declared parameter names. Because
            ' CommandType is StoredProcedure, SqlClient binds them by name, so the order of these
            ' AddWithValue calls does not matter.
            cmdW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmdW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmdW.Parameters.AddWithValue("@mvarIncludeDayUse", bIncludesDayUse)
            cmdW.CommandType = CommandType.StoredProcedure
            cmdW.Connection = DBW
            daW.SelectCommand = cmdW
            daW.Fill(dtB)
            Return dtB
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, "Get OCC Duration Day", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function
    ''' <summary>
    ''' Selects every column from the table-valued function dbo.GetRoomsOOOForecastTotalOneDay for
    ''' the two dates. It uses plain command text rather than a procedure call because a
    ''' table-valued function can only be queried from a SELECT.
    ''' </summary>
    Public Shared Function GetOOO_TotalOneDay_Duration(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, ByRef dNgayCuoi As Date) As DataTable

        Try
            Dim cmdW As New SqlClient.SqlCommand
            Dim daW As New SqlClient.SqlDataAdapter
            Dim dtB As New DataTable
            ' @mvarNgayDau and @mvarNgayCuoi in this text are real SQL parameters filled by the
            ' AddWithValue calls below, not values spliced into the string. Renaming either one
            ' requires changing both this text and the matching AddWithValue call.
            Dim sSQL As String = "SELECT * FROM dbo.GetRoomsOOOForecastTotalOneDay(@mvarNgayDau, @mvarNgayCuoi)"

            cmdW.CommandText = sSQL
            cmdW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmdW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' Text is required here. With StoredProcedure, the whole SELECT statement would be
            ' treated as a procedure name.
            cmdW.CommandType = CommandType.Text
            cmdW.Connection = DBW
            daW.SelectCommand = cmdW
            daW.Fill(dtB)
            Return dtB
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, "Get OOO Duration Day", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as GetOOO_TotalOneDay_Duration, but it reads
    ''' dbo.GetRoomsOCCForecastTotalOneDay. It returns that function's rows, or Nothing after
    ''' showing a dialog if the query fails.
    ''' </summary>
    Public Shared Function GetOCC_TotalOneDay_Duration(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, ByRef dNgayCuoi As Date) As DataTable

        Try
            Dim cmdW As New SqlClient.SqlCommand
            Dim daW As New SqlClient.SqlDataAdapter
            Dim dtB As New DataTable
            Dim sSQL As String = "SELECT * FROM dbo.GetRoomsOCCForecastTotalOneDay(@mvarNgayDau, @mvarNgayCuoi)"

            cmdW.CommandText = sSQL
            cmdW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmdW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmdW.CommandType = CommandType.Text
            cmdW.Connection = DBW
            daW.SelectCommand = cmdW
            daW.Fill(dtB)
            Return dtB
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, "Get OOO Duration Day", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns rows from the FORECAST_GET_OOO_DATE procedure. Only the two dates are sent to the
    ''' server.
    ''' </summary>
    Public Shared Function GetOOO_DurationDay(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, ByRef dNgayCuoi As Date, Optional bIncludesDayUse As Integer = 1) As DataTable

        Try
            Dim cmdW As New SqlClient.SqlCommand
            Dim daW As New SqlClient.SqlDataAdapter
            Dim dtB As New DataTable
            Dim sSQL As String = "FORECAST_GET_OOO_DATE"

            cmdW.CommandText = sSQL
            cmdW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmdW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmdW.CommandType = CommandType.StoredProcedure
            cmdW.Connection = DBW
            daW.SelectCommand = cmdW
            daW.Fill(dtB)
            Return dtB
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, "Get OOO Duration Day", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Function
    ''' <summary>
    ''' Returns the single value from the expected-departures-by-room-type procedure as an Integer.
    ''' ExecuteScalar, unlike Fill, needs DBW to be open already; on a closed connection it throws,
    ''' the empty Catch swallows the error, and the result is 0.
    ''' </summary>
    Public Shared Function CountDeparturesRoomsByDateExpected_RoomType(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date, nRoomType As Integer) As Integer

        Try
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetDeparturesRoomsExpected_RoomType"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.Parameters.AddWithValue("@mvarRoomType", nRoomType)
            cmW.CommandType = CommandType.StoredProcedure
            ' ExecuteScalar returns an Object that is converted to Integer on return. Nothing (no
            ' rows) becomes 0, while DBNull throws InvalidCastException, which the Catch turns
            ' into the default 0.
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Returns the expected-departures revenue procedure's scalar converted to Integer. A 0 result
    ''' cannot be told apart from a failed call.
    ''' </summary>
    Public Shared Function CountDeparturesRoomsByDateExpected_Revenue(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetDeparturesRoomsExpected_Revenue"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            ' If the procedure yields a non-integer number, the conversion to Integer rounds half
            ' to even: 2.5 gives 2, 3.5 gives 4, and 2.6 gives 3.
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Returns the forecast room revenue scalar for the two dates as a Double. On any error, or on
    ''' DBNull, the result falls back to 0.0.
    ''' </summary>
    Public Shared Function GetForecastRoomsRevenueByDate(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Double

        Try
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRoomsForecastRevenue"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            ' Converting to Double keeps fractions, so 1234.56 stays 1234.56 instead of being
            ' rounded as in the Integer-returning methods.
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Same as GetForecastRoomsRevenueByDate but calls the actual-revenue procedure, which lets
    ''' callers compare forecast and actual figures for the same two dates.
    ''' </summary>
    Public Shared Function GetActualRoomsRevenueByDate(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Double

        Try
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRoomsActualRevenue"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Counts departing guests for the two dates through a scalar procedure. It returns 0 on empty
    ''' results, on DBNull and on any exception.
    ''' </summary>
    Public Shared Function CountDeparturesGuestsByDate(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetDeparturesGuests"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Counts departing guests using the procedure with the Acture suffix. Apart from the procedure
    ''' name, it works the same as CountDeparturesGuestsByDate.
    ''' </summary>
    Public Shared Function CountDeparturesGuestsByDateActure(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetDeparturesGuestsActure"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Counts expected departing guests. The pattern matches the other scalar counters: an open DBW
    ''' is needed, and 0 is returned on failure.
    ''' </summary>
    Public Shared Function CountDeparturesGuestsByDateExpected(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetDeparturesGuestsExpected"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Counts arrival rooms through the Acture arrivals procedure and returns its scalar converted
    ''' to Integer.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDateActure(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsActure"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Counts arrival rooms using the EndDay variant of the Acture arrivals procedure, with the
    ''' same two date parameters and the same 0 fallback.
    ''' </summary>
    Public Shared Function Night_CountArrivalRoomsActure(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsActureEndDay"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Counts expected arrival rooms filtered by a confirmed flag, which is sent to the procedure
    ''' as an integer.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDateExpected_Confirmed(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date, bConfirmed As Boolean) As Integer

        Try
            Dim nConfirmed As Integer

            ' The Boolean is mapped by hand so the procedure receives 1 for True and 0 for False,
            ' rather than relying on how a Boolean would be typed by AddWithValue.
            If bConfirmed = True Then
                nConfirmed = 1
            Else
                nConfirmed = 0
            End If

            ' Assigning to the function name sets the return value ahead of time, so any exception
            ' thrown after this point leaves 0 as the result.
            CountArrivalRoomsByDateExpected_Confirmed = 0
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsExpected_Confirmed_New"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' The earlier example: passing bConfirmed = False sends @mvarConfirmed = 0.
            cmW.Parameters.AddWithValue("@mvarConfirmed", nConfirmed)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Like CountArrivalRoomsByDateExpected_Confirmed, but it also passes nIsBlock, a
    ''' TypeStatusBlock value, to a separate procedure that takes an extra block filter.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDateExpected_Confirmed_IsBlock(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date, bConfirmed As Boolean, nIsBlock As TypeStatusBlock) As Integer

        Try
            Dim nConfirmed As Integer

            If bConfirmed = True Then
                nConfirmed = 1
            Else
                nConfirmed = 0
            End If

            CountArrivalRoomsByDateExpected_Confirmed_IsBlock = 0
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsExpected_Confirmed_IsBlock"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.Parameters.AddWithValue("@mvarConfirmed", nConfirmed)
            ' nIsBlock is handed to AddWithValue as the enum value itself. The procedure receives
            ' whatever that enum member carries.
            cmW.Parameters.AddWithValue("@mvarIsBlock", nIsBlock)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Counts expected arrival rooms in the waiting state for the two dates. It returns 0 if the
    ''' scalar is missing, is DBNull, or the call fails.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDateExpected_Waiting(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            ' Sets 0 as the fallback return value before any database work starts.
            CountArrivalRoomsByDateExpected_Waiting = 0
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsExpected_Waiting"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    Public Shared Function CountArrivalRoomsByDateExpected(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            ' Sets 0 as the result so that an exception in the command setup or execution returns
            ' 0.
            CountArrivalRoomsByDateExpected = 0
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsExpected"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Calls the same procedure and sends the same three parameters as the four-argument
    ''' CountArrivalRoomsByDateExpected overload, so both give the same count for the same inputs.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDateExpected_RoomType(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date, nRoomType As Integer) As Integer

        Try
            CountArrivalRoomsByDateExpected_RoomType = 0
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsExpected"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' Adding @mvarRoomType is the only thing that separates this call from the unfiltered
            ' two-date count.
            cmW.Parameters.AddWithValue("@mvarRoomType", nRoomType)

            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Returns the expected-arrivals revenue procedure's scalar as an Integer. Any fraction is
    ''' rounded half to even, as in CountDeparturesRoomsByDateExpected_Revenue.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDateExpected_Revenue(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            CountArrivalRoomsByDateExpected_Revenue = 0
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsExpected_Revenue"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Sends the same procedure name and the same two dates as the two-date
    ''' CountArrivalRoomsByDateExpected, so for equal inputs it returns the same count.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDateExpected_Forecast(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            CountArrivalRoomsByDateExpected_Forecast = 0
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsExpected"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Counts expected arrival rooms through the FIT-suffixed procedure, with the usual two date
    ''' parameters and the 0 fallback.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDateExpected_FIT(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            CountArrivalRoomsByDateExpected_FIT = 0
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsExpected_FIT"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Counts expected arrival rooms through the GRP-suffixed procedure. It works the same way as
    ''' the FIT variant.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDateExpected_GRP(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer

        Try
            CountArrivalRoomsByDateExpected_GRP = 0
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsExpected_GRP"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function
    Public Shared Function CountArrivalRoomsByDateExpected(ByRef DBW As SqlClient.SqlConnection, dNgayDau As Date, dNgayCuoi As Date, nIDRoomType As Integer) As Integer

        Try
            CountArrivalRoomsByDateExpected = 0
            Dim cmW As New SqlClient.SqlCommand
            Dim strSQL As String = "DATA_FOTransactionRooms_GetArrivalsRoomsExpected"
            cmW.CommandText = strSQL
            cmW.Connection = DBW
            cmW.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            cmW.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' nIDRoomType is sent as an int. A value that matches no room type reaches the
            ' procedure unchanged, and the result depends entirely on the server side.
            cmW.Parameters.AddWithValue("@mvarRoomType", nIDRoomType)
            cmW.CommandType = CommandType.StoredProcedure
            Return cmW.ExecuteScalar

        Catch ex As Exception
        End Try

    End Function

#End Region
End Class
