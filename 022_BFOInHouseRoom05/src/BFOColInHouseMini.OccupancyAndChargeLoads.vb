Imports System.Data.SqlClient
Imports TransferAccount
Partial Public Class BFOColInHouseMini
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Runs the room-plan stored procedure with no parameters and appends one object per returned
    ''' row to this collection. Rows are mapped by GetObject_RoomPlan rather than GetObject, so this
    ''' procedure's column layout has to suit that mapper. Returns True once every row has been read
    ''' and added. Any exception, including one raised while mapping, shows a message box captioned
    ''' with Title, and the function then ends with its default False. The progress bar is passed
    ''' ByRef, but only its properties are changed.
    ''' </summary>
    Public Function LoadByStatus_RoomPlan(Optional ByRef prg As ProgressBar = Nothing) As Boolean
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        ' Declared outside the Try and set to Nothing, so the Catch block can tell whether a
        ' reader was opened and close it.
        Dim myReader As SqlClient.SqlDataReader = Nothing
        Try
            sSQL = "DATA_FOTransactionMini_LoadByStatus_RoomPlan"
            myCom.CommandText = sSQL
            ' DBWork is the connection used by every instance loader here. It must already be
            ' open, because ExecuteReader does not open a connection itself.
            myCom.Connection = DBWork
            myCom.CommandType = CommandType.StoredProcedure
            myReader = myCom.ExecuteReader
            ' Rows are buffered first and mapped only after the reader is closed. As a result, the
            ' shared connection has no open reader while the mapper and Add run, and the row count
            ' is known before the progress bar is sized.
            Dim myArr As New ArrayList
            Do While myReader.Read
                ' VB array bounds are inclusive, so FieldCount - 1 gives exactly one slot per
                ' column. A new array is allocated for each row because each one is stored in the
                ' list; reusing one array would leave every entry pointing at the last row's
                ' values.
                Dim obj(myReader.FieldCount - 1) As Object
                ' GetValues copies the columns in select order. NULL columns arrive as
                ' DBNull.Value, not Nothing, and the mapper receives them that way.
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            ' This close runs only when reading succeeds; if an exception interrupts the loop, the
            ' Catch block closes the reader instead.
            myReader.Close()
            If Not prg Is Nothing Then
                prg.Visible = True
                ' Maximum equals the buffered row count, so the bar ends exactly at Maximum. With
                ' 3 rows, Value goes 0, 1, 2, 3. With no rows, Maximum is 0, the loop is skipped,
                ' the bar is shown and hidden again, and the function still returns True.
                prg.Maximum = myArr.Count
                prg.Value = 0
            End If
            ' Each item of the ArrayList is one Object array holding a single row's column values.
            For Each obj As Object In myArr
                Dim Obj1 As BFOInHouseMini
                ' Obj1 is declared without New and handed to the mapper together with the raw row
                ' array. Whatever the mapper leaves in Obj1 is what Add receives.
                GetObject_RoomPlan(Obj1, obj)
                If Not prg Is Nothing Then prg.Value += 1
                ' Nothing in this method clears the collection first, so calling a loader twice
                ' appends the second result set after the first.
                Add(Obj1)
                ' VB keeps a loop-local variable's value across iterations when its Dim has no
                ' initializer. This reset makes each pass hand the mapper Nothing rather than the
                ' object just added.
                Obj1 = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value += 0
                prg.Visible = False
            End If

            Return True
        Catch ex As Exception
            ' The message box is the only error report. The caller sees just the False return, and
            ' the collection keeps any rows added before the failure.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If myReader IsNot Nothing Then myReader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Follows the same buffer-then-map flow as LoadByStatus_RoomPlan, but filters by a room status
    ''' and an integer that are passed straight to the procedure, and maps rows with GetObject. Here
    ''' the reader is declared inside the Try, so the Catch cannot close it if reading fails part
    ''' way.
    ''' </summary>
    Public Function LoadByStatus_NAT(ByVal Status As BFOInHouseMini.TypeStatusRoom, ByVal nNAT As Integer, Optional ByRef prg As ProgressBar = Nothing) As Boolean
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Try
            sSQL = "DATA_FOTransactionMini_LoadByStatus_NAT"
            myCom.CommandText = sSQL
            myCom.Connection = DBWork
            ' AddWithValue infers the parameter type from the enum's underlying integer type, so
            ' the procedure receives the numeric status value, not its name.
            myCom.Parameters.AddWithValue("@mvarStatus", Status)
            myCom.Parameters.AddWithValue("@mvarNAT", nNAT)
            myCom.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCom.ExecuteReader
            Dim myArr As New ArrayList
            Do While myReader.Read
                Dim obj(myReader.FieldCount - 1) As Object
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            myReader.Close()
            If Not prg Is Nothing Then
                prg.Visible = True
                ' Sized from the buffered rows, exactly as in LoadByStatus_RoomPlan. An empty
                ' result leaves Maximum at 0 and the method still returns True.
                prg.Maximum = myArr.Count
                prg.Value = 0
            End If
            For Each obj As Object In myArr
                Dim Obj1 As BFOInHouseMini
                GetObject(Obj1, obj)
                If Not prg Is Nothing Then prg.Value += 1
                Add(Obj1)
                Obj1 = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value += 0
                prg.Visible = False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads rows for a date range given as two DateTime values, which are passed unchanged to the
    ''' procedure; whether the bounds are inclusive is decided there. Progress reporting and error
    ''' handling match LoadByStatus_NAT.
    ''' </summary>
    Public Function LoadGuestsBalance(ByVal dNgayDau As DateTime, ByVal dNgayCuoi As DateTime, Optional ByRef prg As ProgressBar = Nothing) As Boolean
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Try
            sSQL = "DATA_FOTransactionMini_LoadGuestBalance"
            myCom.CommandText = sSQL
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@mvarNgayDau", dNgayDau)
            myCom.Parameters.AddWithValue("@mvarNgayCuoi", dNgayCuoi)
            myCom.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCom.ExecuteReader
            Dim myArr As New ArrayList
            Do While myReader.Read
                Dim obj(myReader.FieldCount - 1) As Object
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            myReader.Close()
            If Not prg Is Nothing Then
                prg.Visible = True
                prg.Maximum = myArr.Count
                prg.Value = 0
            End If
            For Each obj As Object In myArr
                Dim Obj1 As BFOInHouseMini
                GetObject(Obj1, obj)
                If Not prg Is Nothing Then prg.Value += 1
                Add(Obj1)
                Obj1 = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value += 0
                prg.Visible = False
            End If
            myCom = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadAllOCC_DayUse_ByDate(ByRef dNgay As DateTime) As Boolean
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Try
            sSQL = "DATA_FOTransactionMini_Load_OCC_DayUse_ByDate"
            myCom.CommandText = sSQL
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@dDau", dNgay)
            myCom.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCom.ExecuteReader
            Dim myArr As New ArrayList
            Do While myReader.Read
                Dim obj(myReader.FieldCount - 1) As Object
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            myReader.Close()
            For Each obj As Object In myArr
                Dim Obj1 As BFOInHouseMini
                GetObject(Obj1, obj)
                Add(Obj1)
                Obj1 = Nothing
            Next
            myCom = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Uses the single-date loader shape for the advanced room-charge procedure. The _Origin
    ''' variant below differs only in the procedure it calls. Both result sets are fed to the same
    ''' GetObject, so their columns have to line up with what it reads.
    ''' </summary>
    Public Function LoadAll_AdvancedRoomCharge_ByDate(ByRef dNgay As DateTime) As Boolean
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Try
            sSQL = "DATA_FOTransactionMini_LoadRoomAdvancedRC"
            myCom.CommandText = sSQL
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@mvarNgay", dNgay)
            myCom.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCom.ExecuteReader
            Dim myArr As New ArrayList
            Do While myReader.Read
                Dim obj(myReader.FieldCount - 1) As Object
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            myReader.Close()
            For Each obj As Object In myArr
                Dim Obj1 As BFOInHouseMini
                GetObject(Obj1, obj)
                Add(Obj1)
                Obj1 = Nothing
            Next
            myCom = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Identical to LoadAll_AdvancedRoomCharge_ByDate apart from the procedure name, which makes it
    ''' the place to change if only this variant's rows need different handling.
    ''' </summary>
    Public Function LoadAll_AdvancedRoomCharge_ByDate_Origin(ByRef dNgay As DateTime) As Boolean
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Try
            sSQL = "DATA_FOTransactionMini_LoadRoomAdvancedRC_Origin"
            myCom.CommandText = sSQL
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@mvarNgay", dNgay)
            myCom.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCom.ExecuteReader
            Dim myArr As New ArrayList
            Do While myReader.Read
                Dim obj(myReader.FieldCount - 1) As Object
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            myReader.Close()
            For Each obj As Object In myArr
                Dim Obj1 As BFOInHouseMini
                GetObject(Obj1, obj)
                Add(Obj1)
                Obj1 = Nothing
            Next
            myCom = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds an ad hoc SELECT and appends the caller's text after the join block. That means
    ''' sDieuKien must be a complete trailing clause, such as a WHERE or ORDER BY, or empty to
    ''' return every joined row. The text becomes part of the SQL exactly as given, with no
    ''' parameters.
    ''' </summary>
    Public Function LoadByText(ByVal sDieuKien As String) As Boolean
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader
        Try
            ' The column order here fixes the positions in each row array that GetObject reads, so
            ' adding, removing or reordering a column shifts every later index. The inner joins
            ' drop rows lacking a room, guest or room type, and any left-joined lookup may come
            ' back as DBNull. Comments and Specials are joined with a space; under SQL Server's
            ' default null handling, the result is NULL when either side is NULL. vbCr separates
            ' the last join from the appended clause so the two do not run together.
            sSQL = "SELECT        dbo.DATA_FOTransactRooms.ID, dbo.DATA_FOTransactRooms.Parent, dbo.DMUC_FOPhong.So, dbo.DMUC_FOLoaiPhong.Ma, dbo.DATA_FOGuest.FistName, dbo.DATA_FOGuest.GuestName, 
                         dbo.DATA_FOTransactRooms.ArrivalDate, dbo.DATA_FOTransactRooms.DepartureDate, dbo.DATA_FOTransactRooms.Status, dbo.DATA_FOTransactRooms.FlagType, Company.Ten AS Company, Agent.Ten AS Agent, 
                         dbo.DATA_FOTransactRooms.Comments + ' ' + dbo.DATA_FOTransactRooms.Specials AS Comments, Company.ID AS CompanyID, Agent.ID AS AgentID, dbo.DATA_FOGuest.ID AS GuestID, dbo.DATA_FOTransactRooms.ParentMe,
                          dbo.DATA_FOTransactRooms.Rate, dbo.DMUC_FOPhong.Floor, dbo.DMUC_FOPhong.ID AS RoomID, dbo.DATA_FOTransactRooms.StatusAssign, dbo.DATA_FOTransactRooms.CapDo, dbo.DMUC_FORateCode.Ma AS RateCode, 
                         dbo.DATA_FOReservation.ReservCode AS GroupCode, dbo.DMUC_FOGuestTitle.Ten AS GuestTitle, dbo.DATA_FOGuest.City, dbo.DATA_FOGuest.Passport, dbo.DATA_FOTransactRooms.GUID, 
                         dbo.DATA_FOTransactRooms.Specials, dbo.DMUC_FOPackages.Ma AS PackageCode, dbo.DMUC_FOPackages.Ten AS PackageName, dbo.DMUC_FOLoaiPhong.Ten AS RoomTypeName, dbo.DATA_FOTransactRooms.Confirmed, 
                         dbo.DMUC_FOReservationType.Ten AS ResTypeName, dbo.DMUC_FOReservationSource.Ma AS ResSourceCode, dbo.DMUC_FOReservationSource.Ten AS ResSourceName, 
                         dbo.DMUC_FOReservationMarket.Ma AS ResMarketCode, dbo.DMUC_FOReservationMarket.Ten AS ResMaketName, dbo.DMUC_FOReservationChanel.Ma AS ResChanelCode, 
                         dbo.DMUC_FOReservationChanel.Ten AS ResChanelName, dbo.DATA_FOTransactRooms.PackageCodes AS PackageCodesText, dbo.DATA_FOTransactRooms.SpecialsCodes AS SpecialsCodesText
