' Reads front-office room and revenue statistics for a date range from SQL Server stored
' procedures, to build day-by-day forecast figures. Every method is Shared and runs on a
' connection the caller owns. Each one builds its own SqlCommand, binds the range as @mvarNgayDau
' and @mvarNgayCuoi, and reads the result in one of three ways: one row whose first two columns
' fill ByRef room and revenue outputs, a scalar count, or a filled DataTable. The two combined
' counters call the stay-over counter and an arrivals counter and add the results. Each method
' catches its own errors, so callers get defaults or untouched outputs instead of exceptions.
Imports BLFOPhong05.BNHFOPhong05
Imports BFOGuest05.BNHFOGuest05
Imports BLData60
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports System.Transactions
Imports System.Net.Http
Imports Newtonsoft.Json.Linq
Imports System.Windows.Forms

Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass

#Region "[ Public Declarations ]"
#Region "[ Trạng thái phòng ]"
#End Region
#End Region

#Region "[ Shared Methods ]"
#Region "[ Statistics ]"
#Region "[ Statictics ]"
#Region "[ Get Data ]"
#Region "[ Thống kê Dự liệu theo ngày cho Forecast ]"

    ''' <summary>
    ''' Fills nRooms and dRevenue from the first row of the FIT expected-departures procedure. The
    ''' connection must already be open, because ExecuteReader does not open it. If the procedure
    ''' returns no row, or an exception is caught, both outputs keep the values the caller passed
    ''' in. Pass them in as zero if a missing row should read as zero.
    ''' </summary>
    Public Shared Function Get_Dep_Expted_Today_FIT(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByRef nRooms As Integer, ByRef dRevenue As Double) As Boolean
        Try
            Dim SQLCm = New SqlCommand
            Dim Str As String
            Str = "DATA_FOTransactionRooms_GetDeparturesRoomsExpected_InHouse_RoomAndRevenue_FIT"
            SQLCm.CommandText = Str
            SQLCm.Connection = DBW
            ' Both dates are sent as given, including any time of day. The procedure alone decides
            ' whether the range ends are inclusive.
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' With CommandType set to StoredProcedure, CommandText is run as a procedure name with
            ' the bound parameters.
            SQLCm.CommandType = CommandType.StoredProcedure
            ' Only the first row is read. Any further rows or result sets are ignored.
            Using Reader As SqlDataReader = SQLCm.ExecuteReader()
            If Reader.Read Then
                ' Rooms come from column 0 and revenue from column 1 by position, so the
                ' procedure's column order matters. IIf evaluates both arguments, but GetValue on
                ' a null column returns DBNull without throwing, so a null maps to 0. For example,
                ' a row of (null, 1500000) gives nRooms 0 and dRevenue 1500000. A value that
                ' cannot convert throws into the Catch, and nRooms may already be set by then.
                nRooms = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                dRevenue = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
            End If
            ' The reader must be closed before another method here can run a command on the same
            ' connection. The Using block would also close it on dispose.
            Reader.Close()
            End Using
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads a row the same way as Get_Dep_Expted_Today_FIT, but from the GRP procedure. The two
    ''' methods differ only in the procedure name, so getting both totals takes both calls.
    ''' </summary>
    Public Shared Function Get_Dep_Expted_Today_GRP(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByRef nRooms As Integer, ByRef dRevenue As Double) As Boolean
        Try
            Dim SQLCm = New SqlCommand
            Dim Str As String
            Str = "DATA_FOTransactionRooms_GetDeparturesRoomsExpected_InHouse_RoomAndRevenue_GRP"
            SQLCm.CommandText = Str
            SQLCm.Connection = DBW
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLCm.CommandType = CommandType.StoredProcedure
            Using Reader As SqlDataReader = SQLCm.ExecuteReader()
            If Reader.Read Then
                nRooms = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                dRevenue = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
            End If
            Reader.Close()
            End Using
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Reads stay-over rooms and revenue from the DEF_TEN procedure, with bConfirmed choosing which
    ''' set the procedure counts. The no-row and error rules are the same as in the departure
    ''' methods.
    ''' </summary>
    Public Shared Function Get_StayOver_DEF_TEN(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal bConfirmed As Boolean, ByRef nRooms As Integer, ByRef dRevenue As Double) As Boolean
        Try
            Dim SQLCm = New SqlCommand
            Dim Str As String
            Str = "DATA_FOTransactRooms_GetStayOver_DEF_TEN"
            SQLCm.CommandText = Str
            SQLCm.Connection = DBW
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' Here the flag is sent as the integer 1 or 0. The FIT, GRP and source-count methods
            ' further down pass the Boolean itself.
            If bConfirmed Then
                SQLCm.Parameters.AddWithValue("@mvarConfirmed", 1)
            Else
                SQLCm.Parameters.AddWithValue("@mvarConfirmed", 0)
            End If
            SQLCm.CommandType = CommandType.StoredProcedure
            Using Reader As SqlDataReader = SQLCm.ExecuteReader()
            If Reader.Read Then
                nRooms = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                dRevenue = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
            End If
            Reader.Close()
            End Using
        Catch ex As Exception
        End Try
    End Function
    Public Shared Function Get_StayOver_DEF_TEN_SOURCE_ID(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal bConfirmed As Boolean, ByVal nSOURCE_ID As Integer, ByRef nRooms As Integer, ByRef dRevenue As Double) As Boolean
        Try
            Dim SQLCm = New SqlCommand
            Dim Str As String
            Str = "DATA_FOTransactRooms_GetStayOver_DEF_TEN_SOURCE"
            SQLCm.CommandText = Str
            SQLCm.Connection = DBW
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLCm.Parameters.AddWithValue("@mvarSource_ID", nSOURCE_ID)
            If bConfirmed Then
                SQLCm.Parameters.AddWithValue("@mvarConfirmed", 1)
            Else
                SQLCm.Parameters.AddWithValue("@mvarConfirmed", 0)
            End If
            SQLCm.CommandType = CommandType.StoredProcedure
            Using Reader As SqlDataReader = SQLCm.ExecuteReader()
            If Reader.Read Then
                nRooms = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                dRevenue = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
            End If
            Reader.Close()
            End Using
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Takes the same parameters and fills the same outputs as Get_StayOver_DEF_TEN_SOURCE_ID, but
    ''' calls the _GUESTS procedure. Whatever that procedure returns in column 0 still lands in
    ''' nRooms.
    ''' </summary>
    Public Shared Function Get_StayOver_DEF_TEN_SOURCE_ID_GUESTS(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal bConfirmed As Boolean, ByVal nSOURCE_ID As Integer, ByRef nRooms As Integer, ByRef dRevenue As Double) As Boolean
        Try
            Dim SQLCm = New SqlCommand
            Dim Str As String
            Str = "DATA_FOTransactRooms_GetStayOver_DEF_TEN_SOURCE_GUESTS"
            SQLCm.CommandText = Str
            SQLCm.Connection = DBW
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLCm.Parameters.AddWithValue("@mvarSource_ID", nSOURCE_ID)
            If bConfirmed Then
                SQLCm.Parameters.AddWithValue("@mvarConfirmed", 1)
            Else
                SQLCm.Parameters.AddWithValue("@mvarConfirmed", 0)
            End If
            SQLCm.CommandType = CommandType.StoredProcedure
            Using Reader As SqlDataReader = SQLCm.ExecuteReader()
            If Reader.Read Then
                nRooms = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                dRevenue = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
            End If
            Reader.Close()
            End Using
        Catch ex As Exception
        End Try
    End Function
    Public Shared Function Get_StayOver_FIT(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal bConfirmed As Boolean, ByRef nRooms As Integer, ByRef dRevenue As Double, Optional ByVal nAll As Integer = 1) As Boolean
        Try
            Dim SQLCm = New SqlCommand
            Dim Str As String
            Str = "DATA_FOTransactRooms_GetStayOver_FIT"
            SQLCm.CommandText = Str
            SQLCm.Connection = DBW
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ' AddWithValue with a Boolean creates a bit parameter, so True arrives as 1 and False
            ' as 0, the same values the DEF_TEN methods send explicitly.
            SQLCm.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            SQLCm.Parameters.AddWithValue("@mvarAll", nAll)
            SQLCm.CommandType = CommandType.StoredProcedure
            Using Reader As SqlDataReader = SQLCm.ExecuteReader()
            If Reader.Read Then
                nRooms = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                dRevenue = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
            End If
            Reader.Close()
            End Using
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Has the same parameters, defaults and output rules as Get_StayOver_FIT, but reads from the
    ''' arrival GRP procedure rather than a stay-over one.
    ''' </summary>
    Public Shared Function Get_Arrival_GRP(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal bConfirmed As Boolean, ByRef nRooms As Integer, ByRef dRevenue As Double, Optional ByVal nAll As Integer = 1) As Boolean
        Try
            Dim SQLCm = New SqlCommand
            Dim Str As String
            Str = "DATA_FOTransactRooms_GetArrival_GRP"
            SQLCm.CommandText = Str
            SQLCm.Connection = DBW
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLCm.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            SQLCm.Parameters.AddWithValue("@mvarAll", nAll)
            SQLCm.CommandType = CommandType.StoredProcedure
            Using Reader As SqlDataReader = SQLCm.ExecuteReader()
            If Reader.Read Then
                nRooms = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                dRevenue = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
            End If
            Reader.Close()
            End Using
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' The group counterpart of Get_StayOver_FIT, with the same parameters, the nAll default of 1
    ''' and the same row-reading rules.
    ''' </summary>
    Public Shared Function Get_StayOver_GRP(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal bConfirmed As Boolean, ByRef nRooms As Integer, ByRef dRevenue As Double, Optional ByVal nAll As Integer = 1) As Boolean
        Try
            Dim SQLCm = New SqlCommand
            Dim Str As String
            Str = "DATA_FOTransactRooms_GetStayOver_GRP"
            SQLCm.CommandText = Str
            SQLCm.Connection = DBW
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLCm.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            SQLCm.Parameters.AddWithValue("@mvarAll", nAll)
            SQLCm.CommandType = CommandType.StoredProcedure
            Using Reader As SqlDataReader = SQLCm.ExecuteReader()
            If Reader.Read Then
                nRooms = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                dRevenue = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
            End If
            Reader.Close()
            End Using
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Reads arrival rooms and revenue filtered by source. nSourceID is 0 when omitted, and the
    ''' procedure decides what 0 selects.
    ''' </summary>
    Public Shared Function CountArrivalRoomsByDate_Source_Confirmed(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal bConfirmed As Boolean, ByRef nRooms As Integer, ByRef dRevenue As Double, Optional ByVal nSourceID As Integer = 0) As Boolean
        Try
            Dim SQLCm = New SqlCommand
            Dim Str As String
            Str = "DATA_FOTransactRooms_GetArrivalRoomBySource"
            SQLCm.CommandText = Str
            SQLCm.Connection = DBW
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLCm.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            ' The source filter is always sent, even when it is the default 0.
            SQLCm.Parameters.AddWithValue("@mvarSourceID", nSourceID)
            SQLCm.CommandType = CommandType.StoredProcedure
            Using Reader As SqlDataReader = SQLCm.ExecuteReader()
            If Reader.Read Then
                nRooms = IIf(Reader.IsDBNull(0), 0, Reader.GetValue(0))
                dRevenue = IIf(Reader.IsDBNull(1), 0, Reader.GetValue(1))
            End If
            Reader.Close()
            End Using
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns stay-overs plus expected arrivals, both counted with confirmed True. For example, 12
    ''' stay-over rooms and 5 arrivals give 17. Each counter called here catches its own errors and
    ''' yields 0, so a failed part drops out of the sum instead of failing the total. An error
    ''' thrown here still returns the default Integer 0.
    ''' </summary>
    Public Shared Function CountArrivalAndStayOversRoomsByDate_DEF(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            ' Stay-overs are fetched first. Both calls run in sequence on the same connection.
            Dim nStayOvers As Integer = CountStayOversRoomsByDate_Confirmed(DBW, dNgayDau, dNgayCuoi, True)
            CountArrivalAndStayOversRoomsByDate_DEF = CountArrivalRoomsByDateExpected_Confirmed(DBW, dNgayDau, dNgayCuoi, True) + nStayOvers
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Computes the same sum as CountArrivalAndStayOversRoomsByDate_DEF, but with confirmed False
    ''' for both parts.
    ''' </summary>
    Public Shared Function CountArrivalAndStayOversRoomsByDate_TEN(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim nStayOvers As Integer = CountStayOversRoomsByDate_Confirmed(DBW, dNgayDau, dNgayCuoi, False)
            CountArrivalAndStayOversRoomsByDate_TEN = CountArrivalRoomsByDateExpected_Confirmed(DBW, dNgayDau, dNgayCuoi, False) + nStayOvers
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns a count through ExecuteScalar, which gives the first column of the first row. No row
    ''' gives Nothing, which converts to 0. A DBNull value cannot convert to Integer, so it throws,
    ''' is caught, and the function returns 0. A result of 0 can therefore mean an empty result, a
    ''' null or a failure.
    ''' </summary>
    Public Shared Function CountStayOversRoomsByDate_Confirmed(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal bConfirmed As Boolean) As Integer
        Try
            Dim ConnectCmd As New SqlCommand
            Dim sSQL As String = "DATA_FOTransactionRooms_GetStayOversRooms_Confirmed_New"
            ConnectCmd.CommandText = sSQL
            ConnectCmd.Connection = DBW
            ConnectCmd.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            ConnectCmd.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ConnectCmd.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            ConnectCmd.CommandType = CommandType.StoredProcedure
            ' The Object from ExecuteScalar is converted to Integer on assignment. A non-numeric
            ' or too-large value throws into the Catch.
            CountStayOversRoomsByDate_Confirmed = ConnectCmd.ExecuteScalar
        Catch ex As Exception
        End Try
    End Function
    Public Shared Function CountStayOversRoomsByDate_Confirmed_IsBlock(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date, ByVal bConfirmed As Boolean, ByVal nIsBlock As TypeStatusBlock) As Integer
        Try
            Dim ConnectCmd As New SqlCommand
            Dim sSQL As String = "DATA_FOTransactionRooms_GetStayOversRooms_Confirmed_IsBlock"
            ConnectCmd.CommandText = sSQL
            ConnectCmd.Connection = DBW
            ConnectCmd.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            ConnectCmd.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ConnectCmd.Parameters.AddWithValue("@mvarConfirmed", bConfirmed)
            ' AddWithValue infers the SQL type from the enum's underlying integer type, so the
            ' enum's numeric value is sent.
            ConnectCmd.Parameters.AddWithValue("@mvarIsBlock", nIsBlock)
            ConnectCmd.CommandType = CommandType.StoredProcedure
            CountStayOversRoomsByDate_Confirmed_IsBlock = ConnectCmd.ExecuteScalar
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Counts stay-over rooms with only the date range and no confirmed flag. The scalar conversion
    ''' and zero-on-error rules are the same as in CountStayOversRoomsByDate_Confirmed.
    ''' </summary>
    Public Shared Function CountStayOversRoomsByDate_Waiting(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim ConnectCmd As New SqlCommand
            Dim sSQL As String = "DATA_FOTransactionRooms_GetStayOversRooms_Waiting"
            ConnectCmd.CommandText = sSQL
            ConnectCmd.Connection = DBW
            ConnectCmd.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            ConnectCmd.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ConnectCmd.CommandType = CommandType.StoredProcedure
            CountStayOversRoomsByDate_Waiting = ConnectCmd.ExecuteScalar
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the procedure's guest count for stay-overs rather than a room count, using the same
    ''' scalar read and returning 0 on empty or failed results.
    ''' </summary>
    Public Shared Function CountStayOversGuestsByDate(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim ConnectCmd As New SqlCommand
            Dim sSQL As String = "DATA_FOTransactionRooms_GetStayOversGuests"
            ConnectCmd.CommandText = sSQL
            ConnectCmd.Connection = DBW
            ConnectCmd.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            ConnectCmd.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ConnectCmd.CommandType = CommandType.StoredProcedure
            CountStayOversGuestsByDate = ConnectCmd.ExecuteScalar
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' This method and the next two departure counters differ only in the procedure they call. Each
    ''' returns the procedure's scalar converted to Integer, or 0 on no row, null or error.
    ''' </summary>
    Public Shared Function CountDeparturesRoomsByDate(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim ConnectCmd As New SqlCommand
            Dim sSQL As String = "DATA_FOTransactionRooms_GetDeparturesRooms"
            ConnectCmd.CommandText = sSQL
            ConnectCmd.Connection = DBW
            ConnectCmd.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            ConnectCmd.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ConnectCmd.CommandType = CommandType.StoredProcedure
            CountDeparturesRoomsByDate = ConnectCmd.ExecuteScalar
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Uses the same departure scalar pattern as CountDeparturesRoomsByDate, but calls the Acture
    ''' procedure.
    ''' </summary>
    Public Shared Function CountDeparturesRoomsByDateActure(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim ConnectCmd As New SqlCommand
            Dim sSQL As String = "DATA_FOTransactionRooms_GetDeparturesRoomsActure"
            ConnectCmd.CommandText = sSQL
            ConnectCmd.Connection = DBW
            ConnectCmd.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            ConnectCmd.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ConnectCmd.CommandType = CommandType.StoredProcedure
            CountDeparturesRoomsByDateActure = ConnectCmd.ExecuteScalar
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Uses the same departure scalar pattern as CountDeparturesRoomsByDate, but calls the Expected
    ''' procedure.
    ''' </summary>
    Public Shared Function CountDeparturesRoomsByDateExpected(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As Integer
        Try
            Dim ConnectCmd As New SqlCommand
            Dim sSQL As String = "DATA_FOTransactionRooms_GetDeparturesRoomsExpected"
            ConnectCmd.CommandText = sSQL
            ConnectCmd.Connection = DBW
            ConnectCmd.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            ConnectCmd.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            ConnectCmd.CommandType = CommandType.StoredProcedure
            CountDeparturesRoomsByDateExpected = ConnectCmd.ExecuteScalar
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Returns the forecast rows as a DataTable, with columns defined by the procedure. Unlike the
    ''' reader methods, SqlDataAdapter.Fill opens a closed connection and closes it again, and
    ''' leaves an already open one open, so this method works in either case.
    ''' </summary>
    Public Shared Function GetArrRoom_Forecast(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As DataTable
        Try
            Dim Str As String
            Dim SQLCm As New SqlCommand
            Dim SQLDa As New SqlDataAdapter
            Dim dtData As New DataTable
            Str = "DATA_FOTransactRoom_GetARR_ROOM_Date_Forecast"
            SQLCm.CommandText = Str
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLCm.CommandType = CommandType.StoredProcedure
            SQLCm.Connection = DBW
            SQLDa.SelectCommand = SQLCm
            ' Fill adds one DataRow per result row. An empty result gives a table with columns but
            ' no rows, which is not the same as Nothing.
            SQLDa.Fill(dtData)
            GetArrRoom_Forecast = dtData
        Catch ex As Exception
            ' On error the user sees a message box with the exception text, and the function
            ' returns Nothing. Callers must check for Nothing before using the table.
            MessageBox.Show(ex.Message.ToString, "Get ARR Room FORECAST", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function
    ''' <summary>
    ''' Follows the same fill-and-return pattern as GetArrRoom_Forecast, against the guest forecast
    ''' procedure. On error it shows a message and returns Nothing.
    ''' </summary>
    Public Shared Function GetArrGuest_Forecast(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As DataTable
        Try
            Dim Str As String
            Dim SQLCm As New SqlCommand
            Dim SQLDa As New SqlDataAdapter
            Dim dtData As New DataTable
            Str = "DATA_FOTransactRoom_GetARR_GUEST_Date_Forecast"
            SQLCm.CommandText = Str
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLCm.CommandType = CommandType.StoredProcedure
            SQLCm.Connection = DBW
            SQLDa.SelectCommand = SQLCm
            SQLDa.Fill(dtData)
            GetArrGuest_Forecast = dtData
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ARR Guest FORECAST", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function
    ''' <summary>
    ''' Follows the same fill-and-return pattern as GetArrRoom_Forecast, against the departure-room
    ''' forecast procedure. On error it shows a message box titled for departures and returns
    ''' Nothing.
    ''' </summary>
    Public Shared Function GetDepRoom_Forecast(ByRef DBW As SqlConnection, ByVal dNgayDau As Date, ByVal dNgayCuoi As Date) As DataTable
        Try
            Dim Str As String
            Dim SQLCm As New SqlCommand
            Dim SQLDa As New SqlDataAdapter
            Dim dtData As New DataTable
            Str = "DATA_FOTransactRoom_GetDEP_ROOM_Date_Forecast"
            SQLCm.CommandText = Str
            SQLCm.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            SQLCm.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            SQLCm.CommandType = CommandType.StoredProcedure
            SQLCm.Connection = DBW
            SQLDa.SelectCommand = SQLCm
            SQLDa.Fill(dtData)
            GetDepRoom_Forecast = dtData
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Dep Room FORECAST", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function
#End Region
#End Region
#End Region
#End Region
#End Region

End Class
