' Snapshots a room record's current values and runs single-value and list lookups against the
' in-house room table, through stored procedures and inline SQL. Instance methods use the object's
' own DBWork connection, TableName and mvar fields. The Shared helpers take an open SqlConnection
' from the caller and keep no state. Most helpers read one scalar with ExecuteScalar and convert
' it, so a missing row, a NULL or an exception each become a fallback value: 0, -1, an empty
' string or Nothing, depending on the method. Errors in the instance methods are shown in a
' message box, while most Shared helpers swallow them silently.
Imports BLData60
Imports BNHDataSet
Imports BLKhachHang1
Imports BLKVT60
Imports BLFOPhong
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports NHFOMessage



Partial Public Class BFOInHouseRoom
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Copies the current field values into OldValues, so a later step can compare them with edited
    ''' values. Returns True on success. On an exception it shows the message and falls through, so
    ''' VB returns the Boolean default, False. Fields assigned before the failing line keep their
    ''' new values.
    ''' </summary>
    Public Function GetOldValues() As Boolean

        Try
            With OldValues
                .OldCompanyAgent = mvarCompanyAgent
                ' Text values are trimmed when captured. Any later comparison against untrimmed
                ' current values would see a difference caused only by surrounding spaces.
                .OldCompanyAgentName = mvarCompanyAgentObj.Ten.Trim
                .OldIsNet = mvarIsNet
                .OldSpecialCode = mvarSpecialsCodes.Trim
                .OldPackageCodes = mvarPackageCodes.Trim
                ' Trim and Ten are called on nested objects here and below. If any of those
                ' objects is Nothing, a NullReferenceException jumps to the Catch block and leaves
                ' the snapshot half filled.
                .OldAgent = mvarGuest.Agent.Ten.Trim

                .OldArrival = mvarArrivalDate
                .OldAudult = mvarAudults
                .OldCheckInTime = CheckInTime
                .OldCheckOutTime = CheckOutTime
                .OldChildrent = mvarChilds
                .OldComments = mvarComments
                .OldCompany = mvarGuest.Company.Ten.Trim
                .OldComplimentary = mvarComp
                .OldDeparrture = mvarDepartureDate
                .OldDis = mvarDiscount
                .OldFixRate = mvarFixedRate
                .OldFlyDeparture = mvarFlightNo
                .OldGroupMaster = mvarGroupMaster

                .OldGuestFisrtName = mvarGuest.FistName
                .OldGuestLastName = mvarGuest.GuestName
                .OldGuestTitle = mvarGuest.Titles.Ten
                .OldGuestAgentID = mvarGuest.Agent.ID()
                .OldGuestCompanyID = mvarGuest.Company.ID()
                .OldGuestID = mvarGuest.ID
                .OldGuestPassport = mvarGuest.Passport

                .OldHouseUse = mvarHouseUse
                .OldNoPost = mvarNoPost
                .OldPakacges = mvarPackage.Ten
                .OldParentMe = mvarParentMe
                .OldPaymentMethod = mvarPaymentMethod.Ten

                .OldPrintRate = mvarPrintRate

                ' Rounded to 2 decimals with Math.Round's default to-even rule, so a rate of
                ' 123.456 is stored as 123.46.
                .OldRate = Math.Round(mvarRate, 2)
                .OldRateCode = mvarRateCode.Ten
                .OldRoomType = mvarRoomType.Ten
                .OldRoomTypeUgr = mvarRoomTypeUgr.Ten
                .OldSo = mvarRoom.So

                .OldSpecials = mvarSpecials
                .OldGroupCode = mvarResGroupCode
                .OldResBookBy = mvarResBookBy
                .OldResBookTel = mvarResBookTel
                .OldResBookEmail = mvarResBookEmail
                .OldResChanel = mvarResChanel.Ten
                .OldResSource = mvarResSource.Ten
                .OldResMarket = mvarResMarket.Ten
                .OldResType = mvarResType.Ten
                .OldResOrigin = CStr(mvarOrigin)

                .OldRateRef = mvarRateRef

                .OldDeposite = mvarDeposit

                .OldConfirmed = mvarConfirmed
            End With
            Return True
        Catch vException As Exception
            MessageBox.Show(vException.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Fills this object from the first row for room number So in the given status. The procedure
    ''' name is built from TableName, so it follows whichever table this instance is bound to.
    ''' GetObject does the field mapping and reports whether a row was read.
    ''' </summary>
    Public Function LoadByRoom(ByRef So As String, ByVal Status As TypeStatusRoom) As Boolean
        Dim sPro As String
        Dim cm As New SqlCommand
        Try
            sPro = TableName & "_Load_BySoPhong_Status"
            cm.CommandText = sPro
            cm.Connection = DBWork
            cm.Parameters.AddWithValue("@mvarSo", So)
            cm.Parameters.AddWithValue("@mvarStatus", Status)
            cm.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlDataReader = cm.ExecuteReader
            If Not GetObject(myReader) Then Return False
            myReader = Nothing

            cm = Nothing
            Return True
        Catch vException As Exception
            MessageBox.Show(vException.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Returns False when an exception occurs, and also, through GetObject, when the query
            ' finds no row.
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the ID of the record for room So in the given status. When no row comes back,
    ''' ExecuteScalar gives Nothing and CInt(Nothing) is 0. A NULL value makes CInt throw, which the
    ''' empty Catch turns into the Integer default, also 0.
    ''' </summary>
    Public Shared Function LoadIDByRoom(ByRef DBW As SqlConnection, ByRef So As String, ByVal Status As TypeStatusRoom) As Integer
        Dim sPro As String
        Dim cm As New SqlCommand
        Try
            sPro = "DATA_FOTransactRooms_Load_IDBySoPhong_Status"
            cm.CommandText = sPro
            cm.Connection = DBW
            cm.Parameters.AddWithValue("@mvarSo", So)
            cm.Parameters.AddWithValue("@mvarStatus", Status)
            cm.CommandType = CommandType.StoredProcedure
            Dim nID As Integer
            nID = CInt(cm.ExecuteScalar)

            cm = Nothing
            Return nID
        Catch vException As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the guest ID stored on the in-house record IDInHouse. As with LoadIDByRoom, a
    ''' missing row, a NULL or an error all come back as 0.
    ''' </summary>
    Public Shared Function LoadGuestByID(ByRef DBW As SqlConnection, ByVal IDInHouse As Integer) As Integer
        Dim sPro As String
        Dim cm As New SqlCommand
        Try
            sPro = "DATA_FOTransactRooms_Load_Guest_ByID"
            cm.CommandText = sPro
            cm.Connection = DBW
            cm.Parameters.AddWithValue("@mvarID", IDInHouse)
            cm.CommandType = CommandType.StoredProcedure
            Dim nGuestID As Integer
            nGuestID = CInt(cm.ExecuteScalar)

            cm = Nothing
            Return nGuestID
        Catch vException As Exception
        End Try
    End Function
    Public Function LoadAllDataOther() As Boolean

    End Function
    ''' <summary>
    ''' Attaches mObjFrom to this record in memory only; nothing is written to the database here.
    ''' The child gets this record's ID as ParentMe, shares the same Room, RoomType and RoomTypeUgr
    ''' objects, and has its Rate set to 0.
    ''' </summary>
    Public Function Combine(ByRef mObjFrom As BFOInHouseRoom) As Boolean
        Try
            mObjFrom.ParentMe = mvarID
            mObjFrom.Room = mvarRoom
            mObjFrom.RoomType = mvarRoomType
            mObjFrom.RoomTypeUgr = mvarRoomTypeUgr
            mObjFrom.Rate = 0
            Return True
        Catch vException As Exception
            MessageBox.Show(vException.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Asks the database for this record's balance, keyed on mvarID. The result is cached in
    ''' mvarBalance only when a non-null value comes back. A NULL, a missing row or an error returns
    ''' 0 and leaves mvarBalance as it was.
    ''' </summary>
    Public Function GetBalance() As Double
        Try
            Dim cm As New SqlCommand
            Dim sPro As String
            sPro = TableName & "_LoadBalance"
            cm.CommandText = sPro
            cm.Connection = DBWork
            cm.Parameters.AddWithValue("@mvarID", mvarID)
            cm.CommandType = CommandType.StoredProcedure
            Dim vTemp As Object
            vTemp = cm.ExecuteScalar
            If Not IsDBNull(vTemp) Then
                If Not vTemp Is Nothing Then
                    mvarBalance = CDbl(vTemp)
                    Return mvarBalance
                End If
            End If
            Return 0
        Catch vException As Exception
            MessageBox.Show(vException.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try

    End Function

    Public Shared Function GetFirstRoomVacant(ByRef DBW As SqlConnection, ByVal SoPhong As String, ByVal NgayDau As Date, ByVal NgayCuoi As Date) As Integer
        Try
            Dim cm As New SqlCommand
            Dim sPro As String
            sPro = ""
            cm.CommandText = sPro
            cm.Connection = DBW
            cm.Parameters.AddWithValue("@mvarSoPhong", SoPhong)
            cm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cm.CommandType = CommandType.StoredProcedure
            Dim vTemp As Object
            vTemp = cm.ExecuteScalar
            If Not IsDBNull(vTemp) Then
            End If
            Return 0
        Catch vException As Exception
            MessageBox.Show(vException.Message.ToString, "In House Room Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Returns the specials text for record nID. If the call throws, the empty Catch makes the
    ''' function return Nothing, the String default, rather than an empty string.
    ''' </summary>
    Public Shared Function GetSpecials(ByRef DBW As SqlConnection, ByVal nID As Integer) As String
        Dim Cmd As New SqlCommand
        Try
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_LoadSpecials"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.Parameters.AddWithValue("@mvarID", nID)
            Cmd.CommandType = CommandType.StoredProcedure
            Return CStr(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns the room number for in-house record nID. It returns an empty string for a missing
    ''' row, a NULL or any exception, so callers cannot tell these cases apart.
    ''' </summary>
    Public Shared Function GetRoomNumber(ByRef DBW As SqlConnection, ByVal nID As Integer) As String
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_Load_SoPhong_InHouse"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.Parameters.AddWithValue("@mvarID", nID)
            Cmd.CommandType = CommandType.StoredProcedure
            Dim vTemp As Object
            vTemp = Cmd.ExecuteScalar
            If Not IsDBNull(vTemp) Then
                If Not vTemp Is Nothing Then
                    Return CStr(vTemp)
                End If
            End If
            Return ""
        Catch vException As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Looks up the room number with inline parameterized SQL rather than a stored procedure. Only
    ''' records with StatusAssign = 1 and Status 1 or 2 match, so other records give an empty
    ''' string.
    ''' </summary>
    Public Shared Function GetRoomNumberExpences(ByRef DBW As SqlConnection, ByVal nID As Integer) As String
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "SELECT     dbo.DMUC_FOPhong.So " & _
                    "FROM         dbo.DATA_FOTransactRooms INNER JOIN dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID " & _
                     "WHERE     (dbo.DATA_FOTransactRooms.ID =@mvarID) AND (dbo.DATA_FOTransactRooms.StatusAssign = 1) AND (dbo.DATA_FOTransactRooms.Status = 1 OR " & _
                      "dbo.DATA_FOTransactRooms.Status = 2)"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.Parameters.AddWithValue("@mvarID", nID)
            Cmd.CommandType = CommandType.Text
            Dim vTemp As Object
            vTemp = Cmd.ExecuteScalar()
            ' Only Nothing (no row) is mapped here. A NULL So value makes CStr throw, and the
            ' Catch turns that into an empty string too.
            If vTemp Is Nothing Then
                vTemp = ""
            End If
            Return CStr(vTemp)
        Catch vException As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Lists the room numbers of every record under group nIDGroup. It keeps assigned records with
    ''' Status up to 2 and ParentMe = 0, which excludes records combined into another, and only
    ''' rooms whose own Parent is 0.
    ''' </summary>
    Public Shared Function GetRoomNumberOfGroup(ByRef DBW As SqlConnection, ByVal nIDGroup As Integer) As String
        Dim myReader As SqlDataReader = Nothing
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "SELECT     dbo.DMUC_FOPhong.So " & _
                " FROM         dbo.DATA_FOTransactRooms INNER JOIN " & _
                " dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.[ID] " & _
                "WHERE     (dbo.DATA_FOTransactRooms.[Parent] = @mvarIDGroup" _
                 & ") AND (dbo.DATA_FOTransactRooms.StatusAssign=1) AND (dbo.DATA_FOTransactRooms.Status<=2) AND (dbo.DATA_FOTransactRooms.ParentMe=0)  AND (dbo.DMUC_FOPhong.Parent=0)"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.Parameters.AddWithValue("@mvarIDGroup", nIDGroup)
            Cmd.CommandType = CommandType.Text
            myReader = Cmd.ExecuteReader
            Dim So As String = ""
            Do While myReader.Read
                ' Each number is followed by "; ", so rooms 101 and 102 give "101; 102; " with a
                ' trailing separator, and no rows give an empty string.
                So = So & myReader.GetString(0) & "; "
            Loop
            myReader.Close()
            Return So
        Catch vException As Exception
            ' The reader is closed on both paths because an open reader blocks further commands on
            ' the same connection. Any numbers gathered before the error are discarded and an
            ' empty string is returned.
            If myReader IsNot Nothing Then
                myReader.Close()
            End If
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Counts occupying guests between dates D1 and D2. Unlike most counters below, this one
    ''' returns -1 on an exception, which callers can tell apart from a real 0.
    ''' </summary>
    Public Shared Function CountGuestsOCC_D1D2Day(ByRef DBW As SqlConnection, ByVal D1 As Date, ByVal D2 As Date) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetGuestsOCC_D1D2Day"
            Cmd.Parameters.AddWithValue("@D1", D1)
            Cmd.Parameters.AddWithValue("@D2", D2)
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the current number of occupying guests, or -1 if the call fails. A missing row gives
    ''' 0 through CInt(Nothing).
    ''' </summary>
    Public Shared Function CountGuestsOCC(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetGuestOCC"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the current number of occupied rooms. This and the counters that follow have an
    ''' empty Catch, so on an exception they return the Integer default, 0, the same value as a real
    ''' empty count.
    ''' </summary>
    Public Shared Function CountRoomOCC(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetRoomOCC"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    ''' <summary>
    ''' Counts occupied rooms between dates D1 and D2. On an exception it returns 0, unlike
    ''' CountGuestsOCC_D1D2Day, which returns -1.
    ''' </summary>
    Public Shared Function CountRoomOCC_D1D2Day(ByRef DBW As SqlConnection, ByVal D1 As Date, ByVal D2 As Date) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetRoomOCC_D1D2Day"
            Cmd.Parameters.AddWithValue("@D1", D1)
            Cmd.Parameters.AddWithValue("@D2", D2)
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    ''' <summary>
    ''' Counts occupied rooms of room type nRoomType. The ID is passed straight to the procedure
    ''' without any check.
    ''' </summary>
    Public Shared Function CountRoomOCC_RoomType(ByRef DBW As SqlConnection, ByVal nRoomType As Integer) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetRoomOCC_RoomType"
            Cmd.Parameters.AddWithValue("@mvarRoomType", nRoomType)
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    Public Shared Function CountRoomOCC_Revenue(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetRoomOCC_Revenue"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    Public Shared Function CountRoomOCC_SameDayReservation(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetRoomsOCC_SameDay"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    Public Shared Function CountGuestsOCC_SameDayReservation(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetGuestsOCC_SameDay"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    Public Shared Function CountRoomOCC_Travel(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetRoomOCC_Travel"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    Public Shared Function CountRoomOCC_Company(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetRoomOCC_Company"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    Public Shared Function CountGuestsOCC_Company(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetGuestsOCC_Company"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    ''' <summary>
    ''' This counter runs the guests-by-agent procedure, so its result follows that procedure and
    ''' not the method name.
    ''' </summary>
    Public Shared Function CountGuestsOCC_Travel(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetGuestsOCC_Agent"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    ''' <summary>
    ''' Counts occupying guests whose reservation flag equals nFlagTyep. The enum value is passed as
    ''' the parameter, and the procedure does the filtering.
    ''' </summary>
    Public Shared Function CountGuestsOCC_FlagType(ByRef DBW As SqlConnection, ByVal nFlagTyep As BFOReservation.TypeReservation) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetGuestsOCC_FlagType"
            Cmd.Parameters.AddWithValue("@mvarFlagType", nFlagTyep)
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    ''' <summary>
    ''' Counts occupied rooms for one reservation flag type. It pairs with CountGuestsOCC_FlagType,
    ''' which counts guests.
    ''' </summary>
    Public Shared Function CountRoomsOCC_FlagType(ByRef DBW As SqlConnection, ByVal nFlagTyep As BFOReservation.TypeReservation) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetRoomsOCC_FlagType"
            Cmd.Parameters.AddWithValue("@mvarFlagType", nFlagTyep)
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    Public Shared Function CountRoomsOCC_FIT(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetRoomsOCC_FIT"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function
    Public Shared Function CountGuestsOCC_FIT(ByRef DBW As SqlConnection) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_GetGuestsOCC_FIT"
            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

    ''' <summary>
    ''' Counts rooms under booking nParentID that are in status nStatus. The overload below adds a
    ''' room-type filter and calls the same procedure, which therefore has to accept both parameter
    ''' sets.
    ''' </summary>
    Public Shared Function CountRoomBooking_Status(ByRef DBW As SqlConnection, _
                                                ByVal nParentID As Integer, _
                                                ByVal nStatus As TypeStatusRoom) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_CountRoom_Booking_Status"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            Cmd.CommandType = CommandType.StoredProcedure

            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function
    ''' <summary>
    ''' Same count as the overload above, narrowed to room type nRoomTypeID. Parameter order does
    ''' not matter, because stored procedure parameters are matched by name.
    ''' </summary>
    Public Shared Function CountRoomBooking_Status(ByRef DBW As SqlConnection, _
                                                ByVal nParentID As Integer, _
                                                ByVal nRoomTypeID As Integer, _
                                                ByVal nStatus As TypeStatusRoom) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_CountRoom_Booking_Status"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.Parameters.AddWithValue("@mvarStatus", nStatus)
            Cmd.Parameters.AddWithValue("@mvarRoomType", nRoomTypeID)
            Cmd.CommandType = CommandType.StoredProcedure

            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function
    ''' <summary>
    ''' Counts all rooms under booking nParentID, whatever their status. It returns 0 both for no
    ''' rooms and on an exception.
    ''' </summary>
    Public Shared Function CountRoomBooking(ByRef DBW As SqlConnection, ByVal nParentID As Integer) As Integer
        Try
            Dim Cmd As New SqlCommand
            Dim sPro As String
            sPro = "DATA_FOTransactRooms_CountRoom_Booking"
            Cmd.Parameters.AddWithValue("@mvarID", nParentID)
            Cmd.CommandType = CommandType.StoredProcedure

            Cmd.CommandText = sPro
            Cmd.Connection = DBW
            Cmd.CommandType = CommandType.StoredProcedure
            Return CInt(Cmd.ExecuteScalar)
        Catch vException As Exception
        End Try
    End Function

End Class
