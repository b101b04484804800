' Data-access helpers for in-house room stays stored in DATA_FOTransactRooms: one field update,
' the status and no-post flag, guest nationality and passport data, channel-manager room types,
' group and availability summaries, and room and fixed-charge totals. Shared methods run on the
' SqlConnection the caller passes. Instance methods use DBWork and the fields of a record already
' loaded into this object (mvarID, mvarRoom, mvarParent, dates and rate), so they need a load
' first. Most methods handle failures themselves by showing a message box and returning a fallback
' value, or by writing the exception text into sError.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BLData60
Imports BNH_SECURYTY05
Imports IxdaLio

Partial Public Class BFOInHouseMini
    Inherits BNHBaseDataClass
#Region "Fields"

#End Region

#Region "Members"
#End Region

    ''' <summary>
    ''' Writes dValue into the column named by sFieldName for one stay. The name is wrapped in
    ''' brackets with any ']' doubled, so it stays one identifier, and a null name becomes an empty
    ''' one. The value goes in as a parameter. Returns True after the update runs even if no row
    ''' matched, and False after showing the error when it fails.
    ''' </summary>
    Public Shared Function Update_Field(ByRef DBW As SqlConnection, ByVal sFieldName As String, ByVal dValue As DateTime, ByVal nIDInHouse As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand()
            Dim sSQL As String
            sSQL = "UPDATE  DATA_FOTransactRooms " & " SET [" & If(sFieldName, "").Replace("]", "]]") & "]=@mvarValue" & " WHERE ID=" & nIDInHouse
            cmd.CommandText = sSQL
            cmd.Parameters.AddWithValue("@mvarValue", dValue)
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads NoPost for the loaded stay (mvarID). A missing row or NULL gives False. A failed query
    ''' shows a message and gives True, so callers treat the stay as not postable.
    ''' </summary>
    Public Function GetNoPost() As Boolean
        Try
            Dim cmd As New SqlCommand()
            Dim sSQL As String = "SELECT NoPost FROM DATA_FOTransactRooms WHERE ID=" & mvarID
            cmd.CommandText = sSQL
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.Text
            Dim oValue As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oValue) AndAlso Not oValue Is Nothing Then
                Return CBool(oValue)
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Check No Post", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Runs the group summary procedure for a booking code and room status on the caller's
    ''' connection. On failure sError gets the full exception text and the function returns Nothing,
    ''' because no value is assigned on that path.
    ''' </summary>
    Public Shared Function GetSummaryOfGroup_PMS_OTA(ByRef DBW As SqlConnection, ByVal sBookingCode As String, ByVal nTypeStatus As BFOInHouseRoom.TypeStatusRoom, Optional ByRef sError As String = "") As DataTable
        Try
            Dim cmd As New SqlCommand
            Dim da As New SqlDataAdapter
            Dim dt As New DataTable
            Dim strSQL As String = "DATA_FOTransactRooms_GetGroupSummary_PMS_OTA"
            cmd.CommandText = strSQL
            cmd.Parameters.AddWithValue("@mvarBookingCode", sBookingCode)
            cmd.Parameters.AddWithValue("@mvarStatus", nTypeStatus)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = DBW

            da.SelectCommand = cmd
            da.Fill(dt)

            Return dt
        Catch ex As Exception
            sError = ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Returns availability rows for one room type between D1 and D2 from a stored procedure. Any
    ''' failure is thrown again to the caller.
    ''' </summary>
    Public Shared Function GetSummaryOfAvailabilities_RoomTyoe(ByRef DBW As SqlConnection, ByVal nIDRoomTyype As Integer, ByVal D1 As DateTime, ByVal D2 As DateTime, Optional ByVal sError As String = "") As DataTable
        Try
            Dim cmd As New SqlCommand
            Dim da As New SqlDataAdapter
            Dim dt As New DataTable
            Dim strSQL As String = "DATA_FOTransactRooms_GetAvailabilites_D1D2_RoomType"
            cmd.CommandText = strSQL
            cmd.Parameters.AddWithValue("@mvarRT", nIDRoomTyype)
            cmd.Parameters.AddWithValue("@D1", D1)
            cmd.Parameters.AddWithValue("@D2", D2)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = DBW

            da.SelectCommand = cmd
            da.Fill(dt)

            Return dt
        Catch ex As Exception
            sError = ex.ToString
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Opens a separate connection from connectionString, so it does not depend on the caller's
    ''' shared connection being free. The Using blocks dispose the command, adapter and connection.
    ''' Fill opens the closed connection and closes it again. Failure returns Nothing and fills
    ''' sError.
    ''' </summary>
    Public Shared Function GetSummaryOfGroup_PMS_PMS(ByVal connectionString As String, ByVal nResNo As Integer, ByVal nTypeStatus As BFOInHouseRoom.TypeStatusRoom, Optional ByRef sError As String = "") As DataTable
        Dim dt As New DataTable
        Try
            Dim strSQL As String = "DATA_FOTransactRooms_GetGroupSummary_PMS_PMS"

            Using conn As New SqlConnection(connectionString)
                Using cmd As New SqlCommand(strSQL, conn)
                    cmd.CommandType = CommandType.StoredProcedure
                    cmd.Parameters.AddWithValue("@mvarID", nResNo)
                    cmd.Parameters.AddWithValue("@mvarStatus", nTypeStatus)

                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                    End Using
                End Using
            End Using

            Return dt
        Catch ex As Exception
            sError = ex.ToString
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same procedure and parameters as the connection-string overload, but it runs on the caller's
    ''' connection, which Fill leaves open if it was already open. Failure leaves the result as
    ''' Nothing and fills sError.
    ''' </summary>
    Public Shared Function GetSummaryOfGroup_PMS_PMS(ByRef DBW As SqlConnection, ByVal nResNo As Integer, ByVal nTypeStatus As BFOInHouseRoom.TypeStatusRoom, Optional ByRef sError As String = "") As DataTable
        Try
            Dim cmd As New SqlCommand
            Dim da As New SqlDataAdapter
            Dim dt As New DataTable
            Dim strSQL As String = "DATA_FOTransactRooms_GetGroupSummary_PMS_PMS"
            cmd.CommandText = strSQL
            cmd.Parameters.AddWithValue("@mvarID", nResNo)
            cmd.Parameters.AddWithValue("@mvarStatus", nTypeStatus)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = DBW

            da.SelectCommand = cmd
            da.Fill(dt)

            Return dt
        Catch ex As Exception
            sError = ex.ToString
        End Try
    End Function
    Public Shared Function GetSummaryOfGroup_PMS_PMS_TSRoom(ByRef DBW As SqlConnection, ByVal nTSRoomId As Integer, ByVal nTypeStatus As BFOInHouseRoom.TypeStatusRoom, Optional ByRef sError As String = "") As DataTable
        Try
            Dim cmd As New SqlCommand
            Dim da As New SqlDataAdapter
            Dim dt As New DataTable
            Dim strSQL As String = "DATA_FOTransactRooms_GetGroupSummary_PMS_PMS_TSRoom"
            cmd.CommandText = strSQL
            cmd.Parameters.AddWithValue("@mvarID", nTSRoomId)
            cmd.Parameters.AddWithValue("@mvarStatus", nTypeStatus)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Connection = DBW

            da.SelectCommand = cmd
            da.Fill(dt)

            Return dt
        Catch ex As Exception
            sError = ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Gets the channel-manager room type for one stay from a stored procedure, trimmed. No row or
    ''' NULL gives an empty string, and so does an error, after a message is shown.
    ''' </summary>
    Public Shared Function GetRoomTypeOnChannelManage_HLS(ByRef DBW As SqlConnection, ByVal nIDInHouse As Integer) As String
        Try
            Dim cmd As New SqlCommand()
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_GetRoomTypeChannelManager"
            cmd.CommandText = sSQL
            cmd.Parameters.AddWithValue("@mvarID", nIDInHouse)
            cmd.Connection = DBW
            cmd.CommandType = CommandType.StoredProcedure

            Dim oValue As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oValue) AndAlso Not oValue Is Nothing Then
                Return CStr(oValue).Trim()
            End If
            Return ""
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get CM Room Type", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Maps a PMS room type code to its channel-manager id through DMUC_CHRoomTypePMS_OTA. A null
    ''' code is sent as an empty string. If several rows match, ExecuteScalar takes the first column
    ''' of the first row.
    ''' </summary>
    Public Shared Function GetRoomTypeOnChannelManage_HLS_ByRoomTypePMS(ByRef DBW As SqlConnection, ByVal sPMSRoomType As String) As String
        Try
            Dim cmd As New SqlCommand()
            Dim sSQL As String
            sSQL = " select RoomTypeHLSId from DMUC_CHRoomTypePMS_OTA where RoomTypePMSCode=@mvarRoomTypePMSCode"
            cmd.CommandText = sSQL
            cmd.Parameters.AddWithValue("@mvarRoomTypePMSCode", If(sPMSRoomType, ""))
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            Dim oValue As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oValue) AndAlso Not oValue Is Nothing Then
                Return CStr(oValue).Trim()
            End If
            Return ""
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get CM Room Type", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Shared form of GetNoPost for any stay id on a given connection, with the same results: NULL
    ''' or no row gives False, and an error gives True after a message.
    ''' </summary>
    Public Shared Function GetNoPost(ByRef DBW As SqlConnection, ByVal nIDInHouse As Integer) As Boolean
        Try
            Dim cmd As New SqlCommand()
            Dim sSQL As String = "SELECT NoPost FROM DATA_FOTransactRooms WHERE ID=" & nIDInHouse
            cmd.CommandText = sSQL
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            Dim oValue As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oValue) AndAlso Not oValue Is Nothing Then
                Return CBool(oValue)
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Check No Post", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        End Try
    End Function
    ''' <summary>
    ''' An unsaved object (mvarID 0 or less) gives NONE without a query. Otherwise the STATUS
    ''' integer is converted to the enum. A query error shows a message and gives NONE.
    ''' </summary>
    Public Function GetStatus() As BFOInHouseRoom.TypeStatusRoom
        Try
            If (mvarID <= 0) Then Return BFOInHouseRoom.TypeStatusRoom.NONE
            Dim cmd As New SqlCommand()
            Dim sSQL As String = "SELECT STATUS FROM dbo.DATA_FOTransactRooms WHERE ID=" & mvarID
            cmd.CommandText = sSQL
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.Text
            Dim oValue As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oValue) AndAlso Not oValue Is Nothing Then
                Return CInt(oValue)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return BFOInHouseRoom.TypeStatusRoom.NONE
        End Try
    End Function
    ''' <summary>
    ''' Follows the stay to its guest and then to the guest's country and returns the trimmed
    ''' country name. The inner joins mean a stay with no guest or no matching country gives an
    ''' empty string.
    ''' </summary>
    Public Function GetQuocGia() As String
        Try
            Dim cmd As New SqlCommand()
            Dim sSQL As String = "SELECT     dbo.DMUC_CHQuocGia.Ten" & _
