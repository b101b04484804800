' Static helpers for the DATA_FOTransactRooms table: they count room and guest rows and rewrite
' the Parent, ParentMe and CapDo columns of those rows. Each method builds one SqlCommand, either
' a stored procedure or parameterised SQL text, on the SqlConnection the caller passes in. It runs
' that command once with ExecuteScalar or ExecuteNonQuery. None of the methods opens or closes the
' connection, so the caller must pass it already open, and no state is shared between calls. Error
' handling differs by group: the booking counts rethrow, the tonight and PA18 counts swallow
' errors and return 0, and the remaining methods show a MessageBox and then return 0 or False.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BLFOPhong05
Imports BLKVT60
Imports BLData60


Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass

#Region "Static Function"

    ''' <summary>
    ''' Counts booking rows under nParentID for one room type through a stored procedure. Its scalar
    ''' result is converted with CInt and returned.
    ''' </summary>
    Public Shared Function CountRoomBooking(ByRef DBW As SqlConnection, ByVal nParentID As Int32, ByVal nRoomTypeID As Int32) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountRoom_Booking"
            ' Stored-procedure parameters are bound by name, so the order in which they are added
            ' does not matter to the procedure.
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarRoomType", nRoomTypeID)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            ' ExecuteScalar returns the first column of the first result row. CInt turns that
            ' value into the Integer count, and the call needs DBW to be open already.
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            ' Rethrows the original exception with its stack intact, so callers of this
            ' booking-count group must handle database errors themselves.
            Throw
        End Try
    End Function
    Public Shared Function CountRoomBooking_Rate(ByRef DBW As SqlConnection, ByVal nParentID As Int32, ByVal nRoomTypeID As Int32, ByVal dRate As Double) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountRoom_Booking_Rate"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarRoomType", nRoomTypeID)
            Cmd.Parameters.AddWithValue("@mvarRate", dRate)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            Throw
        End Try
    End Function

    Public Shared Function CountRoomBooking(ByRef DBW As SqlConnection, ByVal nParentID As Int32, ByVal dNgayThang As DateTime) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountRoom_Booking_SameDate"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            Throw
        End Try
    End Function

    Public Shared Function CountRoomBooking(ByRef DBW As SqlConnection, ByVal nParentID As Int32, ByVal dNgayThang As DateTime, ByVal nRoomTypeID As Int32) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountRoom_Booking_SameDate"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            Cmd.Parameters.AddWithValue("@mvarRoomType", nRoomTypeID)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' The most specific room count: parent, date, room type and rate all go to the SameDate_Rate
    ''' procedure.
    ''' </summary>
    Public Shared Function CountRoomBooking_Rate(ByRef DBW As SqlConnection, ByVal nParentID As Int32, ByVal dNgayThang As DateTime, ByVal nRoomTypeID As Int32, ByVal dRate As Double) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountRoom_Booking_SameDate_Rate"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            Cmd.Parameters.AddWithValue("@mvarRoomType", nRoomTypeID)
            Cmd.Parameters.AddWithValue("@mvarRate", dRate)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Counts guests rather than rooms under nParentID, passing only the parent ID to the
    ''' guest-count procedure.
    ''' </summary>
    Public Shared Function CountGuestsBooking(ByRef DBW As SqlConnection, ByVal nParentID As Int32) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountGuests_Booking"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            Throw
        End Try
    End Function

    Public Shared Function CountGuestsBooking(ByRef DBW As SqlConnection, ByVal nParentID As Int32, ByVal nRoomTypeID As Int32) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountGuests_Booking"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarRoomType", nRoomTypeID)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Guest count for one parent on one date, using the SameDate guest procedure with parent and
    ''' date only.
    ''' </summary>
    Public Shared Function CountGuestsBooking(ByRef DBW As SqlConnection, ByVal nParentID As Int32, ByVal dNgayThang As DateTime) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountGuests_Booking_SameDate"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            Throw
        End Try
    End Function
    Public Shared Function CountGuestsBooking(ByRef DBW As SqlConnection, ByVal nParentID As Int32, ByVal dNgayThang As DateTime, ByVal nRoomTypeID As Int32) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountGuests_Booking_SameDate"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            Cmd.Parameters.AddWithValue("@mvarRoomType", nRoomTypeID)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Calls the SameDate guest procedure with parent ID, date and room type as its parameters.
    ''' </summary>
    Public Shared Function CountGuestsBooking(ByRef DBW As SqlConnection, ByVal nParentID As Int32, ByVal dNgayThang As DateTime, ByVal nRoomTypeID As Int32, ByVal dRate As Double) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountGuests_Booking_SameDate"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            Cmd.Parameters.AddWithValue("@mvarRoomType", nRoomTypeID)
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Counts rooms for the given date through a stored procedure. The Catch block is empty, so any
    ''' failure, including a closed connection, makes the function return the Integer default of 0
    ''' with no message.
    ''' </summary>
    Public Shared Function CountRoomStayOverToNight(ByRef DBW As SqlConnection, ByVal dDate As DateTime) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountRoomsToNight"
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.Parameters.AddWithValue("@mvarNgayThang", dDate)
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
        End Try
    End Function
    ''' <summary>
    ''' Guest counterpart of the tonight room count, with the same date parameter and the same
    ''' silent return of 0 on any exception.
    ''' </summary>
    Public Shared Function CountGuestsStayOverToNight(ByRef DBW As SqlConnection, ByVal dDate As DateTime) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountGuestsToNight"
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.Parameters.AddWithValue("@mvarNgayThang", dDate)
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
        End Try
    End Function
    ''' <summary>
    ''' Takes no parameters, so the stored procedure alone decides what is counted. Errors are
    ''' swallowed and the result is 0.
    ''' </summary>
    Public Shared Function CountGuestPA18(ByRef DBW As SqlConnection) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactionsGetTotalGuestPA18"
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
        End Try
    End Function
    Public Shared Function CountGuestPA18_Sex(ByRef DBW As SqlConnection, ByVal nIDSex As Integer) As Integer
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactionsGetTotalGuestPA18_GioiTinh"
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.Parameters.AddWithValue("@mvarGioiTinh", nIDSex)
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
        End Try
    End Function
    ''' <summary>
    ''' Counts guest rows for a room number given as a string. From here to the end of the file,
    ''' errors are shown to the user in a MessageBox instead of being thrown, and the function then
    ''' returns its default value.
    ''' </summary>
    Public Shared Function CountGuestInRoom(ByRef DBW As SqlConnection, ByVal SoPhong As String) As Integer
        'Count Sochia phong de cong giong khach
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_CountGuestInHouse"
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.Parameters.AddWithValue("@mvarSoPhong", SoPhong)
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            ' Shows the error and falls out of the function, so the caller receives 0 and cannot
            ' tell a failure from an empty result.
            MessageBox.Show(Exp.Message.ToString, "In House Room Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Counts rows whose ParentMe equals nIDTransact. The status filter is chosen from nStatus: two
    ''' enum members map to fixed status sets, and any other member is compared directly as its
    ''' Integer value.
    ''' </summary>
    Public Shared Function CountGuestSharedInRoom(ByRef DBW As SqlConnection, ByVal nIDTransact As Integer, ByVal nStatus As TypeStatusRoom) As Integer
        'Count Sochia phong de cong giong khach
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String
            Select Case nStatus
                ' ReservationCheckIn counts rows with status 0 or 1 together.
                Case TypeStatusRoom.ReservationCheckIn
                    sSQL = "SELECT COUNT(ID) FROM DATA_FOTransactRooms WHERE ParentMe=@ParentMe AND (Status = 0 OR Status=1)"
                ' ReservationCheckInCheckOut widens the set to statuses 0, 1 and 2.
                Case TypeStatusRoom.ReservationCheckInCheckOut
                    sSQL = "SELECT COUNT(ID) FROM DATA_FOTransactRooms WHERE ParentMe=@ParentMe AND (Status = 0 OR Status=1  OR Status=2)"
                Case Else
                    ' For any other member, the enum value itself is the status. If CInt(nStatus)
                    ' is 2, for example, only rows with Status = 2 are counted.
                    sSQL = "SELECT COUNT(ID) FROM DATA_FOTransactRooms WHERE ParentMe=@ParentMe AND Status =@Status"
                    ' @Status is added only in this branch because the other two SQL texts contain
                    ' no @Status placeholder.
                    Cmd.Parameters.AddWithValue("@Status", CInt(nStatus))
            End Select
            ' @ParentMe is needed by all three SQL texts, so it is added after the Select rather
            ' than inside each Case.
            Cmd.Parameters.AddWithValue("@ParentMe", nIDTransact)
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            ' The query is inline SQL, so CommandType must be Text for SqlClient to execute it as
            ' a statement rather than look up a procedure by that name.
            Cmd.CommandType = CommandType.Text
            ' COUNT always returns exactly one row, so ExecuteScalar yields a number here (0 when
            ' nothing matches), and CInt converts it.
            Dim Value As Integer = CInt(Cmd.ExecuteScalar)
            Cmd = Nothing
            Return Value
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "In House Room Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same count by ParentMe without a status argument. Status &lt; 3 takes every row below 3,
    ''' which covers statuses 0, 1 and 2.
    ''' </summary>
    Public Shared Function CountGuestSharedInRoom(ByRef DBW As SqlConnection, ByVal nIDTransact As Integer) As Integer
        'Count Sochia phong de cong giong khach
        'theo nIDInHouse
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String
            sSQL = "SELECT COUNT(ID) FROM DATA_FOTransactRooms WHERE ParentMe=@ParentMe AND Status <3"
            Cmd.Parameters.AddWithValue("@ParentMe", nIDTransact)
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.Text
            Return CInt(Cmd.ExecuteScalar)
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "Count Shared Guests Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Counts the rooms of one group (Parent = nIDGroup) whose room record in DMUC_FOPhong has type
    ''' nIDRoomType. Only rows with status below 3 are included.
    ''' </summary>
    Public Shared Function CountRoomsInGroupByRoomType(ByRef DBW As SqlConnection, ByVal nIDGroup As Integer, ByVal nIDRoomType As Integer) As Integer
        'Count Sophong theo LoaiPhong cua group
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String
            ' The inner join on Room gives each row its room type through DMUC_FOPhong.Loai, so a
            ' row whose Room has no matching DMUC_FOPhong entry is not counted. ParentMe = 0 keeps
            ' only rows that point to no other row. For example, two rooms plus one row with
            ' ParentMe set to one of them, all under the same group and type, count as 2 here.
            sSQL = "SELECT        COUNT(dbo.DATA_FOTransactRooms.ID) AS A " & _
                   "       FROM            dbo.DATA_FOTransactRooms INNER JOIN " & _
                   "                          dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID " & _
                   "WHERE        (dbo.DMUC_FOPhong.Loai =@Loai) AND (dbo.DATA_FOTransactRooms.Status < 3) AND (dbo.DATA_FOTransactRooms.Parent =@Parent) AND (dbo.DATA_FOTransactRooms.ParentMe = 0)"
            Cmd.Parameters.AddWithValue("@Loai", nIDRoomType)
            Cmd.Parameters.AddWithValue("@Parent", nIDGroup)
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.Text
            Dim Value As Integer = CInt(Cmd.ExecuteScalar)
            Cmd = Nothing
            Return Value
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "Count Rooms In Group Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same room count as CountRoomsInGroupByRoomType, restricted further to rows whose Rate equals
    ''' nRate.
    ''' </summary>
    Public Shared Function CountRoomsInGroupByRoomTypeAndRate(ByRef DBW As SqlConnection, ByVal nIDGroup As Integer, ByVal nIDRoomType As Integer, ByVal nRate As Double) As Integer
        'Count Sophong theo LoaiPhong cua group
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String
            sSQL = "SELECT        COUNT(dbo.DATA_FOTransactRooms.ID) AS A " & _
                   "       FROM            dbo.DATA_FOTransactRooms INNER JOIN " & _
                   "                          dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID " & _
                   "WHERE        (dbo.DMUC_FOPhong.Loai =@Loai) AND (dbo.DATA_FOTransactRooms.Status < 3) AND (dbo.DATA_FOTransactRooms.Parent =@Parent) AND (dbo.DATA_FOTransactRooms.ParentMe = 0) AND (dbo.DATA_FOTransactRooms.Rate =@Rate) "
            Cmd.Parameters.AddWithValue("@Loai", nIDRoomType)
            Cmd.Parameters.AddWithValue("@Parent", nIDGroup)
            ' Rate is matched with exact equality against the Double, so a stored rate that
            ' differs in any decimal place is not counted.
            Cmd.Parameters.AddWithValue("@Rate", nRate)
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.Text
            Dim Value As Integer = CInt(Cmd.ExecuteScalar)
            Cmd = Nothing
            Return Value
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "Count Rooms In Group Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Has the same join and filters as the room count but drops ParentMe = 0, so rows linked
    ''' through ParentMe are counted as well. In the example above (two rooms plus one linked row),
    ''' this returns 3 where the room count returns 2.
    ''' </summary>
    Public Shared Function CountGuestsInGroupByRoomType(ByRef DBW As SqlConnection, ByVal nIDGroup As Integer, ByVal nIDRoomType As Integer) As Integer
        'Count Sokhach theo LoaiPhong cua group
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String
            sSQL = "SELECT        COUNT(dbo.DATA_FOTransactRooms.ID) AS A " & _
                   "       FROM            dbo.DATA_FOTransactRooms INNER JOIN " & _
                   "                          dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID " & _
                   "WHERE        (dbo.DMUC_FOPhong.Loai =@Loai) AND (dbo.DATA_FOTransactRooms.Status < 3) AND (dbo.DATA_FOTransactRooms.Parent =@Parent) "
            Cmd.Parameters.AddWithValue("@Loai", nIDRoomType)
            Cmd.Parameters.AddWithValue("@Parent", nIDGroup)
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.Text
            Dim Value As Integer = CInt(Cmd.ExecuteScalar)
            Cmd = Nothing
            Return Value
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "Count Rooms In Group Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Guest count for one group, room type and exact rate. Like CountGuestsInGroupByRoomType, it
    ''' includes rows with a nonzero ParentMe.
    ''' </summary>
    Public Shared Function CountGuestsInGroupByRoomTypeAndRate(ByRef DBW As SqlConnection, ByVal nIDGroup As Integer, ByVal nIDRoomType As Integer, ByVal nRate As Double) As Integer
        'Count Sokhach theo LoaiPhong cua group
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String
            sSQL = "SELECT        COUNT(dbo.DATA_FOTransactRooms.ID) AS A " & _
                   "       FROM            dbo.DATA_FOTransactRooms INNER JOIN " & _
                   "                          dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID " & _
                   "WHERE        (dbo.DMUC_FOPhong.Loai =@Loai) AND (dbo.DATA_FOTransactRooms.Status < 3) AND (dbo.DATA_FOTransactRooms.Parent =@Parent)  AND (dbo.DATA_FOTransactRooms.Rate =@Rate) "
            Cmd.Parameters.AddWithValue("@Loai", nIDRoomType)
            Cmd.Parameters.AddWithValue("@Parent", nIDGroup)
            Cmd.Parameters.AddWithValue("@Rate", nRate)
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.Text
            Dim Value As Integer = CInt(Cmd.ExecuteScalar)
            Cmd = Nothing
            Return Value
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "Count Rooms In Group Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Sets ParentMe to Value on the row nID through a stored procedure. It returns True once
    ''' ExecuteNonQuery completes, and returns the Boolean default False after showing the error
    ''' dialog.
    ''' </summary>
    Public Shared Function UpdateParentMe(ByRef DBW As SqlConnection, ByVal Value As Integer, ByVal nID As Integer) As Boolean
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "DATA_FOTransactRooms_UpdateParentMe"
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.Parameters.AddWithValue("@mvarID", nID)
            Cmd.Parameters.AddWithValue("@mvarParentMe", Value)
            Cmd.CommandType = CommandType.StoredProcedure
            ' The affected-row count is not checked, so an nID that matches no row still returns
            ' True.
            Cmd.ExecuteNonQuery()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "In House Room Error: UpdateParentMe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Writes CapDo = Value on the single row with ID = nID. True and False carry the same meaning
    ''' as in UpdateParentMe.
    ''' </summary>
    Public Shared Function UpdateCapDo(ByRef DBW As SqlConnection, ByVal Value As Integer, ByVal nID As Integer) As Boolean
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "Update DATA_FOTransactRooms SET CapDo =@CapDo Where ID=@ID"
            Cmd.Parameters.AddWithValue("@CapDo", Value)
            Cmd.Parameters.AddWithValue("@ID", nID)
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.Text
            Cmd.ExecuteNonQuery()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "In House Room Error: UpdateParentMe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Moves one row, identified by nIDInHouse, under a new Parent. Only that row's Parent changes.
    ''' Rows whose Parent is nIDInHouse are not touched.
    ''' </summary>
    Public Shared Function UpdateParent(ByRef DBW As SqlConnection, ByVal nNewParent As Integer, ByVal nIDInHouse As Integer) As Boolean
        'theo nIDInHouse
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "UPDATE DATA_FOTransactRooms SET PARENT=@NewParent WHERE ID=@ID"
            Cmd.Parameters.AddWithValue("@NewParent", nNewParent)
            Cmd.Parameters.AddWithValue("@ID", nIDInHouse)
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.Text
            Cmd.ExecuteNonQuery()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "In House Room Error: Update Parent", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Re-points every row whose Parent equals nOldParent to nNewParent in a single statement. If
    ''' nothing matches, no rows change and the function still returns True.
    ''' </summary>
    Public Shared Function UpdateParentByOldParent(ByRef DBW As SqlConnection, ByVal nNewParent As Integer, ByVal nOldParent As Integer) As Boolean
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "UPDATE DATA_FOTransactRooms SET PARENT=@NewParent WHERE Parent=@OldParent"
            Cmd.Parameters.AddWithValue("@NewParent", nNewParent)
            Cmd.Parameters.AddWithValue("@OldParent", nOldParent)
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.Text
            Cmd.ExecuteNonQuery()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "In House Room Error: Update Parent", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Runs the same UPDATE statement with the same parameters as UpdateParentByOldParent, so the
    ''' two give identical results.
    ''' </summary>
    Public Shared Function UpdateParentByParent(ByRef DBW As SqlConnection, ByVal nNewParent As Integer, ByVal nOldParent As Integer) As Boolean
        Dim Cmd As New SqlCommand
        Try
            Dim sSQL As String = "UPDATE DATA_FOTransactRooms SET PARENT=@NewParent WHERE Parent=@OldParent"
            Cmd.Parameters.AddWithValue("@NewParent", nNewParent)
            Cmd.Parameters.AddWithValue("@OldParent", nOldParent)
            Cmd.CommandText = sSQL
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.Text
            Cmd.ExecuteNonQuery()
            Return True
        Catch Exp As Exception
            MessageBox.Show(Exp.Message.ToString, "In House Room Error: Update Parent", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region

End Class
