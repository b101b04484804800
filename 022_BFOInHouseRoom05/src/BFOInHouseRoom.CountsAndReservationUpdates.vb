' Shared helpers that count guests and rooms and rewrite fields on front-office rows in SQL
' Server, through stored procedures or inline SQL text. CountGuestsInRoom_Details opens and closes
' its own connection from a connection string. Every other method runs on the caller's
' SqlConnection DBW, which must already be open and is left open. The remaining Count methods
' convert the query's single scalar to Integer, and the two Get...ByDate methods return the first
' DataTable the procedure fills. Update methods return True once the statement runs, whatever the
' affected-row count, and False after showing an error box. None of the methods calls another, so
' no call order is required.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms
Imports System.DateTime
Imports System.Math
Imports BLData60
Imports BLFOPhong05
Imports BNH_SECURYTY05
Imports IxdaLio

Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass

#Region "Private Variables"

#End Region


#Region "Counts & Amounts of Rooms"


    ''' <summary>
    ''' Reads pax, adult, child and baby totals from the first row of SP_TSRoom_GetGuestCounts into
    ''' the four ByRef outputs. It returns True only when a row was read, and any NULL column leaves
    ''' its output at zero. Example: a row of Pax 3, Adults 2, Children NULL, Babies 1 yields 3, 2,
    ''' 0, 1 and True.
    ''' </summary>
    Public Shared Function CountGuestsInRoom_Details(ByVal sConnectString As String, ByVal TSRoomID As Integer, ByRef nPax As Integer, ByRef nAdults As Integer, ByRef nChildren As Integer, ByRef nBabies As Integer) As Boolean
        ' The outputs are zeroed before any early exit, so callers always see defined counts, even
        ' after a failure or a non-positive ID.
        nPax = 0 : nAdults = 0 : nChildren = 0 : nBabies = 0
        ' A non-positive ID skips the database entirely. Nothing converts to False for a Boolean
        ' return, so the caller gets False with every count at zero.
        If TSRoomID <= 0 Then Return Nothing
        ' The Using block closes the connection on every exit path, including the Returns inside
        ' the reader block and the one in the Catch.
        Using cn As New SqlConnection(sConnectString)
            Try
                cn.Open()

                Using cmdSave As New SqlCommand("SP_TSRoom_GetGuestCounts", cn)
                    cmdSave.CommandType = CommandType.StoredProcedure

                    ' Add parameter to the command
                    cmdSave.Parameters.AddWithValue("@TSRoomID", TSRoomID)

                    Using reader As SqlDataReader = cmdSave.ExecuteReader
                        ' Only the first result row is read; any further rows are ignored.
                        If reader.Read() Then
                            ' Each column is checked for NULL first because GetInt32 throws on a
                            ' NULL value. GetInt32 also needs the column to be an int type in the
                            ' result set.
                            If Not reader.IsDBNull(reader.GetOrdinal("Pax")) Then
                                nPax = reader.GetInt32(reader.GetOrdinal("Pax"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Adults")) Then
                                nAdults = reader.GetInt32(reader.GetOrdinal("Adults"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Children")) Then
                                nChildren = reader.GetInt32(reader.GetOrdinal("Children"))
                            End If
                            If Not reader.IsDBNull(reader.GetOrdinal("Babies")) Then
                                nBabies = reader.GetInt32(reader.GetOrdinal("Babies"))
                            End If
                            Return True
                        End If
                    End Using
                End Using
            Catch ex As System.Exception
                ' Frame 0 of a freshly built stack trace is the running method, so both the log
                ' entry and the message box name this function.
                Dim strMethodName As String = New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
                ModLogger.LogError(ex, "ERROR in: " & strMethodName & " " & ex.Message)
                ' The dialog is modal and waits for the user. Counts assigned before the failure
                ' keep their values, even though the method then returns False.
                MessageBox.Show("Có lỗi xảy ra/ERROR in: " & strMethodName & "; " & ex.Message, "Get Guests In Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End Using
        ' This line is reached when the procedure returns no rows; the counts stay zero and the
        ' result is False.
        Return False
    End Function

    ''' <summary>
    ''' Counts DATA_FOTransactRooms rows linked to the main guest through ParentMe, with Childs=0
    ''' and Status at most 1. It runs on the caller's open connection. Any failure, including a
    ''' closed connection, is swallowed, and the function then returns 0, the Integer default.
    ''' </summary>
    Public Shared Function CountSharedGuests_Audult(ByRef DBW As SqlConnection, ByVal nIDMainGuest As Integer) As Integer
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            ' COUNT always yields exactly one row, so ExecuteScalar returns a number, which is 0
            ' when no row matches.
            sSQL = "Select COUNT(ID) from DATA_FOTransactRooms Where ParentMe=" & nIDMainGuest & " and Childs=0 and Status<=1"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .CommandType = CommandType.Text
                ' ExecuteScalar returns an Object, and it is implicitly converted to Integer on
                ' Return.
                Return .ExecuteScalar
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Same count as CountSharedGuests_Audult but for rows with Childs=1. Together the two results
    ''' cover shared rows whose Childs is 0 or 1 and whose Status is at most 1. Any exception gives
    ''' 0.
    ''' </summary>
    Public Shared Function CountSharedGuests_Childrents(ByRef DBW As SqlConnection, ByVal nIDMainGuest As Integer) As Integer
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "Select COUNT(ID) from DATA_FOTransactRooms Where ParentMe=" & nIDMainGuest & " and Childs=1 and Status<=1"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .CommandType = CommandType.Text
                Return .ExecuteScalar
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the first column of the first row from DATA_FOTransactionRooms_GetDayUseRooms for
    ''' the date, with no room type sent. An empty result makes ExecuteScalar return Nothing, which
    ''' converts to 0; errors are swallowed and also give 0.
    ''' </summary>
    Public Shared Function CountDayUseRooms(ByRef DBW As SqlConnection, dNgayThang As Date) As Integer
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactionRooms_GetDayUseRooms"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
                .CommandType = CommandType.StoredProcedure
                Return .ExecuteScalar
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Counts DATA_TKGuestInHouse rows for the date that have Store8=1, using inline SQL rather
    ''' than the procedure CountDayUseRooms calls. The date goes in as a parameter. Unlike the other
    ''' counters, a failure shows a message box before the function returns 0.
    ''' </summary>
    Public Shared Function CountDayUseRooms_New(ByRef DBW As SqlConnection, dNgayThang As Date) As Integer
        Try
            Dim cmd As New SqlCommand()
            Dim sSQL = "SELECT Count(ID) from DATA_TKGuestInHouse Where NgayThang=@mvarNgayThang AND Store8=1"
            cmd.CommandText = sSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            cmd.CommandType = CommandType.Text
            Return cmd.ExecuteScalar
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Get Day User Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Shared Function CountDayUseRooms(ByRef DBW As SqlConnection, dNgayThang As Date, nRoomType As Integer) As Integer
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactionRooms_GetDayUseRooms"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
                .Parameters.AddWithValue("@mvarRoomType", nRoomType)
                .CommandType = CommandType.StoredProcedure
                Return .ExecuteScalar
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the scalar from DATA_FOTransactRooms_CountExtendRoom for dNgayDau through dNgayCuoi.
    ''' Both dates are passed as given, so whether the bounds are inclusive is left to the
    ''' procedure. It returns 0 on any error.
    ''' </summary>
    Public Shared Function CountExtendedRooms(ByRef DBW As SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactRooms_CountExtendRoom"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
                .Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
                .CommandType = CommandType.StoredProcedure
                Return .ExecuteScalar
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Guest counterpart of CountExtendedRooms over the same date range, through
    ''' DATA_FOTransactRooms_CountExtendGuests. It returns 0 on any error.
    ''' </summary>
    Public Shared Function CountExtendedGuests(ByRef DBW As SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactRooms_CountExtendGuests"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
                .Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
                .CommandType = CommandType.StoredProcedure
                Return .ExecuteScalar
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the scalar from DATA_FOTransactRooms_CountRoomsEnrlyCheckOut for the date range. The
    ''' procedure name must match the database exactly as spelled. It returns 0 on any error.
    ''' </summary>
    Public Shared Function CountEarlyDepartureRooms(ByRef DBW As SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactRooms_CountRoomsEnrlyCheckOut"

            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
                .Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
                .CommandType = CommandType.StoredProcedure
                Return .ExecuteScalar
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Guest counterpart of CountEarlyDepartureRooms, through
    ''' DATA_FOTransactRooms_CountGuestsEnrlyCheckOut, with the same date parameters. It returns 0
    ''' on any error.
    ''' </summary>
    Public Shared Function CountEarlyDepartureGuests(ByRef DBW As SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactRooms_CountGuestsEnrlyCheckOut"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
                .Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
                .CommandType = CommandType.StoredProcedure
                Return .ExecuteScalar
            End With
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the scalar from DATA_FOTransactionRooms_GetArrivalsGuestsExpected for the date
    ''' range. It returns 0 if the call fails or the result cannot convert to Integer.
    ''' </summary>
    Public Shared Function CountArrivalGuestsByDateExpected(ByRef DBW As SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Integer
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactionRooms_GetArrivalsGuestsExpected"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
                .Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
                .CommandType = CommandType.StoredProcedure
                Return .ExecuteScalar
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Calls TK_CountRoomDepartureForecast with a room type and keeps only the first column of the
    ''' first row. GetDepartureByDate calls the same procedure without a room type and keeps the
    ''' whole table.
    ''' </summary>
    Public Shared Function CountRoomDepartureForecast(ByRef DBW As SqlConnection, dNgayDau As Date, dNgayCuoi As Date, RType As Integer) As Integer
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "TK_CountRoomDepartureForecast"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
                .Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
                .Parameters.AddWithValue("@mvarRoomType", RType)
                .CommandType = CommandType.StoredProcedure
                Return .ExecuteScalar
            End With
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Fills a DataSet from TK_CountRoomArrivalForecast for the date range and returns its first
    ''' table. After an error it shows a message box and returns Nothing, so callers must check for
    ''' Nothing before reading rows.
    ''' </summary>
    Public Shared Function GetArivalByDate(ByRef DBW As SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Data.DataTable

        Try
            Dim cmd As SqlCommand
            Dim SQL As String
            Dim mDataSet As DataSet
            Dim mDataAdapter As SqlDataAdapter

            SQL = "TK_CountRoomArrivalForecast"
            mDataSet = New DataSet
            mDataAdapter = New SqlDataAdapter
            cmd = New SqlCommand
            With cmd
                .CommandText = SQL
                .Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
                .Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
                .CommandType = CommandType.StoredProcedure
                .Connection = DBW
                mDataAdapter.SelectCommand = cmd
                ' Fill leaves an already open connection open, so DBW stays usable for the caller
                ' afterwards. The first table it creates is named "Ariival".
                mDataAdapter.Fill(mDataSet, "Ariival")
                ' If the procedure returns several result sets, Fill adds a table for each, but
                ' only the first is returned.
                Return mDataSet.Tables(0)
            End With
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same shape as GetArivalByDate, but it reads TK_CountRoomDepartureForecast with no room type
    ''' into a table named "Departure". It returns Nothing after an error.
    ''' </summary>
    Public Shared Function GetDepartureByDate(ByRef DBW As SqlConnection, dNgayDau As Date, dNgayCuoi As Date) As Data.DataTable

        Try
            Dim cmd As SqlCommand
            Dim SQL As String
            Dim mDataSet As DataSet
            Dim mDataAdapter As SqlDataAdapter

            SQL = "TK_CountRoomDepartureForecast"
            mDataSet = New DataSet
            mDataAdapter = New SqlDataAdapter
            cmd = New SqlCommand
            With cmd
                .CommandText = SQL
                .Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
                .Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
                .CommandType = CommandType.StoredProcedure
                .Connection = DBW
                mDataAdapter.SelectCommand = cmd
                mDataAdapter.Fill(mDataSet, "Departure")
                Return mDataSet.Tables(0)
            End With
        Catch Ex As Exception
            MessageBox.Show(Ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Sets the comment on the row identified by nIDInHouse through
    ''' DATA_FOTransactRooms_Update_Comment_ByID. A failure shows a message and gives False.
    ''' </summary>
    Public Shared Function UpdateCommentByID(ByRef DBW As SqlClient.SqlConnection, nIDInHouse As Integer, sComment As String) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactRooms_Update_Comment_ByID"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarID", nIDInHouse)
                .Parameters.AddWithValue("@mvarComment", sComment)
                .CommandType = CommandType.StoredProcedure
                .ExecuteNonQuery()
                ' The affected-row count from ExecuteNonQuery is discarded, so an ID that matches
                ' nothing still returns True.
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Passes the parent ID, the rate and the user ID to DATA_FOTransactRooms_Update_Rate_ByParent,
    ''' which decides which rows change. When the caller omits nIDNguoiDung, 0 is sent as the user.
    ''' </summary>
    Public Shared Function UpdateRateByParent(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, dRate As Double, Optional nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactRooms_Update_Rate_ByParent"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarParent", nParent)
                .Parameters.AddWithValue("@mvarRate", dRate)
                .Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
                .CommandType = CommandType.StoredProcedure
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Comment counterpart of UpdateRateByParent, keyed by the parent ID, through
    ''' DATA_FOTransactRooms_Update_Comment_ByParent. It returns True once the procedure runs.
    ''' </summary>
    Public Shared Function UpdateCommentByParent(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, sComment As String) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactRooms_Update_Comment_ByParent"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarParent", nParent)
                .Parameters.AddWithValue("@mvarComment", sComment)
                .CommandType = CommandType.StoredProcedure
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Shared Function UpdateGroupCodeByParent(ByRef DBW As SqlClient.SqlConnection, nIDReservation As Integer, sGroupCode As String, nIDNguoiDung As Integer) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "DATA_FOTransactRooms_GroupCode_ByParent"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .Parameters.AddWithValue("@mvarID", nIDReservation)
                .Parameters.AddWithValue("@mvarGroupCode", sGroupCode)
                .Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
                .CommandType = CommandType.StoredProcedure
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Group Code", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Writes ReservCode, the current time in TGTN and the user in NguoiDung on the
    ''' DATA_FOReservation row whose ID equals nIDTransactRms.
    ''' </summary>
    Public Shared Function UpdateGroupCodeByID(ByRef DBW As SqlClient.SqlConnection, nIDTransactRms As Integer, sGroupCode As String, nIDNguoiDung As Integer) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            ' GetDate() takes the time from the database server, not from this workstation.
            sSQL = "UPDATE DATA_FOReservation SET ReservCode=@mvarGroupCode, TGTN=GetDate(), NguoiDung=" & nIDNguoiDung & " Where [ID]=" & nIDTransactRms
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                ' If(sGroupCode, "") sends an empty string when the caller passes Nothing.
                .Parameters.AddWithValue("@mvarGroupCode", If(sGroupCode, ""))
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Group Code", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Writes nValue into DoNotMove on the DATA_FOTransactRooms row with this ID. nValue is not
    ''' limited, so any Integer is stored as given.
    ''' </summary>
    Public Shared Function UpdateDoNotMove(ByRef DBW As SqlClient.SqlConnection, nIDInHouse As Integer, nValue As Integer) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "UPDATE DATA_FOTransactRooms SET DoNotMove=" & nValue & "  WHERE ID=" & nIDInHouse
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Do Not Move", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Sets ResMarket on the DATA_FOTransactRooms rows under this Parent whose Status is 0 or 1;
    ''' rows in any other status keep their old market. Example: a reservation whose rows have
    ''' statuses 0, 1 and 2 gets two rows updated.
    ''' </summary>
    Public Shared Function UpdateResMarketByParent(ByRef DBW As SqlClient.SqlConnection, nIDReservation As Integer, nIDMarket As Integer) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "UPDATE DATA_FOTransactRooms SET ResMarket=" & nIDMarket & "  WHERE Parent=" & nIDReservation & " AND (Status=0 or Status=1)"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Market", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as UpdateResMarketByParent, applied to ResSource and restricted to the same
    ''' Status 0 or 1 rows.
    ''' </summary>
    Public Shared Function UpdateResSourceByParent(ByRef DBW As SqlClient.SqlConnection, nIDReservation As Integer, nIDSource As Integer) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String

            sSQL = "UPDATE DATA_FOTransactRooms SET ResSource=" & nIDSource & "  WHERE Parent=" & nIDReservation & " AND (Status=0 or Status=1)"
            With mCommand
                .CommandText = sSQL
                .Connection = DBW
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Source", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same pattern, applied to ResType. Attaching the connection before the text is built makes no
    ''' difference to the result.
    ''' </summary>
    Public Shared Function UpdateResTypeByParent(ByRef DBW As SqlClient.SqlConnection, nIDReservation As Integer, nIDType As Integer) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim SSQL As String
            mCommand.Connection = DBW

            SSQL = "UPDATE DATA_FOTransactRooms SET ResType=" & nIDType & "  WHERE Parent=" & nIDReservation & " AND (Status=0 or Status=1)"
            With mCommand
                .CommandText = SSQL
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Source", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Sets RateCode on a single row by ID with no status filter, so it also changes rows that the
    ''' ...ByParent updates would skip.
    ''' </summary>
    Public Shared Function UpdateRateCode(ByRef DBW As SqlClient.SqlConnection, nIDRateCode As Integer, nIDInHouse As Integer) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim sSQL As String
            mCommand.Connection = DBW

            sSQL = "UPDATE DATA_FOTransactRooms SET RateCode=" & nIDRateCode & "  WHERE ID=" & nIDInHouse
            With mCommand
                .CommandText = sSQL
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Rate Code", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Sets ResBookEmail on the Status 0 or 1 rows under the parent. The email goes in as a
    ''' parameter, and Nothing becomes an empty string.
    ''' </summary>
    Public Shared Function UpdateResBookEmailParent(ByRef DBW As SqlClient.SqlConnection, nIDReservation As Integer, sBookEmail As String) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim SSQL As String
            mCommand.Connection = DBW

            SSQL = "UPDATE DATA_FOTransactRooms SET ResBookEmail=@mvarBookEmail  WHERE Parent=" & nIDReservation & " AND (Status=0 or Status=1)"
            With mCommand
                .CommandText = SSQL
                .Parameters.AddWithValue("@mvarBookEmail", If(sBookEmail, ""))
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Source", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Booking-phone counterpart of UpdateResBookEmailParent, with the same status filter and the
    ''' same mapping of Nothing to an empty string.
    ''' </summary>
    Public Shared Function UpdateResBookTelParent(ByRef DBW As SqlClient.SqlConnection, nIDReservation As Integer, sBookTel As String) As Boolean
        Try
            Dim mCommand As New SqlCommand
            Dim SSQL As String
            mCommand.Connection = DBW

            SSQL = "UPDATE DATA_FOTransactRooms SET ResBookTel=@mvarBookTel  WHERE Parent=" & nIDReservation & " AND (Status=0 or Status=1)"
            With mCommand
                .CommandText = SSQL
                .Parameters.AddWithValue("@mvarBookTel", If(sBookTel, ""))
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                Return True
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Update Source", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

#End Region

End Class
