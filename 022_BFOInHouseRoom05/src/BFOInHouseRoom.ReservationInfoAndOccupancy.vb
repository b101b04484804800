' Reads reservation details for one in-house room record and counts rooms and guests for occupancy
' figures, all against a SQL Server connection. Instance methods use the object's own DBWork
' connection with mvarID (the room-transaction row) and mvarParent (its reservation row), and they
' write their results into the object's mvarRes fields. Shared methods take the connection as a
' parameter and return counts directly. The occupancy helpers build a one-day window from midnight
' to 23:59:59, add arrival and stay-over counts, and the multi-day version averages the daily
' percentages. Each method wraps its work in Try/Catch: some show a message box and others swallow
' the error, and a failed lookup yields 0, False or -1 instead of throwing. Option Compare Text
' makes the string comparisons here case-insensitive.
Option Compare Text
Imports BLData60
Imports BLFOPhong05


Partial Class  BFOInHouseRoom
    Inherits BNHBaseDataClass
#Region "Things that set/get"

#End Region

#Region "Things that Loaded"


    ''' <summary>
    ''' Looks up the room-transaction ID for a GUID on the supplied connection, with the GUID
    ''' formatted into the SQL text as a quoted string. If no row matches, the ID is NULL or the
    ''' query fails, control reaches End Function without a Return, so the caller gets 0, the
    ''' Integer default; a failure also shows a message box. The connection must already be open,
    ''' because the command is executed without opening it.
    ''' </summary>
    Public Shared Function Get_ID_ByGUID(ByRef DBW As System.Data.SqlClient.SqlConnection, ByVal sGUID As Guid) As Integer
        Try
            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String

            strSQL = "SELECT ID From DATA_FOTransactRooms WHERE [Guid]='" & sGUID.ToString & "'"

            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBW

            objSQLCommand.CommandType = CommandType.Text
            Dim Result As Object
            Result = objSQLCommand.ExecuteScalar()
            ' ExecuteScalar returns Nothing when no row comes back and DBNull when the column is
            ' NULL, so both checks are needed before CInt, which throws on DBNull.
            If Not IsDBNull(Result) AndAlso Result IsNot Nothing Then
                Return CInt(Result)
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, "Get ID By GUID", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Reads the reservation source of the parent reservation, keyed by mvarParent on the
    ''' instance's DBWork connection. It returns 0 when the reservation is missing, when the column
    ''' is NULL or after an error.
    ''' </summary>
    Public Function Get_Source_FromReservation() As Integer

        Try
            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String

            strSQL = "SELECT ResevationSource FROM DATA_FOReservation WHERE ID=" & mvarParent

            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBWork

            objSQLCommand.CommandType = CommandType.Text
            Dim Result As Object

            Result = objSQLCommand.ExecuteScalar()
            If Not IsDBNull(Result) AndAlso Result IsNot Nothing Then
                Return CInt(Result)
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Follows the same pattern as Get_Source_FromReservation but reads the ReservationType column.
    ''' The WHERE clause uses the concatenated mvarParent value, so the result depends only on
    ''' mvarParent.
    ''' </summary>
    Public Function Get_Type_FromReservation() As Integer
        Try
            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String

            strSQL = "SELECT ReservationType FROM DATA_FOReservation WHERE ID=" & mvarParent

            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBWork
            objSQLCommand.Parameters.AddWithValue("@mvarID", mvarID)

            objSQLCommand.CommandType = CommandType.Text
            Dim Result As Object

            Result = objSQLCommand.ExecuteScalar()
            If Not IsDBNull(Result) AndAlso Result IsNot Nothing Then
                Return CInt(Result)
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern for the Market column of the parent reservation, and returns 0 when
    ''' there is no row, the value is NULL or an error occurs.
    ''' </summary>
    Public Function Get_Market_FromReservation() As Integer
        Try
            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String

            strSQL = "SELECT Market FROM DATA_FOReservation WHERE ID=" & mvarParent

            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBWork
            objSQLCommand.Parameters.AddWithValue("@mvarID", mvarID)

            objSQLCommand.CommandType = CommandType.Text
            Dim Result As Object

            Result = objSQLCommand.ExecuteScalar()
            If Not IsDBNull(Result) AndAlso Result IsNot Nothing Then
                Return CInt(Result)
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Copies the booker's name, phone, fax and email from the parent reservation into the matching
    ''' mvarRes fields, but only into fields that are blank after trimming, so values already set on
    ''' this room are kept. The group code (ReservCode) is overwritten whenever a row is found. The
    ''' method returns True even when no reservation row exists, and False only after an error.
    ''' </summary>
    Public Function LoadBookBy() As Boolean
        Dim strSQL As String = ""
        Dim objSQLCommand As New SqlClient.SqlCommand
        Dim rsLoad As SqlClient.SqlDataReader = Nothing
        Try
            strSQL = "Select BookedBy, BookByPhone, BookByFax, BookByEmail,ReservCode FROM DATA_FOReservation WHERE ID =" & mvarParent
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBWork
            objSQLCommand.CommandType = CommandType.Text
            rsLoad = objSQLCommand.ExecuteReader
            If rsLoad.Read Then
                '' Truong BookedBy
                If mvarResBookBy.Trim = "" Then
                    ' IIf evaluates both branches, so GetValue runs even for NULL columns. That
                    ' causes no error, because GetValue returns DBNull instead of throwing, and
                    ' the IsDBNull test then selects the empty string.
                    mvarResBookBy = IIf(rsLoad.IsDBNull(0), "", rsLoad.GetValue(0))
                End If

                '' Truong Phone

                If mvarResContactPhone.Trim = "" Then
                    mvarResContactPhone = IIf(rsLoad.IsDBNull(1), "", rsLoad.GetValue(1))
                End If

                '' Truong Fax
                If mvarResContactFax.Trim = "" Then
                    mvarResContactFax = IIf(rsLoad.IsDBNull(2), "", rsLoad.GetValue(2))
                End If

                '' Truong Email
                If mvarResContactEmail.Trim = "" Then
                    mvarResContactEmail = IIf(rsLoad.IsDBNull(3), "", rsLoad.GetValue(3))
                End If

                '  Them vao sau

                mvarResGroupCode = IIf(rsLoad.IsDBNull(4), "", rsLoad.GetValue(4))


            End If
            ' The reader has to be closed because DBWork is shared. Without Multiple Active Result
            ' Sets, SqlClient allows only one open reader per connection, so any later command on
            ' DBWork would fail while this reader stays open.
            rsLoad.Close()
            objSQLCommand = Nothing

            Return True
        Catch ex As System.Exception
            ' On error the reader may be Nothing (never opened) or already closed, so both
            ' conditions are checked before it is closed.
            If rsLoad IsNot Nothing AndAlso Not rsLoad.IsClosed Then rsLoad.Close()
            MessageBox.Show(ex.Message.ToString, "Get Book By", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the confirmation flag from the parent reservation together with the market, type,
    ''' source and special lookups of this room row (mvarID). The room row is inner-joined to its
    ''' reservation, so a room with no reservation returns no row: the fields stay unchanged and
    ''' True is still returned. The lookups are left-joined, so a room whose lookup ID is not found
    ''' still returns a row, with those columns NULL.
    ''' </summary>
    Public Function LoadReservationInfo() As Boolean
        Dim strSQL As String = ""
        Dim objSQLCommand As New SqlClient.SqlCommand
        Dim rsLoad As SqlClient.SqlDataReader = Nothing
        Try

            strSQL = "SELECT     dbo.DATA_FOReservation.Confirmed, dbo.DMUC_FOReservationMarket.ID AS MarketID, " _
                & "dbo.DMUC_FOReservationMarket.Ma AS MarketMa,  dbo.DMUC_FOReservationMarket.Ten AS MarketTen, " _
                & "dbo.DMUC_FOReservationType.ID AS TypeID, dbo.DMUC_FOReservationType.Ten AS TypeTen,   " _
                & "dbo.DMUC_FOReservationSource.ID AS SourceID, dbo.DMUC_FOReservationSource.Ma AS SourceMa, dbo.DMUC_FOReservationSource.Ten AS SourceTen,  " _
                & "dbo.DMUC_FOSpecial.ID AS SpecialID, dbo.DMUC_FOSpecial.Ma AS SpecialMa, dbo.DMUC_FOSpecial.Ten AS SpecialTen " _
                & "FROM         dbo.DATA_FOTransactRooms INNER JOIN  dbo.DATA_FOReservation ON dbo.DATA_FOTransactRooms.Parent = dbo.DATA_FOReservation.ID " _
                & "LEFT OUTER JOIN dbo.DMUC_FOSpecial ON dbo.DATA_FOTransactRooms.ResSpecial = dbo.DMUC_FOSpecial.ID LEFT OUTER JOIN dbo.DMUC_FOReservationType " _
                & "ON dbo.DATA_FOTransactRooms.ResType = dbo.DMUC_FOReservationType.ID LEFT OUTER JOIN " _
                & "dbo.DMUC_FOReservationSource ON dbo.DATA_FOTransactRooms.ResSource = dbo.DMUC_FOReservationSource.ID LEFT OUTER JOIN dbo.DMUC_FOReservationMarket ON dbo.DATA_FOTransactRooms.ResMarket = dbo.DMUC_FOReservationMarket.ID " _
                & " WHERE     (dbo.DATA_FOTransactRooms.ID =" & mvarID & ")"
            ' The ordinal indexes read below (0 to 11) follow the SELECT column order exactly, so
            ' adding or reordering a column in the query shifts every later index.
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBWork
            objSQLCommand.CommandType = CommandType.Text
            rsLoad = objSQLCommand.ExecuteReader
            If rsLoad.Read Then
                '' Truong Confirmed
                mvarResConfirmed = IIf(rsLoad.IsDBNull(0), False, rsLoad.GetValue(0))

                ''Truong Marketing--
                mvarResMarket.ID = IIf(rsLoad.IsDBNull(1), 0, rsLoad.GetValue(1))
                ' Example: a room whose ResMarket holds an ID that is absent from
                ' DMUC_FOReservationMarket gets NULL in columns 1 to 3, so the market becomes ID 0
                ' with an empty code and an empty name.
                mvarResMarket.Ma = IIf(rsLoad.IsDBNull(2), "", rsLoad.GetValue(2))
                mvarResMarket.Ten = IIf(rsLoad.IsDBNull(3), "", rsLoad.GetValue(3))

                ''Truong Book Type--

                mvarResType.ID = IIf(rsLoad.IsDBNull(4), 0, rsLoad.GetValue(4))
                ' The type lookup selects no code column, so this method never changes
                ' mvarResType.Ma.
                mvarResType.Ten = IIf(rsLoad.IsDBNull(5), "", rsLoad.GetValue(5))

                ''Truong Book Source--
                mvarResSource.ID = IIf(rsLoad.IsDBNull(6), 0, rsLoad.GetValue(6))
                mvarResSource.Ma = IIf(rsLoad.IsDBNull(7), "", rsLoad.GetValue(7))
                mvarResSource.Ten = IIf(rsLoad.IsDBNull(8), "", rsLoad.GetValue(8))

                ''Truong Book Special--
                mvarResSpecial.ID = IIf(rsLoad.IsDBNull(9), 0, rsLoad.GetValue(9))
                mvarResSpecial.Ma = IIf(rsLoad.IsDBNull(10), "", rsLoad.GetValue(10))
                mvarResSpecial.Ten = IIf(rsLoad.IsDBNull(11), "", rsLoad.GetValue(11))
            End If
            ' The reader is closed for the same shared-connection reason as in LoadBookBy, so that
            ' later commands on DBWork can run.
            rsLoad.Close()
            objSQLCommand = Nothing

            Return True
        Catch ex As System.Exception
            If rsLoad IsNot Nothing AndAlso Not rsLoad.IsClosed Then rsLoad.Close()
            MessageBox.Show(ex.Message.ToString, "Get Reservation Infomation", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the day's occupancy percentage: rooms arriving plus rooms staying over on dDate,
    ''' divided by nTotalRooms, times 100, rounded to two decimals. The window runs from midnight to
    ''' 23:59:59 of dDate, so its time part is ignored. Example: 30 arrivals and 45 stay-overs with
    ''' nTotalRooms = 150 give 75 / 150 * 100 = 50.00. The method returns -1 after an error.
    ''' </summary>
    Public Shared Function GetOccupancyDay(ByRef DBW As System.Data.SqlClient.SqlConnection, dDate As DateTime, ByRef nTotalRooms As Integer) As Double
        Try
            Dim nArrivalsRooms As Integer = CountArrivalRoomsByDate(DBW, dDate.Date, dDate.Date.Add(New TimeSpan(23, 59, 59)))
            Dim nStayOversRooms As Integer = CountStayOversRoomsByDate(DBW, dDate.Date, dDate.Date.Add(New TimeSpan(23, 59, 59)))
            ' CDbl makes this a floating-point division, so whole-number counts can give a
            ' fractional percentage. nTotalRooms must be nonzero for a finite value, because a
            ' zero divisor in Double arithmetic gives Infinity or NaN, not an exception.
            Return Math.Round(CDbl(nArrivalsRooms + nStayOversRooms) / nTotalRooms * 100, 2)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Occupancy", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the raw number of occupied rooms on dDate, meaning arrivals plus stay-overs over the
    ''' same midnight-to-23:59:59 window as GetOccupancyDay, without dividing by a room total. A
    ''' return value of -1 means an error occurred.
    ''' </summary>
    Public Shared Function GetOccupiedDay(ByRef DBW As System.Data.SqlClient.SqlConnection, dDate As DateTime) As Integer
        Try
            Dim nArrivalsRooms As Integer = CountArrivalRoomsByDate(DBW, dDate.Date, dDate.Date.Add(New TimeSpan(23, 59, 59)))
            Dim nStayOversRooms As Integer = CountStayOversRoomsByDate(DBW, dDate.Date, dDate.Date.Add(New TimeSpan(23, 59, 59)))
            Return nArrivalsRooms + nStayOversRooms
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Availability", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Works like the overload above, but passes nIDRoomType to both counts so that only rooms of
    ''' that type are summed.
    ''' </summary>
    Public Shared Function GetOccupiedDay(ByRef DBW As System.Data.SqlClient.SqlConnection, dDate As DateTime, nIDRoomType As Integer) As Integer
        Try
            Dim nArrivalsRooms As Integer = CountArrivalRoomsByDate(DBW, dDate.Date, dDate.Date.Add(New TimeSpan(23, 59, 59)), nIDRoomType)
            Dim nStayOversRooms As Integer = CountStayOversRoomsByDate(DBW, dDate.Date, dDate.Date.Add(New TimeSpan(23, 59, 59)), nIDRoomType)
            Return nArrivalsRooms + nStayOversRooms
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Availability", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Averages the daily occupancy percentages for x consecutive days starting at dDate, with each
    ''' day computed by GetOccupancyDay, and rounds the result to two decimals. Example: x = 3 with
    ''' daily values 50, 60 and 70 gives 180 / 3 = 60.00. x must be at least 1, because with 0 the
    ''' loop does not run and 0 / 0 yields NaN.
    ''' </summary>
    Public Shared Function GetOccupancyXDay(ByRef DBW As System.Data.SqlClient.SqlConnection, dDate As DateTime, ByRef nTotalRooms As Integer, x As Integer) As Double
        Try
            Dim Occ() As Double
            Dim SumOcc As Double
            ' The array holds one entry per day, indexed 0 to x - 1, matching the AddDays offsets
            ' used in the loop.
            ReDim Occ(0 To (x - 1))
            For k As Integer = 0 To x - 1
                Occ(k) = GetOccupancyDay(DBW, dDate.AddDays(k), nTotalRooms)
                SumOcc += Occ(k)
            Next
            Return Math.Round((SumOcc / x), 2)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get X Day Occupancy", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Runs the TK_CountRoomArrivalForecast stored procedure for the date range and room type, and
    ''' returns its scalar result as an Integer. Errors are swallowed with no message, so a failure
    ''' and a real count of zero both return 0.
    ''' </summary>
    Public Shared Function CountRoomArrivalForecast(ByRef DBW As System.Data.SqlClient.SqlConnection, dNgayDau As DateTime, dNgayCuoi As DateTime, RType As Integer) As Integer

        Try
            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String

            strSQL = "TK_CountRoomArrivalForecast"
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBW
            objSQLCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            objSQLCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            objSQLCommand.Parameters.AddWithValue("@mvarRoomType", RType)
            objSQLCommand.CommandType = CommandType.StoredProcedure

            ' CInt turns Nothing into 0 but throws on DBNull; the empty Catch then makes the
            ' function end with 0 as well.
            Return CInt(objSQLCommand.ExecuteScalar)

        Catch ex As Exception
        End Try
    End Function
    ''DATA_FOTransactionRooms_GetStayOversRooms

    Public Shared Function CountStayOversRoomsByDate(ByRef DBW As System.Data.SqlClient.SqlConnection, dNgayDau As DateTime, dNgayCuoi As DateTime, ByVal nRoomTYpe As Integer) As Integer


        ' Counts stay-over rooms between dNgayDau and dNgayCuoi for one room type through the
        ' DATA_FOTransactionRooms_GetStayOversRooms procedure. Both bounds are passed as given, so
        ' callers such as GetOccupiedDay supply the day's midnight and 23:59:59. A NULL result or
        ' any error shows a message box and returns 0.
        Try
            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String

            strSQL = "DATA_FOTransactionRooms_GetStayOversRooms"
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBW
            objSQLCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            objSQLCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            objSQLCommand.Parameters.AddWithValue("@mvarRoomType", nRoomTYpe)
            objSQLCommand.CommandType = CommandType.StoredProcedure

            Return CInt(objSQLCommand.ExecuteScalar)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Count Stay Over Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Counts occupied rooms for a forecast date range and room type through
    ''' DATA_FOTransactionRooms_CountRoomsOCCForecast. A NULL result or any error shows a message
    ''' box and returns 0.
    ''' </summary>
    Public Shared Function CountRoomsOCCByDate_Forecast(ByRef DBW As System.Data.SqlClient.SqlConnection, dNgayDau As DateTime, dNgayCuoi As DateTime, nRoomTYpe As Integer) As Integer

        Try
            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String

            strSQL = "DATA_FOTransactionRooms_CountRoomsOCCForecast"
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBW
            objSQLCommand.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            objSQLCommand.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            objSQLCommand.Parameters.AddWithValue("@mvarRoomType", nRoomTYpe)
            objSQLCommand.CommandType = CommandType.StoredProcedure

            Return CInt(objSQLCommand.ExecuteScalar)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Count Rooms OCC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Adds FIT stay-over rooms to FIT expected-arrival rooms for the range. If either call throws,
    ''' the empty Catch makes the function return 0, not a partial sum.
    ''' </summary>
    Public Shared Function CountArrivalAndStayOver_Rooms_ByDate_FIT(ByRef DBW As System.Data.SqlClient.SqlConnection, dNgayDau As DateTime, dNgayCuoi As DateTime) As Integer
        Try
            Dim nroomsStayOvers As Integer = CountStayOversRoomsByDate_FIT(DBW, dNgayDau, dNgayCuoi)

            Dim nroomsArrival As Integer = CountArrivalRoomsByDateExpected_FIT(DBW, dNgayDau, dNgayCuoi)
            Return nroomsStayOvers + nroomsArrival
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Computes the same sum as the FIT version but from the GRP counters; a thrown error likewise
    ''' gives 0.
    ''' </summary>
    Public Shared Function CountArrivalAndStayOver_Rooms_ByDate_GRP(ByRef DBW As System.Data.SqlClient.SqlConnection, dNgayDau As DateTime, dNgayCuoi As DateTime) As Integer
        Try
            Dim nroomsStayOvers As Integer = CountStayOversRoomsByDate_GRP(DBW, dNgayDau, dNgayCuoi)

            Dim nroomsArrival As Integer = CountArrivalRoomsByDateExpected_GRP(DBW, dNgayDau, dNgayCuoi)
            Return nroomsStayOvers + nroomsArrival
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Computes the same kind of sum for guests: stay-over guests plus expected arriving guests.
    ''' The local variable names say rooms, but they hold guest counts.
    ''' </summary>
    Public Shared Function CountArrivalAndStayOver_Guests_ByDate(ByRef DBW As System.Data.SqlClient.SqlConnection, dNgayDau As DateTime, dNgayCuoi As DateTime) As Integer
        Try
            Dim nroomsStayOvers As Integer = CountStayOversGuestsByDate(DBW, dNgayDau, dNgayCuoi)

            Dim nroomsArrival As Integer = CountArrivalGuestsByDateExpected(DBW, dNgayDau, dNgayCuoi)
            Return nroomsStayOvers + nroomsArrival
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Counts room rows flagged HouseUse = 1 with Status = 1 and ParentMe = 0 whose room in
    ''' DMUC_FOPhong has Parent = 0. No date filter is applied, so the count covers whatever rows
    ''' match at the time of the call. Errors return 0 without a message.
    ''' </summary>
    Public Shared Function CountHouseUseRoom(ByRef DBW As System.Data.SqlClient.SqlConnection) As Integer
        Try

            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "SELECT        COUNT(dbo.DATA_FOTransactRooms.ID) AS SL " _
                    & " From            dbo.DATA_FOTransactRooms INNER JOIN " _
                    & " dbo.DMUC_FOPhong On dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID " _
                    & "WHERE(dbo.DATA_FOTransactRooms.HouseUse = 1)  And (dbo.DATA_FOTransactRooms.ParentMe = 0) " _
                    & "And (dbo.DATA_FOTransactRooms.Status = 1) And (dbo.DMUC_FOPhong.Parent = 0)"
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBW
            objSQLCommand.CommandType = CommandType.Text
            Return CInt(objSQLCommand.ExecuteScalar)

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Uses the same filters as CountHouseUseRoom but drops ParentMe = 0, so rows with a nonzero
    ''' ParentMe are counted too. For the same data, this count is therefore never lower than
    ''' CountHouseUseRoom.
    ''' </summary>
    Public Shared Function CountHouseUseGuest(ByRef DBW As System.Data.SqlClient.SqlConnection) As Integer
        Try

            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "SELECT        COUNT(dbo.DATA_FOTransactRooms.ID) AS SL " _
                    & " From            dbo.DATA_FOTransactRooms INNER JOIN " _
                    & " dbo.DMUC_FOPhong On dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID " _
                    & "WHERE(dbo.DATA_FOTransactRooms.HouseUse = 1) And (dbo.DATA_FOTransactRooms.Status =1) " _
                    & "And (dbo.DMUC_FOPhong.Parent = 0)"
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBW
            objSQLCommand.CommandType = CommandType.Text
            Return CInt(objSQLCommand.ExecuteScalar)

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Counts room rows flagged Comp = 1 with Status = 1 and ParentMe = 0 whose room has Parent =
    ''' 0, using the same filters as CountHouseUseRoom on the Comp flag. Errors return 0 without a
    ''' message.
    ''' </summary>
    Public Shared Function CountCOMPRoom(ByRef DBW As System.Data.SqlClient.SqlConnection) As Integer
        Try

            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "SELECT        COUNT(dbo.DATA_FOTransactRooms.ID) AS SL " _
                    & " From            dbo.DATA_FOTransactRooms INNER JOIN " _
                    & " dbo.DMUC_FOPhong On dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID " _
                    & "WHERE(dbo.DATA_FOTransactRooms.Comp = 1)  And (dbo.DATA_FOTransactRooms.ParentMe = 0) " _
                    & "And (dbo.DATA_FOTransactRooms.Status = 1) And (dbo.DMUC_FOPhong.Parent = 0)"
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBW
            objSQLCommand.CommandType = CommandType.Text
            Return CInt(objSQLCommand.ExecuteScalar)

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Drops the ParentMe = 0 filter of CountCOMPRoom, so for the same data the result is never
    ''' lower than the room count. Errors return 0 without a message.
    ''' </summary>
    Public Shared Function CountCOMPGuest(ByRef DBW As System.Data.SqlClient.SqlConnection) As Integer
        Try

            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String
            strSQL = "SELECT        COUNT(dbo.DATA_FOTransactRooms.ID) AS SL " _
                    & " From            dbo.DATA_FOTransactRooms INNER JOIN " _
                    & " dbo.DMUC_FOPhong On dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID " _
                    & "WHERE(dbo.DATA_FOTransactRooms.Comp = 1) And (dbo.DATA_FOTransactRooms.Status =1) " _
                    & "And (dbo.DMUC_FOPhong.Parent = 0)"
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBW
            objSQLCommand.CommandType = CommandType.Text
            Return CInt(objSQLCommand.ExecuteScalar)

        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Counts occupied rooms for a single date through DATA_FOTransactionRooms_COUNT_OCC_ONE_DAY.
    ''' Unlike the range counters, dNgayThang is passed with whatever time part it carries. Errors
    ''' return 0 without a message.
    ''' </summary>
    Public Shared Function CountRoomsOCCOneDate(ByRef DBW As System.Data.SqlClient.SqlConnection, dNgayThang As DateTime) As Integer


        Try
            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String

            strSQL = "DATA_FOTransactionRooms_COUNT_OCC_ONE_DAY"
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBW
            objSQLCommand.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            objSQLCommand.CommandType = CommandType.StoredProcedure

            Return CInt(objSQLCommand.ExecuteScalar)

        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' Counts guests in the same way through DATA_FOTransactionRooms_COUNT_OCC_GUEST_ONE_DAY, with
    ''' the date passed unchanged. A NULL result or any error returns 0 without a message.
    ''' </summary>
    Public Shared Function CountGuestsOCCOneDate(ByRef DBW As System.Data.SqlClient.SqlConnection, dNgayThang As DateTime) As Integer
        Try

            Dim objSQLCommand As New SqlClient.SqlCommand
            Dim strSQL As String

            strSQL = "DATA_FOTransactionRooms_COUNT_OCC_GUEST_ONE_DAY"
            objSQLCommand.CommandText = strSQL
            objSQLCommand.Connection = DBW
            objSQLCommand.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            objSQLCommand.CommandType = CommandType.StoredProcedure

            Return CInt(objSQLCommand.ExecuteScalar)

        Catch ex As Exception
        End Try
    End Function
#End Region

End Class
