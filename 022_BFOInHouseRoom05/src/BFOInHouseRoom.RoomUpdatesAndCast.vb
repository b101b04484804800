' Shared helpers that change rows of DATA_FOTransactRooms, picked by row ID, by Parent or by
' ParentMe, using either parameterised SQL or stored procedures, plus two counting queries and an
' instance Cast that flattens the loaded room into a BFOInHouseMini. Except the connection-string
' overload of UpdateQuickCheckIn, each Shared method runs on a connection the caller supplies and
' has already opened, and none of them opens or closes it. Most writers report an exception in a
' MessageBox and then fall off the end of the Function, so the caller gets False. The two count
' functions give 0 on failure and show nothing. UpdateAssignRoom and UpdateUnAssignRoom each
' follow their row update with a second step on related data, and that second step runs only if
' the update did not throw.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BLData60
Imports BLKhachHang1
Imports IxdaLio

Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass

#Region "Shared "
    ''' <summary>
    ''' Sets Confirmed on every row whose Parent equals nIDReservation, not on the reservation row
    ''' itself unless it is its own parent. The Boolean is stored as 1 or 0, so True with
    ''' reservation 500 writes Confirmed=1 to all children of 500.
    ''' </summary>
    Public Shared Function UpdateConfirmationByParent(ByRef DBW As SqlClient.SqlConnection, ByVal bConfirm As Boolean, ByVal nIDReservation As Integer) As Boolean
        Dim cmd As New SqlCommand
        cmd.Connection = DBW
        Dim nConfirm As Integer = 0
        If bConfirm Then nConfirm = 1
        Dim cSQL As String = "UPDATE DATA_FOTransactRooms Set Confirmed=@Confirmed Where Parent = @Parent"
        cmd.CommandText = cSQL
        cmd.Parameters.AddWithValue("@Confirmed", nConfirm)
        cmd.Parameters.AddWithValue("@Parent", nIDReservation)
        cmd.CommandType = CommandType.Text

        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "Update Confimation Reservation", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Runs only after a failed update, because success returns from inside the Try. The
        ' function then ends without a Return and yields False.
        cmd = Nothing

    End Function

    ''' <summary>
    ''' Like UpdateConfirmationByParent it targets rows by Parent, but only those whose Status
    ''' matches the given room status.
    ''' </summary>
    Public Shared Function UpdateGroupMasterByParentAndStatus(ByRef DBW As SqlClient.SqlConnection, ByVal nMaster As Integer, ByVal nIDReservation As Integer, ByVal nStatus As TypeStatusRoom) As Boolean
        Dim cmd As New SqlCommand

        cmd.Connection = DBW
        Dim cSQL As String = "UPDATE DATA_FOTransactRooms Set GroupMaster=@GroupMaster Where Parent = @Parent AND Status=@Status"
        cmd.CommandText = cSQL
        cmd.Parameters.AddWithValue("@GroupMaster", nMaster)
        cmd.Parameters.AddWithValue("@Parent", nIDReservation)
        ' The enum is converted to its Integer value so the parameter is sent as a number that can
        ' be compared with the Status column.
        cmd.Parameters.AddWithValue("@Status", CInt(nStatus))
        cmd.CommandType = CommandType.Text

        Try
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "Update Group Master", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        cmd = Nothing
    End Function
    ''' <summary>
    ''' Stored-procedure form keyed by the parent reservation. UpdateMaster does the same kind of
    ''' job but is keyed by a single row ID.
    ''' </summary>
    Public Shared Function UpdateGroupMaster(ByRef DBW As SqlClient.SqlConnection, ByVal nGroupMaster As Integer, ByVal nParent As Integer) As Boolean

        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_UpdateGroupMaster"
            cmd.CommandText = cSQL
            cmd.Connection = DBW

            cmd.Parameters.AddWithValue("@mvarParent", nParent)
            cmd.Parameters.AddWithValue("@mvarGroupMaster", nGroupMaster)
            cmd.CommandType = CommandType.StoredProcedure

            cmd.ExecuteNonQuery()
            Return True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "In House Room Error: Set Group Master", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Uses the caller's open connection. On failure it logs, shows a bilingual message and returns
    ''' False by falling off the end.
    ''' </summary>
    Public Shared Function UpdateQuickCheckIn(ByRef DBW As SqlClient.SqlConnection, ByVal checkInDate As Date, ByVal nParent As Integer, ByVal nIDUser As Integer) As Boolean

        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_UpdateCheckIn_Quickly"
            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarParent", nParent)
            cmd.Parameters.AddWithValue("@mvarCheckInDate", checkInDate)
            cmd.Parameters.AddWithValue("@mvarNguoiDung", nIDUser)
            cmd.CommandType = CommandType.StoredProcedure

            cmd.ExecuteNonQuery()
            Return True

        Catch ex As System.Exception
            ' Frame 0 of a new StackTrace is the method that is running now, so the logged and
            ' displayed text names UpdateQuickCheckIn without hard-coding it.
            Dim sMethod As String = New StackTrace().GetFrame(0).GetMethod().Name
            ModLogger.LogError(ex, "ERROR in: " & sMethod & " " & ex.Message)
            MessageBox.Show("Có lỗi xảy ra/ERROR in: " & sMethod & " " & ex.Message,
                            "Quick Check In", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same procedure and parameters as the overload above, but it owns its connection. It opens
    ''' one from the string and both Using blocks dispose the command and the connection, even when
    ''' an exception is thrown.
    ''' </summary>
    Public Shared Function UpdateQuickCheckIn(ByVal connectionString As String,
                                              ByVal checkInDate As Date, ByVal nParent As Integer,
                                              ByVal nIDUser As Integer) As Boolean
        Try
            Dim cSQL As String
            Using connection = New SqlConnection(connectionString)
                connection.Open()
                cSQL = "DATA_FOTransactRooms_UpdateCheckIn_Quickly"
                Using command = New SqlCommand(cSQL, connection)
                    command.CommandType = Data.CommandType.StoredProcedure
                    command.Parameters.AddWithValue("@mvarParent", nParent)
                    command.Parameters.AddWithValue("@mvarCheckInDate", checkInDate)
                    command.Parameters.AddWithValue("@mvarNguoiDung", nIDUser)
                    command.ExecuteNonQuery()
                End Using
            End Using
            Return True
        Catch ex As System.Exception
            Dim sMethod As String = New StackTrace().GetFrame(0).GetMethod().Name
            ModLogger.LogError(ex, "ERROR in: " & sMethod & " " & ex.Message)
            MessageBox.Show("Có lỗi xảy ra/ERROR in: " & sMethod & " " & ex.Message,
                            "Quick Check In", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Returns False explicitly, where the other overload relies on the Boolean default.
            Return False
        End Try
    End Function

    Public Shared Function UpdateMaster(ByRef DBW As SqlClient.SqlConnection, ByVal nMaster As Integer, ByVal nID As Integer) As Boolean

        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_UpdateMaster"
            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", nID)
            cmd.Parameters.AddWithValue("@mvarGroupMaster", nMaster)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()
            Return True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "In House Room Error: Set Group Master", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function
    ''' <summary>
    ''' Changes the departure date of one row chosen by ID. The user ID defaults to 0 when the
    ''' caller leaves it out.
    ''' </summary>
    Public Shared Function UpdateDepartureDate(ByRef DBW As SqlClient.SqlConnection, ByVal Value As Date, ByVal nID As Integer, Optional ByVal nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_Update_Departure"
            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", nID)
            cmd.Parameters.AddWithValue("@mvarDepartureDate", Value)
            cmd.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "In House Room Error: UpdateParentMe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' nID is treated as a parent ID. The procedure is run once for each child row found, so a
    ''' parent with no children updates nothing and still returns True.
    ''' </summary>
    Public Shared Function UpdateDepartureDateByParrent(ByRef DBW As SqlClient.SqlConnection, ByVal Value As Date, ByVal nID As Integer,
                                                        Optional ByVal nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_Update_Departure"
            Dim lstID As New System.Collections.Generic.List(Of Integer)
            ' The child IDs are read into a list first because the reader has to be closed before
            ' ExecuteNonQuery can run on the same connection. The Using block ends the reader
            ' before the loop starts.
            Dim cmdSel As New SqlCommand("SELECT ID FROM DATA_FOTransactRooms WHERE Parent=@Parent", DBW)
            cmdSel.Parameters.AddWithValue("@Parent", nID)
            Using rd As SqlDataReader = cmdSel.ExecuteReader()
                While rd.Read()
                    lstID.Add(CInt(rd("ID")))
                End While
            End Using
            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", nID)
            cmd.Parameters.AddWithValue("@mvarDepartureDate", Value)
            cmd.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)

            cmd.CommandType = CommandType.StoredProcedure
            For Each nRoomID As Integer In lstID
                ' One command object is reused. Only @mvarID changes on each pass, so the parent
                ' ID added earlier is overwritten before any call runs.
                cmd.Parameters("@mvarID").Value = nRoomID
                cmd.ExecuteNonQuery()
            Next

            ' If one child update throws, the children already processed keep their new date and
            ' the rest are skipped. There is no transaction here.
            Return True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "In House Room Error: UpdateParentMe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Passes the rate and the user ID to DATA_FOTransactRooms_UpdateRate for one row ID.
    ''' </summary>
    Public Shared Function UpdateRate(ByRef DBW As SqlClient.SqlConnection, ByVal Value As Double, ByVal nID As Integer, ByVal UserID As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_UpdateRate"
            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", nID)
            cmd.Parameters.AddWithValue("@mvarRate", Value)
            cmd.Parameters.AddWithValue("@UserID", UserID)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "In House Room Error: UpdateRate", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Takes the same arguments as UpdateRate but calls a different procedure,
    ''' DATA_FOTransactRooms_UpdateRateOnly.
    ''' </summary>
    Public Shared Function UpdateRateNotSyncRateDetails(ByRef DBW As SqlClient.SqlConnection, ByVal Value As Double, ByVal nID As Integer,
                                                        ByVal UserID As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_UpdateRateOnly"
            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", nID)
            cmd.Parameters.AddWithValue("@mvarRate", Value)
            cmd.Parameters.AddWithValue("@UserID", UserID)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "In House Room Error: UpdateRateNotSync", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Public Shared Function UpdateRoom(ByRef DBW As SqlClient.SqlConnection, ByVal nIDRoom As Integer, ByVal nIDInHouse As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_UpdateRoomID"
            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", nIDInHouse)
            cmd.Parameters.AddWithValue("@mvarRoom", nIDRoom)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "In House Room Error: UpdateParentMe", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function
    ''' <summary>
    ''' Moves the booking row nIDInHouse to room nIDRoom and records nIDUserLogin as the user who
    ''' made the change.
    ''' </summary>
    Public Shared Function UpdateRoom(ByRef DBW As SqlClient.SqlConnection, ByVal nIDRoom As Integer, ByVal nIDInHouse As Integer, ByVal nIDUserLogin As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_UpdateRoomID"
            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", nIDInHouse)
            cmd.Parameters.AddWithValue("@mvarRoom", nIDRoom)
            cmd.Parameters.AddWithValue("@mvarNguoiDung", nIDUserLogin)
            cmd.CommandType = CommandType.StoredProcedure

            cmd.ExecuteNonQuery()

            Return True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "In House Room Error: UpdateParentMe", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function
    ''' <summary>
    ''' nRoomType is passed ByRef but only read here. After the procedure runs, the occupied-room
    ''' data for the same row is refreshed through a temporary instance.
    ''' </summary>
    Public Shared Function UpdateAssignRoom(ByRef nRoomType As Integer, ByRef DBW As SqlClient.SqlConnection, ByVal nIDRoom As Integer, ByVal nIDInHouse As Integer, ByVal nIDUserLogin As Integer, Optional ByVal nStatusAssign As TypeStatusAssign = TypeStatusAssign.Assigned) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_UpdateAssignRoom"
            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", nIDInHouse)
            cmd.Parameters.AddWithValue("@mvarRoom", nIDRoom)
            cmd.Parameters.AddWithValue("@mvarNguoiDung", nIDUserLogin)
            cmd.Parameters.AddWithValue("@mvarStatusAssign", nStatusAssign)
            ' The status enum on the line above is passed as the enum itself, while
            ' UpdateAssignRoom_Shared converts it with CInt first.
            cmd.Parameters.AddWithValue("@mvarRoomType", nRoomType)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()

            ' Only DBWork and ID are set on this temporary object before UpdateTable_RoomOccupied
            ' is called. The refresh is skipped if the procedure throws.
            Dim objInHouse As New BFOInHouseRoom
            objInHouse.DBWork = DBW
            objInHouse.ID = nIDInHouse
            objInHouse.UpdateTable_RoomOccupied()
            Return True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "In House Room Error: Assign Room", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function
    ''' <summary>
    ''' Plain-SQL version that assigns the rows sharing a room with nIDInHouse, meaning every row
    ''' whose ParentMe equals that ID. The row whose ID is nIDInHouse is not matched unless its
    ''' ParentMe points to itself.
    ''' </summary>
    Public Shared Function UpdateAssignRoom_Shared(ByRef nRoomType As Integer, ByRef DBW As SqlClient.SqlConnection, ByVal nIDRoom As Integer, ByVal nIDInHouse As Integer, ByVal nIDUserLogin As Integer, Optional ByVal nStatusAssign As TypeStatusAssign = TypeStatusAssign.Assigned) As Boolean

        Try
            Dim cmd As New SqlCommand
            ' TGTN is stamped with the server's GetDate() value, not the client clock, so every
            ' row matched in one call gets the same server time.
            Dim cSQL As String = "UPDATE DATA_FOTransactRooms SET Room=@Room,NguoiDung=@NguoiDung" & _
                                ",TGTN=GetDate(), StatusAssign=@StatusAssign" & _
                                ",RoomType=@RoomType" & _
                                " Where ParentMe=@ParentMe"
            cmd.CommandText = cSQL
            cmd.Parameters.AddWithValue("@Room", nIDRoom)
            cmd.Parameters.AddWithValue("@NguoiDung", nIDUserLogin)
            cmd.Parameters.AddWithValue("@StatusAssign", CInt(nStatusAssign))
            cmd.Parameters.AddWithValue("@RoomType", nRoomType)
            cmd.Parameters.AddWithValue("@ParentMe", nIDInHouse)
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "In House Room Error: Assign Shared Room", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function
    Public Shared Function UpdateUnAssignRoom(ByRef DBW As SqlClient.SqlConnection, ByVal nIDInHouse As Integer, ByVal nIDUserLogin As Integer, ByVal nStatusAssign As TypeStatusAssign) As Boolean
        Try
            Dim cmd As New SqlCommand
            ' Room is not cleared here. Only the user and StatusAssign change, so the caller's
            ' nStatusAssign decides what state the rows are left in.
            Dim cSQL As String = " UPDATE DATA_FOTransactRooms SET NguoiDung=@NguoiDung, StatusAssign=@StatusAssign WHERE ID =@ID or ParentMe=@ID"
            cmd.CommandText = cSQL
            cmd.Parameters.AddWithValue("@NguoiDung", nIDUserLogin)
            cmd.Parameters.AddWithValue("@StatusAssign", CInt(nStatusAssign))
            cmd.Parameters.AddWithValue("@ID", nIDInHouse)
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()

            ' The occupied room details stored under the same in-house ID are removed after the
            ' status update succeeds. If the update throws, this delete is skipped.
            DATA_FOOccupied_RoomDetails_Cls.DeleteByTSRoomId(DBW, nIDInHouse)

            Return True

        Catch ex As System.Exception

            MessageBox.Show(ex.Message.ToString(), "Un Assign Room", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function
    ''' <summary>
    ''' Writes the rate and the exchange rate together in one statement on a single row, so the two
    ''' values cannot end up half-applied.
    ''' </summary>
    Public Shared Function UpdateExhRateAndRate(ByRef DBW As SqlClient.SqlConnection, ByVal dExcRate As Double, ByVal dRate As Double, ByVal nIDInHouse As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = " UPDATE DATA_FOTransactRooms SET Rate=@Rate, ExchangeRateRef=@ExchangeRateRef WHERE ID =@ID"
            cmd.CommandText = cSQL
            cmd.Parameters.AddWithValue("@Rate", dRate)
            cmd.Parameters.AddWithValue("@ExchangeRateRef", dExcRate)
            cmd.Parameters.AddWithValue("@ID", nIDInHouse)
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()

            Return True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "Un Assign Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Sets Country on every guest linked through the Guest column to a transaction row whose
    ''' Parent is nIDGroup. A whole group's nationality is changed in one statement.
    ''' </summary>
    Public Shared Function UpdateNationaltity(ByRef DBW As SqlClient.SqlConnection, ByVal nIDNationality As Integer, ByVal nIDGroup As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand
            ' UPDATE…FROM with an inner join: a guest appears in the update once for each matching
            ' room row, and each time receives the same @Country value.
            Dim cSQL As String = "Update     dbo.DATA_FOGuest set dbo.DATA_FOGuest .Country =@Country" & _
            " FROM         dbo.DATA_FOGuest INNER JOIN dbo.DATA_FOTransactRooms ON dbo.DATA_FOGuest.ID = dbo.DATA_FOTransactRooms.Guest Where dbo.DATA_FOTransactRooms.Parent=@Parent"

            cmd.CommandText = cSQL
            cmd.Parameters.AddWithValue("@Country", nIDNationality)
            cmd.Parameters.AddWithValue("@Parent", nIDGroup)
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text

            cmd.ExecuteNonQuery()
            Return True
        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "Update Nationality", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Instance version that uses this object's mvarID and DBWork, so both must be set before it is
    ''' called. It writes the given code into CapDo.
    ''' </summary>
    Private Function UpdateCode(ByVal nCode As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = " UPDATE DATA_FOTransactRooms SET CapDo=@CapDo" & _
            " WHERE ID =@ID"

            cmd.CommandText = cSQL
            cmd.Parameters.AddWithValue("@CapDo", nCode)
            cmd.Parameters.AddWithValue("@ID", Me.mvarID)
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.Text

            cmd.ExecuteNonQuery()

            ' Assigning to the function name sets the return value. On an exception the function
            ' returns False by default.
            UpdateCode = True

        Catch ex As System.Exception

            MessageBox.Show(ex.Message.ToString(), "Un Assign Room", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    Public Shared Function UpdateChangeRoom(ByRef nRoomType As Integer, ByRef DBW As SqlClient.SqlConnection, ByVal nIDRoom As Integer, ByVal nIDInHouse As Integer, ByVal nIDUserLogin As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim cSQL As String = "DATA_FOTransactRooms_UpdateChangeRoom"
            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", nIDInHouse)
            cmd.Parameters.AddWithValue("@mvarRoom", nIDRoom)
            cmd.Parameters.AddWithValue("@mvarNguoiDung", nIDUserLogin)
            cmd.Parameters.AddWithValue("@mvarRoomType", nRoomType)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.ExecuteNonQuery()

            Return True

        Catch ex As System.Exception
            MessageBox.Show(ex.Message.ToString(), "Update Change Room Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    'Báo cáo chỉ số thị trường

    Public Shared Function CountGuestByCountryAndNgayThang(ByRef DBW As SqlClient.SqlConnection, ByVal nIDCountry As Integer, ByVal dNgayThang As Date) As Integer
        ' Runs the country statistics procedure for one country and one date and returns the
        ' scalar it produces.
        Try
            Dim cmd As New SqlCommand()

            Dim cSQL As String = "DATA_FOTransactRooms_THONGKE_GuestCountByCountryByNgayThang"

            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarCountry", nIDCountry)
            cmd.Parameters.AddWithValue("@mvarNgayDau", dNgayThang)

            cmd.CommandType = CommandType.StoredProcedure

            Dim n As Integer
            ' ExecuteScalar returns Object, and the value is converted implicitly to Integer. No
            ' result row (Nothing) becomes 0, while a DB NULL throws and falls to the empty Catch,
            ' which also gives 0.
            n = cmd.ExecuteScalar()
            Return n

        Catch ex As System.Exception

        End Try

    End Function


    ''' <summary>
    ''' Counts guests for a company, agent and date through a stored procedure. It behaves like the
    ''' country count, including returning 0 on any failure with nothing shown.
    ''' </summary>
    Public Shared Function CountGuestByComAgentAndNgayThang(ByRef DBW As SqlClient.SqlConnection, ByVal nCompany As Integer, ByVal nAgent As Integer, ByVal dNgayThang As Date) As Integer
        Try
            Dim cmd As New SqlCommand

            Dim cSQL As String = "DATA_FOTransactRooms_GuestCountByComAgentAndNgayThang"

            cmd.CommandText = cSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarCom", nCompany)
            cmd.Parameters.AddWithValue("@mvarAgent", nAgent)
            cmd.Parameters.AddWithValue("@mvarNgayDau", dNgayThang)

            cmd.CommandType = CommandType.StoredProcedure

            Dim n As Integer
            ' Because the Catch is empty, a caller cannot tell a real count of 0 from a failed
            ' query.
            n = cmd.ExecuteScalar()
            Return n

        Catch ex As System.Exception

        End Try

    End Function

#End Region

#Region "Public"

    ''' <summary>
    ''' Flattens this loaded room into a BFOInHouseMini. Nested objects are reduced to their codes,
    ''' names or IDs, so the mini object carries plain values plus the connection and company/agent
    ''' object.
    ''' </summary>
    Public Function Cast(ByRef bSuccess As Boolean) As BFOInHouseMini
        Try
            ' The result is created before any field is copied. An exception part-way through
            ' still returns this partly filled object.
            Cast = New BFOInHouseMini
            Cast.CompanyAgentObj = Me.mvarCompanyAgentObj
            Cast.DBWork = Me.DBWork
            Cast.ID = Me.mvarID
            Cast.CapDo = Me.mvarCapDo
            ' Every nested object read from here on (guest, agent, company, room, package,
            ' reservation type, source, market and channel) must be non-Nothing. Otherwise a
            ' NullReferenceException ends the copy at that point.
            Cast.GuestFirstName = Me.mvarGuest.FistName
            Cast.GuestLastName = Me.mvarGuest.GuestName
            Cast.Agent = Me.mvarGuest.Agent.Ten
            Cast.AgentID = Me.mvarGuest.Agent.ID
            Cast.ArrivalDate = Me.mvarArrivalDate
            Cast.Comments = Me.mvarComments

            Cast.Company = Me.mvarGuest.Company.Ten
            Cast.CompanyID = Me.mvarGuest.Company.ID

            Cast.DepartureDate = Me.mvarDepartureDate

            Cast.FlagType = Me.mvarFlagType
            Cast.Floor = Me.mvarRoom.Floor

            Cast.GuestID = Me.mvarGuest.ID


            Cast.Rate = Me.mvarRate
            Cast.Room = Me.mvarRoom.So
            Cast.RoomType = Me.mvarRoomType.Ma

            Cast.Status = Me.mvarStatus
            Cast.RoomID = Me.mvarRoom.ID

            Cast.StatusAssign = Me.mvarStatusAssign
            Cast.ParentMe = Me.mvarParentMe
            Cast.CapDo = Me.mvarCapDo
            Cast.Parent = Me.mvarParent
            Cast.GuestTitle = Me.mvarGuest.Titles.Ten
            Cast.City = Me.mvarGuest.City
            Cast.Passport = Me.mvarGuest.Passport
            Cast.GroupCode = Me.mvarResGroupCode
            Cast.GUID = Me.mvarGUID
            Cast.Specials = Me.mvarSpecials
            Cast.PackageCode = Me.mvarPackage.Ma
            Cast.PackageName = Me.mvarPackage.Ten
            Cast.RoomTypeName = Me.mvarRoom.Loai.Ten
            Cast.Confirmed = Me.mvarConfirmed
            Cast.ResTypeName = Me.mvarResType.Ten
            Cast.ResSourceCode = Me.mvarResSource.Ma
            Cast.ResSourceName = Me.mvarResSource.Ten
            Cast.ResMarketCode = Me.mvarResMarket.Ma
            Cast.ResMarketName = Me.mvarResMarket.Ten
            Cast.ResChanelCode = Me.mvarResChanel.Ma
            ' Only the channel name is trimmed. The other names are copied exactly as stored.
            Cast.ResChanelName = Me.mvarResChanel.Ten.Trim()
            Cast.PackageCodesText = Me.mvarPackageCodes
            Cast.SpecialsCodesText = Me.mvarSpecialsCodes

            ' bSuccess is set only when every assignment has run. It is never set to False here,
            ' so callers should clear it before calling.
            bSuccess = True

        Catch ex As System.Exception
            ' After the message the function returns the partly filled object, and bSuccess keeps
            ' whatever value the caller passed in.
            MessageBox.Show(ex.Message.ToString(), "Cast To In House Mini", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

#End Region

End Class