" FROM         dbo.DATA_FOTransactRooms INNER JOIN" & _
"  dbo.DATA_FOGuest ON dbo.DATA_FOTransactRooms.Guest = dbo.DATA_FOGuest.ID INNER JOIN" & _
"  dbo.DMUC_CHQuocGia ON dbo.DATA_FOGuest.Country = dbo.DMUC_CHQuocGia.ID" & _
"  WHERE(dbo.DATA_FOTransactRooms.ID = " & mvarID & " )"
            cmd.CommandText = sSQL
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.Text
            Dim oValue As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oValue) AndAlso Not oValue Is Nothing Then
                If Not oValue Is Nothing Then
                    Return CStr(oValue).Trim
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Nationality", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Returns the reservation code for a stay from a stored procedure, trimmed, or an empty string
    ''' on NULL. On an error it shows no message, and the -1 is converted to the text "-1".
    ''' </summary>
    Public Shared Function GetRsvnIDCode(ByRef DBW As SqlConnection, ByVal nInHouse As Integer) As String
        Try
            Dim cmd As New SqlCommand()
            Dim sSQL As String = "DATA_FOTransactRooms_RsvnIDCode"
            cmd.CommandText = sSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarInHouse", nInHouse)
            cmd.CommandType = CommandType.StoredProcedure
            Dim oValue As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oValue) AndAlso Not oValue Is Nothing Then
                If Not oValue Is Nothing Then
                    Return CStr(oValue).Trim
                Else
                    Return ""
                End If
            Else
                Return ""
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Fills the output parameters from one guest row joined to its country. NULL columns become
    ''' empty strings, or BNH_MIN_DATE for the two dates. If no row matches, including a guest whose
    ''' country is not in DMUC_CHQuocGia, the outputs stay unchanged and the result is still True.
    ''' An error shows a message and returns False.
    ''' </summary>
    Public Function Get_ScanPassport(ByVal nIDGuest As Integer, ByRef sFisrtName As String, ByRef sLastName As String, ByRef dBirthday As Date, ByRef sMaQuocGia As String, ByRef sTenQuocGia As String, ByRef sPassport As String, ByRef dPassportExpiry As Date, ByRef sGioiTinh As String) As Boolean
        Try
            Dim cmd As New SqlCommand
            Dim sSQL As String = "SELECT dbo.DATA_FOGuest.FistName, dbo.DATA_FOGuest.GuestName, dbo.DATA_FOGuest.BirthDay, dbo.DMUC_CHQuocGia.Ma, dbo.DMUC_CHQuocGia.Ten," & _