FROM            dbo.DATA_FOTransactRooms INNER JOIN
                         dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID INNER JOIN
                         dbo.DATA_FOGuest ON dbo.DATA_FOTransactRooms.Guest = dbo.DATA_FOGuest.ID INNER JOIN
                         dbo.DMUC_FOLoaiPhong ON dbo.DMUC_FOPhong.Loai = dbo.DMUC_FOLoaiPhong.ID LEFT OUTER JOIN
                         dbo.DMUC_FOReservationChanel ON dbo.DATA_FOTransactRooms.ResChanel = dbo.DMUC_FOReservationChanel.ID LEFT OUTER JOIN
                         dbo.DMUC_FOReservationMarket ON dbo.DATA_FOTransactRooms.ResMarket = dbo.DMUC_FOReservationMarket.ID LEFT OUTER JOIN
                         dbo.DMUC_FOReservationSource ON dbo.DATA_FOTransactRooms.ResSource = dbo.DMUC_FOReservationSource.ID LEFT OUTER JOIN
                         dbo.DMUC_FOReservationType ON dbo.DATA_FOTransactRooms.ResType = dbo.DMUC_FOReservationType.ID LEFT OUTER JOIN
                         dbo.DMUC_FOPackages ON dbo.DATA_FOTransactRooms.Package = dbo.DMUC_FOPackages.ID LEFT OUTER JOIN
                         dbo.DMUC_FOGuestTitle ON dbo.DATA_FOGuest.Titles = dbo.DMUC_FOGuestTitle.ID LEFT OUTER JOIN
                         dbo.DATA_FOReservation ON dbo.DATA_FOTransactRooms.Parent = dbo.DATA_FOReservation.ID LEFT OUTER JOIN
                         dbo.DMUC_FORateCode ON dbo.DATA_FOTransactRooms.RateCode = dbo.DMUC_FORateCode.ID LEFT OUTER JOIN
                         dbo.DMUC_CHKhachHang AS Agent ON dbo.DATA_FOGuest.Agent = Agent.ID LEFT OUTER JOIN
                         dbo.DMUC_CHKhachHang AS Company ON dbo.DATA_FOGuest.Company = Company.ID" & vbCr & sDieuKien
            myCom.CommandText = sSQL
            myCom.Connection = DBWork
            ' CommandType.Text is required here because CommandText holds a full statement, unlike
            ' the other loaders, which name a stored procedure.
            myCom.CommandType = CommandType.Text
            myReader = myCom.ExecuteReader
            Dim myArr As New ArrayList
            Do While myReader.Read
                Dim obj(myReader.FieldCount - 1) As Object
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            myReader.Close()
            For Each obj As Object In myArr
                Dim obj1 As BFOInHouseMini
                GetObject(obj1, obj)
                Add(obj1)
                obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' myReader has no initializer but starts as Nothing, so this check skips the close
            ' when the failure happened before ExecuteReader returned.
            If myReader IsNot Nothing Then myReader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Loads rows whose arrival falls in the given range as the procedure defines it. The ByRef
    ''' dates are only read, and there is no progress reporting.
    ''' </summary>
    Public Function LoadByArrivalDate(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Try
            sSQL = "DATA_FOTransactionMini_LoadByArrivalDate"
            myCom.CommandText = sSQL
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            myCom.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            myCom.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCom.ExecuteReader
            Dim myArr As New ArrayList
            Do While myReader.Read
                Dim obj(myReader.FieldCount - 1) As Object
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            myReader.Close()
            For Each obj As Object In myArr
                Dim Obj1 As BFOInHouseMini
                GetObject(Obj1, obj)
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Sends the date range, room number, status and main-guest flag to the procedure. The defaults
    ''' are 1 for the flag and ReservationCheckIn for the status. That status comes from
    ''' BFOInHouseRoom's enum, a different type from the one LoadByStatus_NAT takes, so callers must
    ''' pass the matching enum.
    ''' </summary>
    Public Function LoadBy_OCC_RoomNunber_D1D2(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByVal sSoPhong As String,
        Optional ByVal nIsMainGuest As Integer = 1, Optional ByVal nStatus As BFOInHouseRoom.TypeStatusRoom = BFOInHouseRoom.TypeStatusRoom.ReservationCheckIn) As Boolean
        ' Tham khao In House List
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Try
            sSQL = "DATA_FOTransactionMini_LoadBy_D1D2_RoomNumber"
            myCom.CommandText = sSQL
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            myCom.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            myCom.Parameters.AddWithValue("@mvarRoomNo", sSoPhong)
            ' The enum is sent as its underlying integer. A caller relying on the default
            ' therefore sends the numeric value of ReservationCheckIn.
            myCom.Parameters.AddWithValue("@mvarStatus", nStatus)
            myCom.Parameters.AddWithValue("@mvarIsMainGuests", nIsMainGuest)
            myCom.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCom.ExecuteReader
            Dim myArr As New ArrayList
            Do While myReader.Read
                Dim obj(myReader.FieldCount - 1) As Object
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            myReader.Close()
            For Each obj As Object In myArr
                Dim Obj1 As BFOInHouseMini
                GetObject(Obj1, obj)
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Because the method is Shared, it needs no instance and uses the connection passed in rather
    ''' than DBWork. It returns a DataTable filled by an adapter instead of building objects. The
    ''' optional filters are always sent, with "" and 0 as their defaults, and the procedure decides
    ''' what those values mean. On an exception, a message box appears and the function ends without
    ''' a Return, so the caller gets Nothing and has to check for it.
    ''' </summary>
    Public Shared Function LoadBy_OCC_D1D2_Pivot(ByRef DBW As SqlClient.SqlConnection, ByRef NgayDau As Date, ByRef NgayCuoi As Date,
                                                     Optional ByVal KhuVucCode As String = "",
                                                     Optional ByVal RoomTypeID As Integer = 0,
                                                     Optional ByVal Floor As Integer = 0,
                                                     Optional ByVal RoomNoLike As String = "") As DataTable
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Dim myAdap As New SqlClient.SqlDataAdapter
        Dim myTable As New DataTable
        Try
            sSQL = "DATA_FOTransactRooms_GetGuests_Pivoted"
            myCom.CommandText = sSQL
            myCom.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            myCom.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            myCom.Parameters.AddWithValue("@KhuVucCode", KhuVucCode)
            myCom.Parameters.AddWithValue("@RoomTypeID", RoomTypeID)
            myCom.Parameters.AddWithValue("@Floor", Floor)
            myCom.Parameters.AddWithValue("@RoomNoLike", RoomNoLike)
            myCom.CommandType = CommandType.StoredProcedure
            myCom.Connection = DBW
            myAdap.SelectCommand = myCom
            ' Fill opens the connection itself if it is closed and closes it again afterwards,
            ' while an already open connection is left open. This is why DBW may be passed in
            ' either state.
            myAdap.Fill(myTable)
            myCom = Nothing
            Return myTable
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Data Rack", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Filters by a date range, an assignment status and the main-guest flag, which defaults to 1.
    ''' The status type is BFOInHouseRoom.TypeStatusAssign, sent as its integer value. Rows go
    ''' through GetObject and are appended, as in the other loaders.
    ''' </summary>
    Public Function LoadBy_OCC_D1D2(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByVal nStatusAssign As BFOInHouseRoom.TypeStatusAssign,
        Optional ByVal nIsMainGuest As Integer = 1) As Boolean
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Try
            sSQL = "DATA_FOTransactionMini_LoadBy_D1D2_OCC"
            myCom.CommandText = sSQL
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            myCom.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            myCom.Parameters.AddWithValue("@mvarStatusAssign", nStatusAssign)
            myCom.Parameters.AddWithValue("@mvarIsMainGuests", nIsMainGuest)
            myCom.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCom.ExecuteReader
            Dim myArr As New ArrayList
            Do While myReader.Read
                Dim obj(myReader.FieldCount - 1) As Object
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            myReader.Close()
            For Each obj As Object In myArr
                Dim Obj1 As BFOInHouseMini
                ' The mapper runs after the reader is closed, so any database work it does on
                ' DBWork does not meet an open reader from this method.
                GetObject(Obj1, obj)
                Add(Obj1)
                Obj1 = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Loads occupied rows for one room number between an arrival and a departure date. The room
    ''' number is taken ByRef but only read. The result is appended to the collection like every
    ''' other loader here, so callers that want only this room's rows must start from an empty
    ''' collection.
    ''' </summary>
    Public Function LoadByRoom_Occupied(ByRef So As String, ByVal dArr As Date, ByVal dDep As Date) As Boolean
        Dim sSQL As String
        Dim myCom As New SqlClient.SqlCommand
        Try
            sSQL = "DATA_FOTransactionMini_LoadMainBySoPhongStatus_LoadOccupied"
            myCom.CommandText = sSQL
            myCom.Connection = DBWork
            myCom.Parameters.AddWithValue("@mvarSo", So)
            myCom.Parameters.AddWithValue("@mvarArr", dArr)
            myCom.Parameters.AddWithValue("@mvarDep", dDep)
            myCom.CommandType = CommandType.StoredProcedure
            myCom.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCom.ExecuteReader
            Dim myArr As New ArrayList
            Do While myReader.Read
                Dim obj(myReader.FieldCount - 1) As Object
                myReader.GetValues(obj)
                myArr.Add(obj)
                obj = Nothing
            Loop
            myReader.Close()
            For Each obj As Object In myArr
                Dim Obj1 As BFOInHouseMini
                GetObject(Obj1, obj)
                Add(Obj1)
                Obj1 = Nothing
            Next
            ' True means the procedure ran and all rows were added, even if none matched. A
            ' failure ends with the default False after the message box.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
