' Reads group figures from SQL Server and defines the integer-backed enums for list kinds, room
' statuses and booking kinds. GetSummaryOfGroup has two overloads. One runs a table-valued
' function over a connection. The other hands a connection string to GroupSummaryCacheManager.
' Both fill the caller's ByRef variables and return True or False. Each count and amount helper
' runs one scalar query on the caller's connection. It returns 0 when the query yields Nothing or
' DBNull, and returns -1 after showing a MessageBox when anything throws. The connection-taking
' methods never open or close the connection, so it must already be open when passed in.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BFOInHouseRoom05.BFOInHouseRoom

Partial Public Class BFOInHouseMini
    Inherits BLData60.BNHBaseDataClass
    ''' <summary>
    ''' Explicit values let a list kind be stored or compared as a plain integer, and each member
    ''' has its own value.
    ''' </summary>
    Public Enum TypeShowList As Integer
        ClassReservation = 60
        ClassInHouse = 61
        ClassInHouseMini = 610
        ClassInHouseMiniCancellation = 611
        ClassInHouseMiniWaiting = 612
        ClassInHouseMiniForecast = 613
        ClassInHouseMiniReservation = 614
        ClassInHouseMiniReservationHSKP = 6140
    End Enum
    ''' <summary>
    ''' CheckIn and CHECK_IN share 1, and CheckOut and OutHouse share 2, so either alias compares
    ''' equal and ToString on 1 or 2 may give either name. NoStatus, at -1, is below every other
    ''' member.
    ''' </summary>
    Public Enum TypeStatusRoom As Integer
        NoStatus = -1
        Reservation = 0
        CheckIn = 1
        CHECK_IN = 1
        CheckOut = 2
        OutHouse = 2
        Cancel = 3
        NoShow = 4
        WaitingList = 5
        Res_In_Out_Cancel = 6
        MICE = 10
        NONE = 11
        ReservationCheckIn = 12
        DeletedByAllotment = 13
        CheckOut_NightAudit_TransferToMELREMEX = 14
        ReservationCheckInCheckOut = 15
    End Enum
    ''' <summary>
    ''' Numbering starts at 1, so a TypeFlag holding 0 matches no named member.
    ''' </summary>
    Public Enum TypeFlag As Integer
        Reservation = 1
        Group = 2
        WalkIn = 3
    End Enum
    ''' <summary>
    ''' Copies the first row of the GetSummaryOfGroup function into the outputs by column position 0
    ''' to 8, in the order the outputs are declared. GetInt32 needs int at positions 0, 1 and 5,
    ''' GetDouble needs float at 2 to 4 and 8, and GetString needs text at 7; any other type throws
    ''' InvalidCastException. If no row comes back, every output keeps the caller's value and the
    ''' result is still True.
    ''' </summary>
    Public Shared Function GetSummaryOfGroup(ByRef DBW As SqlClient.SqlConnection, ByVal nGroupID As Integer, ByRef nRms As Integer, ByRef nGuests As Integer, ByRef dRoomRev As Double, ByRef dFixRev As Double, _
                                             ByRef dTotalRev As Double, ByRef nMasterID As Integer, ByRef nStatusAssgn As TypeStatusAssign, ByRef sRmsNo As String, ByRef dDeposit As Double) As Boolean
        Try

            ' The group id travels as a parameter, not as text joined into the SQL.
            Dim sSQL As String = "SELECT * FROM [dbo].[GetSummaryOfGroup] (@GroupID)"
            Using SQLComamnd As SqlClient.SqlCommand = New SqlClient.SqlCommand(sSQL, DBW)
                SQLComamnd.CommandType = CommandType.Text
                SQLComamnd.Parameters.AddWithValue("@GroupID", nGroupID)
                Using SQLReader As SqlClient.SqlDataReader = SQLComamnd.ExecuteReader
                    If SQLReader.Read Then
                        nRms = If(SQLReader.IsDBNull(0), 0, SQLReader.GetInt32(0))
                        nGuests = If(SQLReader.IsDBNull(1), 0, SQLReader.GetInt32(1))
                        dRoomRev = If(SQLReader.IsDBNull(2), 0, SQLReader.GetDouble(2))
                        dFixRev = If(SQLReader.IsDBNull(3), 0, SQLReader.GetDouble(3))
                        dTotalRev = If(SQLReader.IsDBNull(4), 0, SQLReader.GetDouble(4))
                        nMasterID = If(SQLReader.IsDBNull(5), 0, SQLReader.GetInt32(5))
                        ' Read through GetValue and CInt rather than a typed getter, so any
                        ' numeric column type converts; DBNull becomes 0.
                        nStatusAssgn = If(SQLReader.IsDBNull(6), 0, CInt(SQLReader.GetValue(6)))
                        ' A null column yields an empty string, not Nothing.
                        sRmsNo = If(SQLReader.IsDBNull(7), "", SQLReader.GetString(7))
                        dDeposit = If(SQLReader.IsDBNull(8), 0, SQLReader.GetDouble(8))
                    End If
                End Using
            End Using
            ' Reached with or without a row, so True only means nothing threw.
            Return True
        Catch ex As Exception
            ' Outputs assigned before the failing column keep their new values, so a False result
            ' leaves them partly filled.
            MessageBox.Show(ex.Message.ToString(), "GetSummaryOfGroup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Takes a connection string and fills the same outputs from the GroupSummaryInfo that
    ''' GroupSummaryCacheManager.GetSummary returns; this method runs no SQL itself.
    ''' </summary>
    Public Shared Function GetSummaryOfGroup(ByVal sConnectString As String, ByVal nGroupID As Integer, ByRef nRms As Integer, ByRef nGuests As Integer, ByRef dRoomRev As Double, ByRef dFixRev As Double, _
                                             ByRef dTotalRev As Double, ByRef nMasterID As Integer, ByRef nStatusAssgn As TypeStatusAssign, ByRef sRmsNo As String, ByRef dDeposit As Double) As Boolean
        Try
            ' If GetSummary returns Nothing, the first member access throws
            ' NullReferenceException, which the Catch turns into a message box and False.
            Dim groupSummary As GroupSummaryInfo = GroupSummaryCacheManager.GetSummary(nGroupID, sConnectString)
            nRms = groupSummary.Rms
            nGuests = groupSummary.Gsts
            dRoomRev = groupSummary.RoomRev
            dFixRev = groupSummary.FixChargeRev
            dTotalRev = groupSummary.TotalRev
            ' CInt converts whatever type these members have; a value it cannot convert or that
            ' overflows Integer throws and ends in the Catch.
            nMasterID = CInt(groupSummary.MasterID)
            nStatusAssgn = CInt(groupSummary.MasterStatus)
            sRmsNo = groupSummary.MasterRmsNo
            dDeposit = groupSummary.Deposit
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "GetSummaryOfGroup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Counts the group's DATA_FOTransactRooms rows with Status 2 or lower whose DMUC_FOPhong room
    ''' row has Parent 0. It has no ParentMe filter, so on the same data it is never below
    ''' CountRoomsOfGroup_Rooms.
    ''' </summary>
    Public Shared Function CountRoomsOfGroup_Guests(ByRef DBW As SqlClient.SqlConnection, ByVal nGroupID As Integer) As Integer
        Try
            Dim cmd As New SqlCommand
            Dim sSQLString As String = "SELECT        COUNT(dbo.DATA_FOTransactRooms.ID) AS SL " &
                " FROM            dbo.DATA_FOTransactRooms INNER JOIN" & vbCrLf &
                "                         dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID" & vbCrLf &
        "WHERE        (dbo.DATA_FOTransactRooms.Status <= 2) AND (dbo.DATA_FOTransactRooms.Parent =@GroupID ) AND (dbo.DMUC_FOPhong.Parent = 0)"
            cmd.CommandText = sSQLString
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@GroupID", nGroupID)

            ' COUNT always returns a row; if the guard skips the assignment, the function returns
            ' its default 0.
            Dim myVal As Object = cmd.ExecuteScalar()
            If Not IsDBNull(myVal) AndAlso myVal IsNot Nothing Then
                CountRoomsOfGroup_Guests = CInt(myVal)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "CountRoomsOfGroup_Guests", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A real count cannot be negative, so -1 marks failure.
            CountRoomsOfGroup_Guests = -1
        End Try
    End Function
    ''' <summary>
    ''' Same query as CountRoomsOfGroup_Guests plus ParentMe = 0. For example, five qualifying rows
    ''' of which two have a non-zero ParentMe give 5 there and 3 here.
    ''' </summary>
    Public Shared Function CountRoomsOfGroup_Rooms(ByRef DBW As SqlClient.SqlConnection, ByVal nGroupID As Integer) As Integer
        Try
            Dim cmd As New SqlCommand
            Dim sSQLString As String = "SELECT        COUNT(dbo.DATA_FOTransactRooms.ID) AS SL  " &
                " FROM            dbo.DATA_FOTransactRooms INNER JOIN" & vbCrLf &
                "                         dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room = dbo.DMUC_FOPhong.ID" & vbCrLf &
        "WHERE        (dbo.DATA_FOTransactRooms.Status <= 2) AND (dbo.DATA_FOTransactRooms.Parent = @GroupID ) AND (dbo.DMUC_FOPhong.Parent = 0) AND (dbo.DATA_FOTransactRooms.ParentMe = 0)"
            cmd.CommandText = sSQLString
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@GroupID", nGroupID)

            Dim myVal As Object = cmd.ExecuteScalar()
            If Not IsDBNull(myVal) AndAlso myVal IsNot Nothing Then
                CountRoomsOfGroup_Rooms = CInt(myVal)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "CountRoomsOfGroup", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CountRoomsOfGroup_Rooms = -1
        End Try
    End Function
    Public Shared Function GetTotalAmount_Deposit_Payment_ByID(ByRef DBW As SqlClient.SqlConnection, ByVal TS_ID As Integer) As Double
        Try
            Dim cmd As New SqlCommand
            Dim sSQLString As String = "DATA_FOFolio_GetPaymentByInHouseID"
            cmd.CommandText = sSQLString
            cmd.Connection = DBW
            cmd.Parameters.AddWithValue("@mvarID", TS_ID)
            cmd.CommandType = CommandType.StoredProcedure
            Dim myVal As Object = cmd.ExecuteScalar()
            If Not IsDBNull(myVal) AndAlso myVal IsNot Nothing Then
                GetTotalAmount_Deposit_Payment_ByID = CDbl(myVal)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "GetTotalAmount_Deposit_Payment_ByID", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GetTotalAmount_Deposit_Payment_ByID = -1
        End Try
    End Function
    ''' <summary>
    ''' Returns SUM(ThanhTien1) minus SUM(ThanhTien) over the group's DATA_FOFolio rows that meet
    ''' the account, FlagType2 and Status filters. Because WHERE tests DATA_FOTransactRooms.Parent,
    ''' folio rows with no matching room are dropped, so only folios tied to the group's rooms
    ''' count.
    ''' </summary>
    Public Shared Function GetTotalAmount_Deposit(ByRef DBW As SqlClient.SqlConnection, ByVal nGroupID As Integer) As Integer
        Try
            Dim cmd As New SqlCommand
            ' With no matching rows both SUMs are NULL, so the difference is NULL and the function
            ' returns 0.
            Dim sSQLString As String = "SELECT        SUM(dbo.DATA_FOFolio.ThanhTien1) - SUM(dbo.DATA_FOFolio.ThanhTien) AS AAA" & vbCrLf &
        "FROM            dbo.DMUC_CHTaiKhoanThongKe INNER JOIN" & vbCrLf &
        "                         dbo.DATA_FOFolio ON dbo.DMUC_CHTaiKhoanThongKe.Ma = dbo.DATA_FOFolio.MaTK LEFT OUTER JOIN" & vbCrLf &
        "                         dbo.DATA_FOTransactRooms ON dbo.DATA_FOFolio.InHouse = dbo.DATA_FOTransactRooms.ID" & vbCrLf &
        "WHERE        (dbo.DMUC_CHTaiKhoanThongKe.MaTK2 = N'2') AND (dbo.DATA_FOFolio.FlagType2 = 1) AND (dbo.DATA_FOTransactRooms.Parent = @GroupID) AND (dbo.DATA_FOFolio.Status = 0)"
            cmd.CommandText = sSQLString
            cmd.Connection = DBW
            cmd.CommandType = CommandType.Text
            cmd.Parameters.AddWithValue("@GroupID", nGroupID)
            Dim myVal As Object = cmd.ExecuteScalar()
            If Not IsDBNull(myVal) AndAlso myVal IsNot Nothing Then
                ' CInt rounds halves to even: 1250.5 gives 1250 and 1251.5 gives 1252.
                GetTotalAmount_Deposit = CInt(myVal)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "GetTotalAmount_Deposit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GetTotalAmount_Deposit = -1
        End Try
    End Function
End Class
