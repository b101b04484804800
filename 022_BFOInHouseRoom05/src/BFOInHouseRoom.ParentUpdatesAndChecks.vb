' Shared helpers on BFOInHouseRoom that run single commands against the DATA_FOTransactRooms table
' and related stored procedures, using a SqlConnection the caller already holds. The Update
' methods change one field, either for every row sharing a Parent value or for one row by ID. They
' return True once the command runs and False after showing an error dialog. The Check and Get
' methods read one scalar and turn it into a status, count, flag, number or string. Apart from
' CheckVacantRoom, which hands the connection to a BFOColPhongMini collection, each method builds
' its own SqlCommand on that connection and never opens or closes it, so the caller must pass it
' already open.
Imports System.Data.SqlClient

Imports BLData60
Imports BLFOPhong05

Imports BNH_SECURYTY05

Partial Public Class BFOInHouseRoom
    Inherits BNHBaseDataClass


#Region "Update Information"

    ''' <summary>
    ''' Sets ResBookBy on every row whose Parent equals nIDReservation and whose Status is 0 or 1;
    ''' rows with any other Status keep their value. True only means the statement ran: the
    ''' affected-row count from ExecuteNonQuery is discarded, so a reservation with no matching rows
    ''' still returns True.
    ''' </summary>
    Public Shared Function UpdateResBookByParent(ByRef DBW As SqlConnection,
                                                 ByVal nIDReservation As Integer, ByVal sBookBy As String) As Boolean
        Try
            'set connection
            Dim sSQL As String
            Dim cmdTemp As New SqlCommand
            ' The reservation id is concatenated into the WHERE text (42 becomes "Parent=42"),
            ' while the booker text travels as a parameter.
            sSQL = "UPDATE DATA_FOTransactRooms SET ResBookBy=@mvarResBookBy " & _
                 " WHERE Parent=" & nIDReservation & " AND (Status=0 or Status=1)"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            ' A Nothing booker becomes an empty string, so the parameter always carries a value
            ' and the column is written as "" instead of the command failing for a missing value.
            cmdTemp.Parameters.AddWithValue("@mvarResBookBy", If(sBookBy, ""))
            cmdTemp.CommandType = CommandType.Text
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            ' Any failure, including a closed connection, is reported in a modal dialog here and
            ' surfaces to the caller only as False.
            MessageBox.Show(ex.Message.ToString, "Update Booker", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Row selection is left entirely to the stored procedure, which receives only the parent id
    ''' and the comment text; sComments is passed unchanged, with no Nothing-to-empty conversion as
    ''' in UpdateResBookByParent.
    ''' </summary>
    Public Shared Function UpdateCommentByParent_1(ByRef DBW As SqlConnection, _
                                                ByVal nIDReservation As Integer,
                                                ByVal sComments As String) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_Comment_ByParent"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarParent", nIDReservation)
            cmdTemp.Parameters.AddWithValue("@mvarComment", sComments)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Comments", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function



    ''' <summary>
    ''' Writes nIDPayment into PaymentMethod for the same Parent and Status 0 or 1 rows as
    ''' UpdateResBookByParent. The id is wrapped in quotes, so 3 is sent as PaymentMethod='3'.
    ''' </summary>
    Public Shared Function UpdateMOPByParent(ByRef DBW As SqlConnection,
                                             ByVal nIDReservation As Integer, ByVal nIDPayment As Integer) As Boolean
        Try
            'set connection
            Dim sSQL As String
            Dim cmdTemp As New SqlCommand
            sSQL = "UPDATE DATA_FOTransactRooms SET PaymentMethod='" & nIDPayment & "' " & _
                 " WHERE Parent=" & nIDReservation & " AND (Status=0 or Status=1)"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.CommandType = CommandType.Text
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update MOP", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets Confirmed to 1 only for rows of the parent whose Status is 0. This filter is narrower
    ''' than the other inline updates here, which also touch Status 1. Its error dialog is captioned
    ''' "Update MOP".
    ''' </summary>
    Public Shared Function UpdateConfirmed_True(ByRef DBW As SqlConnection,
                                              ByVal nIDReservation As Integer) As Boolean
        Try
            'set connection
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "UPDATE DATA_FOTransactRooms SET Confirmed=1" & _
                 " WHERE Parent=" & nIDReservation & " AND (Status=0)"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.CommandType = CommandType.Text
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update MOP", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Mirror of UpdateConfirmed_True that writes Confirmed=0 with the same Status 0 filter. The
    ''' two must be kept in step if the filter changes.
    ''' </summary>
    Public Shared Function UpdateConfirmed_False(ByRef DBW As SqlConnection,
                                             ByVal nIDReservation As Integer) As Boolean
        Try
            'set connection
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "UPDATE DATA_FOTransactRooms SET Confirmed=0" & _
                 " WHERE Parent=" & nIDReservation & " AND (Status=0)"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.CommandType = CommandType.Text
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update MOP", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Writes nIDSpecial unquoted into ResSpecial for the parent's Status 0 or 1 rows. A value of 7
    ''' produces "ResSpecial=7  WHERE Parent=…"; the doubled space is harmless to SQL Server.
    ''' </summary>
    Public Shared Function UpdateResSpecialsByParent(ByRef DBW As SqlConnection,
                                             ByVal nIDReservation As Integer, ByVal nIDSpecial As Integer) As Boolean
        Try
            'set connection
            Dim sSQL As String
            Dim cmdTemp As New SqlCommand
            sSQL = "UPDATE DATA_FOTransactRooms SET ResSpecial=" & nIDSpecial & " " & _
                 " WHERE Parent=" & nIDReservation & " AND (Status=0 or Status=1)"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.CommandType = CommandType.Text
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Source", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Passes the parent id, the new arrival value and nIDNguoiDung to the stored procedure. When
    ''' the caller omits nIDNguoiDung, 0 is sent, and what the procedure does with 0 is decided on
    ''' the server side.
    ''' </summary>
    Public Shared Function UpdateArrivalByParent(ByRef DBW As SqlConnection, _
                                                ByVal nParent As Integer, _
                                                ByVal dValue As DateTime, _
                                                Optional ByVal nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_Arrival_ByParent"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarParent", nParent)
            ' The full DateTime is sent, time of day included; any truncation to a date happens
            ' inside the procedure, not here.
            cmdTemp.Parameters.AddWithValue("@mvarArrival", dValue)
            cmdTemp.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same shape as UpdateArrivalByParent but targets the cut-off value. The parameter and
    ''' procedure names keep the "CutOfDate" spelling, which must match the server exactly.
    ''' </summary>
    Public Shared Function UpdateCutOfDateByParent(ByRef DBW As SqlConnection,
                                                ByVal nParent As Integer,
                                                ByVal dValue As DateTime,
                                                Optional ByVal nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_CutOfDate_ByParent"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarParent", nParent)
            cmdTemp.Parameters.AddWithValue("@mvarCutOfDate", dValue)
            cmdTemp.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Shared Function UpdateArrivalByID(ByRef DBW As SqlConnection, _
                                              ByVal nID As Integer, _
                                              ByVal dValue As DateTime, _
                                              Optional ByVal nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_Arrival_ByID"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarID", nID)
            cmdTemp.Parameters.AddWithValue("@mvarArrival", dValue)
            cmdTemp.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Group-level departure change. Like the other ByParent calls, it returns True whenever the
    ''' procedure ran, however many rows it touched.
    ''' </summary>
    Public Shared Function UpdateDepartureByParent(ByRef DBW As SqlConnection, _
                                               ByVal nParent As Integer, _
                                               ByVal dValue As DateTime, _
                                               Optional ByVal nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_Departure_ByParent"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarParent", nParent)
            cmdTemp.Parameters.AddWithValue("@mvarDeparture", dValue)
            cmdTemp.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends room type and room together for all rows of a parent, so a caller changing only the
    ''' type must still supply a room id. No nIDNguoiDung is passed by this variant.
    ''' </summary>
    Public Shared Function UpdateRoomTypeByParent(ByRef DBW As SqlConnection, _
                                             ByVal nParent As Integer, _
                                             ByVal nIDRoomType As Integer, _
                                             ByVal nIDRoom As Integer) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_RoomType_ByParent"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarParent", nParent)
            cmdTemp.Parameters.AddWithValue("@mvarRoomTypeID", nIDRoomType)
            cmdTemp.Parameters.AddWithValue("@mvarRoomID", nIDRoom)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    Public Shared Function UpdateRoomTypeID(ByRef DBW As SqlConnection, _
                                             ByVal nIDInHouse As Integer, _
                                             ByVal nIDRoomType As Integer, _
                                             ByVal nIDRoom As Integer) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_RoomType_ByID"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarID", nIDInHouse)
            cmdTemp.Parameters.AddWithValue("@mvarRoomTypeID", nIDRoomType)
            cmdTemp.Parameters.AddWithValue("@mvarRoomID", nIDRoom)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Group-level company change by parent id. nIDNguoiDung defaults to 0 as in the date updates.
    ''' </summary>
    Public Shared Function UpdateCompanyByParent(ByRef DBW As SqlConnection, _
                                            ByVal nParent As Integer, _
                                            ByVal nIDCom As Integer, _
                                            Optional ByVal nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_Company_ByParent"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarParent", nParent)
            cmdTemp.Parameters.AddWithValue("@mvarCompany", nIDCom)
            cmdTemp.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Single-row company change by row id. Its dialog caption "Update Company" differs from the
    ''' parent variant's.
    ''' </summary>
    Public Shared Function UpdateCompanyByID(ByRef DBW As SqlConnection, _
                                              ByVal nID As Integer, _
                                              ByVal nIDCom As Integer, _
                                              Optional ByVal nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_Company_ByID"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarID", nID)
            cmdTemp.Parameters.AddWithValue("@mvarCompany", nIDCom)
            cmdTemp.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Company", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Group-level agent change by parent id, with the same optional nIDNguoiDung defaulting to 0.
    ''' </summary>
    Public Shared Function UpdateAgentByParent(ByRef DBW As SqlConnection, _
                                         ByVal nParent As Integer, _
                                         ByVal nIDAgent As Integer, _
                                         Optional ByVal nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_Agent_ByParent"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarParent", nParent)
            cmdTemp.Parameters.AddWithValue("@mvarAgent", nIDAgent)
            cmdTemp.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Single-row agent change by row id, the counterpart of UpdateAgentByParent.
    ''' </summary>
    Public Shared Function UpdateAgentByID(ByRef DBW As SqlConnection, _
                                           ByVal nID As Integer, _
                                           ByVal nIDAgent As Integer, _
                                           Optional ByVal nIDNguoiDung As Integer = 0) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactRooms_Update_Agent_ByID"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarID", nID)
            cmdTemp.Parameters.AddWithValue("@mvarAgent", nIDAgent)
            cmdTemp.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
            cmdTemp.CommandType = CommandType.StoredProcedure
            cmdTemp.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Agent", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Reads a status code for nID and casts it to TypeStatusRoom. If the procedure returns no row,
    ''' ExecuteScalar yields Nothing and the cast gives the enum's zero value. A DBNull result
    ''' cannot be cast and goes to the Catch. After the dialog there, the function ends without an
    ''' explicit Return and yields whatever CheckStatus holds, which is the zero value because the
    ''' assignment never completed.
    ''' </summary>
    Public Shared Function CheckStatus(ByRef DBW As SqlConnection,
                                       ByVal nID As Integer) As TypeStatusRoom
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactions_CheckStatus"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarID", nID)
            cmdTemp.CommandType = CommandType.StoredProcedure
            ' Assigning to the function name before returning is what lets the Catch path fall
            ' through with a defined value.
            CheckStatus = CType(cmdTemp.ExecuteScalar(), TypeStatusRoom)
            Return CheckStatus
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Counts vacant rooms over a stay, optionally filtered by room type; how 0 for nIDRoomType is
    ''' treated is up to LoadAllVacant. Returns -1 on any failure, so callers can tell an error from
    ''' a real count of zero. The ByRef dates are read but never reassigned.
    ''' </summary>
    Public Shared Function CheckVacantRoom(ByRef DBW As SqlConnection,
                                           ByRef dArr As Date,
                                           ByRef dDep As Date,
                                           Optional ByVal nIDRoomType As Integer = 0) As Integer
        Try

            Dim ColRoom As New BFOColPhongMini With {.DBWork = DBW}
            ' The search runs from the start of the arrival day to 23:59:59 of the day before
            ' departure, so the departure day itself is not counted. An arrival on day D at 14:00
            ' with departure on D+2 searches D 00:00:00 through D+1 23:59:59, covering two nights.
            ColRoom.LoadAllVacant(dArr.Date, dDep.AddDays(-1).Date.Add(New TimeSpan(23, 59, 59)), nIDRoomType)
            Return ColRoom.Count
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Vacant Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Looks up sCode through the stored procedure and returns its scalar as an Integer, 0 when
    ''' nothing comes back and -1 on any exception. Unlike the other methods, it shows no dialog on
    ''' failure.
    ''' </summary>
    Public Shared Function CheckExistGroupCode_OTA(ByRef DBW As SqlConnection, ByRef sCode As String) As Integer
        Try
            ' Starting at 0 makes both the no-row case (Nothing) and the DBNull case fall through
            ' to a 0 result, since the conversion below is skipped for both.
            CheckExistGroupCode_OTA = 0
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "OTA_CheckExits"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarBookId", sCode)
            cmdTemp.CommandType = CommandType.StoredProcedure
            Dim objValue As Object
            objValue = cmdTemp.ExecuteScalar
            If Not IsDBNull(objValue) Then
                If Not objValue Is Nothing Then
                    CheckExistGroupCode_OTA = CInt(objValue)
                End If
            End If
            Return CheckExistGroupCode_OTA
        Catch ex As Exception
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Returns the procedure's flag for nID and reports through bSuccess whether the query actually
    ''' ran. A False result with bSuccess False means failure, not a negative answer. No row gives
    ''' CBool(Nothing), which is False.
    ''' </summary>
    Public Shared Function CheckNoPost(ByRef DBW As SqlConnection,
                                       ByVal nID As Integer, ByRef bSuccess As Boolean) As Boolean
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactions_Check_NoPst"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarID", nID)
            cmdTemp.CommandType = CommandType.StoredProcedure
            Dim objValue As Object
            objValue = cmdTemp.ExecuteScalar
            ' bSuccess is raised only after ExecuteScalar returns, so an exception in the query
            ' leaves the Catch to set it False. The function then returns the Boolean default of
            ' False.
            bSuccess = True
            If Not IsDBNull(objValue) Then
                Return CBool(objValue)
            Else
                Return False
            End If
        Catch ex As Exception
            bSuccess = False
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns the procedure's integer for the trimmed room number and dNgay, or 0 when the result
    ''' is DBNull or there is no row. bSuccess is optional, so a caller that omits it cannot tell a
    ''' failure (0) from a real result of 0.
    ''' </summary>
    Public Shared Function CheckEA(ByRef DBW As SqlConnection,
                                   ByRef sRoom As String,
                                   ByRef dNgay As Date,
                                   Optional ByRef bSuccess As Boolean = False) As Integer
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactionRooms_CheckEA"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarNgay", dNgay)
            ' Trimming means " 101 " and "101" are sent as the same room. A Nothing sRoom throws
            ' here and ends in the Catch with 0 returned.
            cmdTemp.Parameters.AddWithValue("@mvarRoom", sRoom.Trim)
            cmdTemp.CommandType = CommandType.StoredProcedure
            Dim objValue As Object
            objValue = cmdTemp.ExecuteScalar
            bSuccess = True
            If Not IsDBNull(objValue) Then
                Return CInt(objValue)
            Else
                Return 0
            End If
        Catch ex As Exception
            bSuccess = False
            ' The explicit 0 keeps the failure result equal to the no-data result; bSuccess is the
            ' only way to distinguish them.
            CheckEA = 0
            MessageBox.Show(ex.Message.ToString, "Update Comment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the company VAT code linked to the in-house row. DBNull becomes "" and any exception
    ''' shows a dialog and also returns "". If the procedure returns no row, ExecuteScalar gives
    ''' Nothing, which passes the DBNull test and is returned as Nothing, so callers should handle
    ''' both Nothing and "".
    ''' </summary>
    Public Shared Function GetVATCodeCompanyByInHouse(ByRef DBW As SqlConnection,
                                                      ByRef nIDInHouse As Integer) As String
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactionRoom_GetVATCodeComByInHouse"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarInHouse", nIDInHouse)
            cmdTemp.CommandType = CommandType.StoredProcedure
            Dim objValue As Object
            objValue = cmdTemp.ExecuteScalar
            If Not IsDBNull(objValue) Then
                ' CType to String succeeds for string columns. A non-string scalar is converted by
                ' Visual Basic rules, for example 123 becomes "123".
                Return CType(objValue, String)
            Else
                Return ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get VAT code", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Agent counterpart of GetVATCodeCompanyByInHouse, with the same rules: "" for DBNull or
    ''' failure, and Nothing when no row comes back.
    ''' </summary>
    Public Shared Function GetVATCodeAgentByInHouse(ByRef DBW As SqlConnection,
                                                  ByRef nIDInHouse As Integer) As String
        Try
            Dim cmdTemp As New SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOTransactionRoom_GetVATCodeAgentByInHouse"
            cmdTemp.CommandText = sSQL
            cmdTemp.Connection = DBW
            cmdTemp.Parameters.AddWithValue("@mvarInHouse", nIDInHouse)
            cmdTemp.CommandType = CommandType.StoredProcedure
            Dim objValue As Object
            objValue = cmdTemp.ExecuteScalar
            If Not IsDBNull(objValue) Then
                Return CType(objValue, String)
            Else
                Return ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get VAT code", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        End Try
    End Function
End Class