" dbo.DATA_FOGuest.Passport, dbo.DATA_FOGuest.PassportDate, dbo.DATA_FOGuest.GioiTinh   FROM            dbo.DATA_FOGuest INNER JOIN" & _
"  dbo.DMUC_CHQuocGia ON dbo.DATA_FOGuest.Country = dbo.DMUC_CHQuocGia.ID" & _
" WHERE        (dbo.DATA_FOGuest.ID = " & nIDGuest & " )"
            cmd.CommandText = sSQL
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.Text

            Dim re As SqlDataReader = cmd.ExecuteReader()
            If re.Read Then
                sFisrtName = IIf(re.IsDBNull(0), "", re.GetValue(0))
                sLastName = IIf(re.IsDBNull(1), "", re.GetValue(1))
                dBirthday = IIf(re.IsDBNull(2), BNH_MIN_DATE, re.GetValue(2))
                sMaQuocGia = IIf(re.IsDBNull(3), "", re.GetValue(3))
                sTenQuocGia = IIf(re.IsDBNull(4), "", re.GetValue(4))
                ' Only the country name is trimmed; the other strings come back as stored.
                sTenQuocGia = sTenQuocGia.Trim
                sPassport = IIf(re.IsDBNull(5), "", re.GetValue(5))
                dPassportExpiry = IIf(re.IsDBNull(6), BNH_MIN_DATE, re.GetValue(6))
                sGioiTinh = IIf(re.IsDBNull(7), "", re.GetValue(7))
            End If
            re.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Scan Passport", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Builds the room status code for this stay's room. Unassigned stays give "". If another
    ''' record loaded by room number is checked in, the code is "ED" when its departure date equals
    ''' mvarServerDate's date and "OCC" otherwise. If no stay is checked in, the code is "VC" or
    ''' "VD" from the room's SachBan state. Any error gives "".
    ''' </summary>
    Private Function GetStatusRoom() As String
        Try
            If mvarStatusAssign = BFOInHouseRoom.TypeStatusAssign.NOASSIGN Then Return ""
            Dim objInHouseMini As New BFOInHouseMini
            objInHouseMini.DBWork = DBWork
            objInHouseMini.LoadByRoom(mvarRoom.Trim, BFOInHouseRoom.TypeStatusRoom.CheckIn)
            If objInHouseMini.ID > 0 Then
                If objInHouseMini.DepartureDate.Date = mvarServerDate.Date Then
                    Return "ED"
                End If
                Return "OCC"
            End If
            Dim objPhong As New BLFOPhong05.BFOPhongMini
            objPhong.DBWork = DBWork
            objPhong.So = mvarRoom.Trim
            objPhong.LoadBySo()
            If objPhong.SachBan = BLFOPhong05.BFOPhongMini.TypePhongSachBan.VC Then Return "VC"
            Return "VD"
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Night count times mvarRate. Only the arrival is cut to its date, and .Days drops the part
    ''' day left by the departure time: arrival on the 1st and departure on the 4th at 12:00 is 3.5
    ''' days, which gives 3, so a rate of 100 yields 300. An error returns 0 after a message.
    ''' </summary>
    Public Function GetRevenue_Res() As Double
        Try
            Return mvarDepartureDate.Subtract(mvarArrivalDate.Date).Days * mvarRate
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Revenue", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns FlagType of the parent reservation (mvarParent). No row or NULL leaves the Integer
    ''' at its default of 0.
    ''' </summary>
    Public Function Get_Type_FromReservation() As Integer
        Try
            Dim cmd As New SqlCommand
            Dim sSQL As String = "SELECT FlagType FROM DATA_FOReservation WHERE ID=" & mvarParent
            cmd.CommandText = sSQL
            cmd.Connection = Me.DBWork
            cmd.CommandType = CommandType.Text
            Dim oValue As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oValue) AndAlso Not oValue Is Nothing Then
                Return oValue
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' bRateVar reports which source gave the total: True when per-night rate details exist, False
    ''' when the flat rate is used instead.
    ''' </summary>
    Public Function GetTotalAmountRoomRevenue(Optional ByRef bRateVar As Boolean = False) As Double
        Try
            Dim cmd As New SqlCommand
            Dim sSQL As String = "select SUM(Rate) AS Toatal from DATA_FOTransactRoomsRateDetails  where Parent=" & mvarID
            cmd.CommandText = sSQL
            cmd.Connection = Me.DBWork
            Dim dblTotal As Double
            Try
                ' With no detail rows SUM gives NULL, and converting DBNull to Double throws. The
                ' inner catch turns that into 0, which sends the method to the flat-rate path.
                dblTotal = cmd.ExecuteScalar()
            Catch ex As Exception
                dblTotal = 0
            End Try
            If dblTotal <= 0 Then
                ' A same-day stay (0 days) is charged one night. Only the dates count. Arrival on
                ' the 1st at 14:00 and departure on the 4th at 12:00 is 3 nights, so with no
                ' details and a rate of 100 the total is 300.
                If Me.DepartureDate.Date.Subtract(Me.ArrivalDate.Date).Days = 0 Then
                    dblTotal = Me.Rate
                Else
                    dblTotal = Me.DepartureDate.Date.Subtract(Me.ArrivalDate.Date).Days * Me.Rate
                End If
                bRateVar = False
            Else
                bRateVar = True
            End If
            Return dblTotal
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Sums the stay's extra charges from DATA_FOExtraCharge and scales them by the number of
    ''' nights. An error returns 0.
    ''' </summary>
    Public Function GetTotalAmountFixCharge() As Double
        Try
            Dim cmd As New SqlCommand
            Dim sSQL As String = "select SUM(ThanhTien) As Total from DATA_FOExtraCharge where Inhouse=" & mvarID
            cmd.CommandText = sSQL
            cmd.Connection = Me.DBWork
            Dim dblTotal As Double
            Try
                ' As with the room total, a NULL sum from no rows fails the conversion and is
                ' treated as 0, so the result is 0.
                dblTotal = cmd.ExecuteScalar()
            Catch ex As Exception
                dblTotal = 0
            End Try
            ' The charges apply once per night between the dates. A total of 50 over a 3-night
            ' stay gives 150, and a same-day stay is charged one day, like the room.
            Dim nNoDays As Integer = mvarDepartureDate.Date.Subtract(mvarArrivalDate.Date).Days
            Return dblTotal * If(nNoDays = 0, 1, nNoDays)
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Total of fixed charges for a group from a stored procedure. NULL gives 0, and an error gives
    ''' -1 after a message, so callers can tell a failure from an empty group.
    ''' </summary>
    Public Shared Function GetFixChargeGroup_TotalAmount(ByRef DBW As SqlConnection, ByVal nGroupID As Integer) As Double
        Try
            Dim cmd As New SqlCommand()
            Dim sSQL As String = "DATA_FOTransactRooms_GetTotalOfFixCharrgeGroup"
            cmd.CommandText = sSQL
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarParent", nGroupID)
            cmd.CommandType = CommandType.StoredProcedure
            Dim oValue As Object = cmd.ExecuteScalar()
            If Not IsDBNull(oValue) AndAlso Not oValue Is Nothing Then
                Return CDbl(oValue)
            Else
                Return 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "DATA_FOTransactRooms_GetTotalOfFixCharrgeGroup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
End Class
