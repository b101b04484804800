Partial Public Class BFOInHouseMini
    Inherits BLData60.BNHBaseDataClass
#Region "Private Variable"
#End Region

#Region "Load Function"
    ''' <summary>
    ''' Returns True only when the reader runs and GetObject accepts it. A False from GetObject
    ''' returns at once, and any exception shows a message box and leaves the flag at its default
    ''' False. So and dNgayThang are ByRef but are only read here.
    ''' </summary>
    Public Function LoadByRoomAssigned(ByRef So As String, ByVal Status As BFOInHouseRoom.TypeStatusRoom, ByRef dNgayThang As Date) As Boolean
        Dim bLoadByRoomAssigned As Boolean
        Dim myStore As String
        Dim objCommand As New SqlClient.SqlCommand
        Try
            myStore = "DATA_FOTransactionMini_LoadMainBySoPhongStatus_Assigned"
            objCommand.CommandText = myStore
            objCommand.Connection = DBWork
            objCommand.Parameters.AddWithValue("@mvarSo", So)
            ' Only the date part is sent, so any time of day on dNgayThang has no effect on which
            ' rows the procedure matches.
            objCommand.Parameters.AddWithValue("@mvarNgayThang", dNgayThang.Date)
            objCommand.Parameters.AddWithValue("@mvarStatus", Status)
            objCommand.CommandType = CommandType.StoredProcedure
            Dim drLoadByRoomAssigned As SqlClient.SqlDataReader
            ' DBWork must already be open, because this method does not open it.
            drLoadByRoomAssigned = objCommand.ExecuteReader
            If Not GetObject(drLoadByRoomAssigned) Then Return False
            drLoadByRoomAssigned = Nothing
            objCommand = Nothing
            bLoadByRoomAssigned = True
        Catch ex As Exception
            ' Errors are shown, not rethrown, and the function then returns the False it started
            ' with.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bLoadByRoomAssigned
    End Function
    ''' <summary>
    ''' Loads one record through GetObject by nID, RoomID and the range d1 to d2. RoomID is ByRef
    ''' but only read. The result is True only when GetObject succeeds. After an early return or a
    ''' caught error the function value was never set, so it is False.
    ''' </summary>
    Function LoadByRoomAssigned_AutoAssigned_ERROR(ByVal nID As Integer, ByRef RoomID As Integer, ByVal d1 As Date, ByVal d2 As Date) As Boolean
        Dim myStore As String
        Dim objCommand As New SqlClient.SqlCommand
        Try
            myStore = "DATA_FOTransactionMini_LoadMainBySoPhongStatus_Assigned_MK_AutoAssigned_ERRROR"
            objCommand.CommandText = myStore
            objCommand.Connection = DBWork
            objCommand.Parameters.AddWithValue("@mvarID", nID)
            objCommand.Parameters.AddWithValue("@mvarRoom", RoomID)
            ' d1 and d2 keep their time of day, unlike the .Date trimming in LoadByRoomAssigned.
            objCommand.Parameters.AddWithValue("@mvarNgayDau", d1)
            objCommand.Parameters.AddWithValue("@mvarNgayCuoi", d2)

            objCommand.CommandType = CommandType.StoredProcedure
            Dim drLoadByRoomAssigned As SqlClient.SqlDataReader
            drLoadByRoomAssigned = objCommand.ExecuteReader
            If Not GetObject(drLoadByRoomAssigned) Then Return False
            drLoadByRoomAssigned = Nothing
            objCommand = Nothing
            LoadByRoomAssigned_AutoAssigned_ERROR = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Sends this record's mvarID and the new status to the procedure. Only after the call succeeds
    ''' is the status copied into mvarStatus, so the object follows the row. On error the message
    ''' box is shown, the result is False and mvarStatus keeps its old value.
    ''' </summary>
    Public Function UpdateTrangThai(ByVal nTrangThai As BFOInHouseRoom.TypeStatusRoom) As Boolean
        'Purpose: Cập nhật trạng thái cho Room
        Dim mySQL As String
        Dim objCommand As New SqlClient.SqlCommand

        objCommand.Parameters.AddWithValue("@mvarID", mvarID)
        objCommand.Parameters.AddWithValue("@mvarTrangThai", nTrangThai)
        ' The procedure name is built from TableName, so the call goes to whatever procedure
        ' TableName & "_UpdateTrangThai" names.
        mySQL = TableName & "_UpdateTrangThai"
        objCommand.CommandText = mySQL
        objCommand.Connection = DBWork
        objCommand.CommandType = CommandType.StoredProcedure
        Try
            objCommand.ExecuteNonQuery()
            ' This is set only after ExecuteNonQuery returns, so a failed update leaves the
            ' previous status in memory.
            mvarStatus = nTrangThai
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' This is reached only on the error path, because the success path returns above.
        objCommand = Nothing
    End Function
    Public Function UpdateTrangThai(ByVal nTrangThai As BFOInHouseRoom.TypeStatusRoom, ByVal nIDNguoiDung As Integer) As Boolean
        'Purpose: Cập nhật trạng thái cho Room
        Dim mySQL As String
        Dim objCommand As New SqlClient.SqlCommand

        objCommand.Parameters.AddWithValue("@mvarID", mvarID)
        objCommand.Parameters.AddWithValue("@mvarTrangThai", nTrangThai)
        objCommand.Parameters.AddWithValue("@mvarNguoiDung", nIDNguoiDung)
        mySQL = TableName & "_UpdateTrangThai"
        objCommand.CommandText = mySQL
        objCommand.Connection = DBWork
        objCommand.CommandType = CommandType.StoredProcedure
        Try
            objCommand.ExecuteNonQuery()
            mvarStatus = nTrangThai
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        objCommand = Nothing
    End Function
    ''' <summary>
    ''' Updates every DATA_FOTransactRooms row whose Parent is nResNo in one statement. DBWork here
    ''' is the caller's connection and must be open. sCondition is appended as is after the WHERE
    ''' clause, so it needs its own leading space and operator.
    ''' </summary>
    Shared Function UpdateTrangThai_Group(ByRef DBWork As SqlClient.SqlConnection, ByVal nTrangThai As BFOInHouseRoom.TypeStatusRoom, ByVal nResNo As Integer, ByVal nIDNguoiDung As Integer, Optional sCondition As String = "") As Boolean
        'Purpose: Cập nhật trạng thái cho Room
        Dim mySQL As String
        Dim objCommand As New SqlClient.SqlCommand
        ' CInt turns the enum into its number for the SQL text. For example, status 1, user 7,
        ' nResNo 120 and sCondition " AND ParentMe=0" give SET Status = 1, NguoiDung=7,
        ' TGTN=GetDate() WHERE Parent=120 AND ParentMe=0, with the time stamp taken from the
        ' server clock.
        mySQL = "UPDATE DATA_FOTransactRooms SET Status = " & CInt(nTrangThai) & ", NguoiDung=" & nIDNguoiDung & ", TGTN=GetDate() WHERE Parent=" & nResNo & sCondition
        objCommand.CommandText = mySQL
        objCommand.Connection = DBWork
        objCommand.CommandType = CommandType.Text
        Try
            objCommand.ExecuteNonQuery()
            ' True only means the statement ran. When no row matches, the result is still True,
            ' because the affected-row count is not checked.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        objCommand = Nothing
    End Function

    ''' <summary>
    ''' Passes mvarID and dNgayThang, with its time of day kept, to the TableName-based check-out
    ''' procedure. Only on success is the object marked CheckOut. On error the result is False and
    ''' the status is unchanged.
    ''' </summary>
    Public Function UpdateCheckOut(ByVal dNgayThang As Date) As Boolean
        'Purpose: Cập nhật trạng thái đã check out
        Dim mySql As String
        Dim objCommand As New SqlClient.SqlCommand

        objCommand.Parameters.AddWithValue("@mvarID", mvarID)
        objCommand.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
        mySql = TableName & "_UpdateCheckOut"
        objCommand.CommandText = mySql
        objCommand.Connection = DBWork
        objCommand.CommandType = CommandType.StoredProcedure
        Try
            objCommand.ExecuteNonQuery()
            mvarStatus = BFOInHouseMini.TypeStatusRoom.CheckOut
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        objCommand = Nothing
    End Function

    ''' <summary>
    ''' Takes only mvarID. The procedure decides what else changes, and the object is marked CheckIn
    ''' only after the call succeeds.
    ''' </summary>
    Public Function UpdateCheckIn() As Boolean
        'Purpose: Cập nhật trạng thái đã check in
        Dim mySql As String
        Dim objCommand As New SqlClient.SqlCommand

        objCommand.Parameters.AddWithValue("@mvarID", mvarID)
        mySql = TableName & "_UpdateCheckIn"
        objCommand.CommandText = mySql
        objCommand.Connection = DBWork
        objCommand.CommandType = CommandType.StoredProcedure
        Try
            objCommand.ExecuteNonQuery()
            mvarStatus = BFOInHouseMini.TypeStatusRoom.CheckIn
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        objCommand = Nothing
    End Function

    ''' <summary>
    ''' Writes Value as the balance for mvarID. Value is ByRef but never changed. Unlike the status
    ''' updates, nothing in the object is modified, so the object is not refreshed by this call.
    ''' </summary>
    Public Function UpdateBalance(ByRef Value As Double) As Boolean
        'Purpose: Cập nhật số tiền nợ của khách hàng
        Dim mySql As String
        Dim objCommand As New SqlClient.SqlCommand

        objCommand.Parameters.AddWithValue("@mvarID", mvarID)
        objCommand.Parameters.AddWithValue("@mvarBalance", Value)
        mySql = TableName & "_UpdateBalance"
        objCommand.CommandText = mySql
        objCommand.Connection = DBWork
        objCommand.CommandType = CommandType.StoredProcedure
        Try
            objCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        objCommand = Nothing
    End Function
    ''' <summary>
    ''' Writes the balance and its three revenue parts in one call. The procedure name is fixed, not
    ''' built from TableName. The four ByRef arguments are only read. The result is True on success
    ''' and False after a shown error.
    ''' </summary>
    Public Function UpdateBalance(ByRef nAmount As Double, ByRef nRoom As Double, ByRef nFB As Double, ByRef nOther As Double) As Boolean
        'Purpose: Cập nhật số tiền nợ của khách hàng
        Dim mySql As String
        Dim objCommand As New SqlClient.SqlCommand

        objCommand.Parameters.AddWithValue("@mvarID", mvarID)
        objCommand.Parameters.AddWithValue("@mvarBalance", nAmount)
        objCommand.Parameters.AddWithValue("@mvarRoomRevenue", nRoom)
        objCommand.Parameters.AddWithValue("@mvarFBRevenue", nFB)
        objCommand.Parameters.AddWithValue("@mvarOtherRevenue", nOther)
        mySql = "DATA_FOTransactRooms_UpdateBalanceFull"
        objCommand.CommandText = mySql
        objCommand.Connection = DBWork
        objCommand.CommandType = CommandType.StoredProcedure
        Try
            objCommand.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        objCommand = Nothing
    End Function
    ''' <summary>
    ''' Controls that display objects through ToString show FullName for each item.
    ''' </summary>
    Public Overrides Function ToString() As String
        'Purpose: overload the default ToString
        Return FullName
    End Function
    ''' <summary>
    ''' Sets ParentMe to Value for row nID. The new value comes before the row ID in the argument
    ''' list, so swapping them writes to the wrong row. On error a titled message is shown and the
    ''' result stays False.
    ''' </summary>
    Shared Function UpdateParentMe(ByRef DBW As SqlClient.SqlConnection, ByVal Value As Integer, ByVal nID As Integer) As Boolean
        Dim mySql As String
        Dim objCommand As New SqlClient.SqlCommand
        Try
            mySql = "DATA_FOTransactRooms_UpdateParentMe"
            objCommand.CommandText = mySql
            objCommand.Connection = DBW
            objCommand.Parameters.AddWithValue("@mvarID", nID)
            objCommand.Parameters.AddWithValue("@mvarParentMe", Value)
            objCommand.CommandType = CommandType.StoredProcedure
            objCommand.ExecuteNonQuery()
            UpdateParentMe = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "In House Room Error: UpdateParentMe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Shared Function UpdateMaster(ByRef DBW As SqlClient.SqlConnection, ByVal nMaster As Integer, ByVal nID As Integer) As Boolean
        Dim mySql As String
        Dim objCommand As New SqlClient.SqlCommand
        Try
            mySql = "DATA_FOTransactRooms_UpdateMaster"
            objCommand.CommandText = mySql
            objCommand.Connection = DBW
            objCommand.Parameters.AddWithValue("@mvarParent", nID)
            objCommand.Parameters.AddWithValue("@mvarGroupMaster", nMaster)
            objCommand.CommandType = CommandType.StoredProcedure
            objCommand.ExecuteNonQuery()
            UpdateMaster = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "In House Room Error: Set Group Master", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' nParent selects the rows and nGroupMaster is the value written. The result is True on
    ''' success and False after a shown error.
    ''' </summary>
    Shared Function UpdateGroupMaster(ByRef DBW As SqlClient.SqlConnection, ByVal nGroupMaster As Integer, ByVal nParent As Integer) As Boolean
        Dim mySql As String
        Dim objCommand As New SqlClient.SqlCommand
        Try
            mySql = "DATA_FOTransactRooms_UpdateGroupMaster"
            objCommand.CommandText = mySql
            objCommand.Connection = DBW
            objCommand.Parameters.AddWithValue("@mvarParent", nParent)
            objCommand.Parameters.AddWithValue("@mvarGroupMaster", nGroupMaster)
            objCommand.CommandType = CommandType.StoredProcedure
            objCommand.ExecuteNonQuery()
            UpdateGroupMaster = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "In House Room Error: Set Group Master", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the group balance rounded to 2 decimals, so 1234.567 becomes 1234.57. A NULL or
    ''' missing result gives 0, and an error gives -1 after a message box.
    ''' </summary>
    Shared Function CheckBalaceOfGroup(ByRef DBW As SqlClient.SqlConnection, ByRef nIDGroup As Integer) As Double
        Dim mySQL As String
        Dim objCommand As SqlClient.SqlCommand
        Dim obj As Object

        Try
            objCommand = New SqlClient.SqlCommand
            mySQL = "DATA_FOTransactRooms_CheckBalanceGroup"
            objCommand.CommandText = mySQL
            objCommand.Connection = DBW
            objCommand.Parameters.AddWithValue("@mvarID", nIDGroup)
            objCommand.CommandType = CommandType.StoredProcedure
            obj = objCommand.ExecuteScalar()
            ' IsDBNull covers a NULL column value, and the Nothing check covers a result with no
            ' rows. In both cases the function keeps its default of 0.
            If Not IsDBNull(obj) Then
                If obj IsNot Nothing Then
                    CheckBalaceOfGroup = Math.Round(CDbl(obj), 2)
                End If
            End If
            Return CheckBalaceOfGroup
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Check Balance", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as CheckBalaceOfGroup, using the in-house balance procedure for one nID. The
    ''' result is rounded to 2 decimals, NULL or no row gives 0, and an error gives -1.
    ''' </summary>
    Shared Function CheckBalaceInHouse(ByRef DBW As SqlClient.SqlConnection, ByRef nID As Integer) As Double
        Dim mySQL As String
        Dim objCommand As SqlClient.SqlCommand
        Dim obj As Object

        Try
            objCommand = New SqlClient.SqlCommand
            mySQL = "DATA_FOTransactRooms_CheckBalanceInHouse"
            objCommand.CommandText = mySQL
            objCommand.Connection = DBW
            objCommand.Parameters.AddWithValue("@mvarID", nID)
            objCommand.CommandType = CommandType.StoredProcedure
            obj = objCommand.ExecuteScalar()
            If Not IsDBNull(obj) Then
                If obj IsNot Nothing Then
                    CheckBalaceInHouse = Math.Round(CDbl(obj), 2)
                End If
            End If
            Return CheckBalaceInHouse
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Check Balance", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Assigning the function name and reaching End Function returns -1, the same as the
            ' Return -1 in CheckBalaceOfGroup.
            CheckBalaceInHouse = -1
        End Try
    End Function
    ''' <summary>
    ''' Instance version that uses this record's mvarID and DBWork. It returns the procedure's
    ''' integer result, 0 when the result is NULL or missing, or -1 after an error.
    ''' </summary>
    Public Function CheckExtraBedInHouse() As Integer
        Dim mySQL As String
        Dim objCommand As SqlClient.SqlCommand
        Dim obj As Object
        ' Set first, so that a NULL or missing result returns 0 rather than an unset value.
        CheckExtraBedInHouse = 0
        Try
            objCommand = New SqlClient.SqlCommand
            mySQL = "ExtraBed_CheckByID"
            objCommand.CommandText = mySQL
            objCommand.Connection = DBWork
            objCommand.Parameters.AddWithValue("@mvarID", mvarID)
            objCommand.CommandType = CommandType.StoredProcedure
            obj = objCommand.ExecuteScalar()
            If Not IsDBNull(obj) Then
                If obj IsNot Nothing Then
                    CheckExtraBedInHouse = CInt(obj)
                End If
            End If
            Return CheckExtraBedInHouse
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Check Extra Bed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckExtraBedInHouse = -1
        End Try
    End Function
    ''' <summary>
    ''' Returns the procedure's rate for reservation nIDRes and room type nIDRoomType, rounded to 2
    ''' decimals. NULL or no row gives 0, and an error gives -1 under a "Check Balance" message
    ''' title.
    ''' </summary>
    Shared Function GetRateOfBookingByRoomType(ByRef DBW As SqlClient.SqlConnection, ByRef nIDRes As Integer, ByVal nIDRoomType As Integer) As Double
        Dim mySQL As String
        Dim objCommand As SqlClient.SqlCommand
        Dim obj As Object

        Try
            objCommand = New SqlClient.SqlCommand
            mySQL = "DATA_FOTransactRooms_CountRoom_Booking_GetRate"

            objCommand.CommandText = mySQL
            objCommand.Connection = DBW
            objCommand.Parameters.AddWithValue("@mvarID", nIDRes)
            objCommand.Parameters.AddWithValue("@mvarRoomType", nIDRoomType)
            objCommand.CommandType = CommandType.StoredProcedure
            obj = objCommand.ExecuteScalar()
            If Not IsDBNull(obj) Then
                If obj IsNot Nothing Then
                    GetRateOfBookingByRoomType = Math.Round(CDbl(obj), 2)
                End If
            End If
            Return GetRateOfBookingByRoomType
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Check Balance", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Reads every folio ID the procedure returns for nID, then asks CheckBalaceGroupFolio for each
    ''' in turn. For example, IDs 10 and 11 with balances 0 and 250.5 return 250.5. When there are
    ''' no rows, or when all IDs are NULL or 0, the result is 0. An error here returns -1.
    ''' </summary>
    Shared Function CheckBalaceInHouse(ByRef DBW As SqlClient.SqlConnection, ByRef nID As Integer, ByVal bDetailsFolio As Boolean) As Double
        'lấy ra ID của Group Folio hoặc individual Folio
        Dim mySQL As String
        Dim objCommand As SqlClient.SqlCommand
        Dim oReader As SqlClient.SqlDataReader
        Dim myArr As ArrayList
        Dim n As Double = 0
        Try
            objCommand = New SqlClient.SqlCommand
            mySQL = "DATA_FOTransactRooms_GetIDGroupFolio"
            objCommand.CommandText = mySQL
            objCommand.Connection = DBW
            objCommand.Parameters.AddWithValue("@mvarID", nID)
            objCommand.CommandType = CommandType.StoredProcedure
            oReader = objCommand.ExecuteReader
            myArr = New ArrayList
            ' All rows are buffered in myArr and the reader is closed before any balance query,
            ' because a SqlConnection normally allows only one open data reader at a time.
            Do While (oReader.Read())
                ' Each row becomes an Object array sized to FieldCount. Only column 0, the ID, is
                ' used below.
                Dim Temp(oReader.FieldCount - 1) As Object
                oReader.GetValues(Temp)
                myArr.Add(Temp)
                Temp = Nothing
            Loop
            oReader.Close()
            For Each obj As Object In myArr
                If Not IsDBNull(obj(0)) Then
                    n = CheckBalaceGroupFolio(DBW, obj(0))
                    ' Stops at the first non-zero result, so a -1 from a failed folio check is
                    ' also returned as is.
                    If n <> 0 Then
                        Return n
                    End If
                End If
            Next
            Return n
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Check Balance", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Reads the balance of nID through a separate get-balance procedure, rounded to 2 decimals.
    ''' NULL or no row gives 0, and an error gives -1.
    ''' </summary>
    Shared Function CheckBalaceInHouse2(ByRef DBW As SqlClient.SqlConnection, ByRef nID As Integer) As Double
        Dim mySQL As String
        Dim objCommand As SqlClient.SqlCommand
        Dim obj As Object

        Try
            objCommand = New SqlClient.SqlCommand
            mySQL = "DATA_FOTransactRooms_GetBalance"
            objCommand.CommandText = mySQL
            objCommand.Connection = DBW
            objCommand.Parameters.AddWithValue("@mvarID", nID)
            objCommand.CommandType = CommandType.StoredProcedure
            obj = objCommand.ExecuteScalar()
            If Not IsDBNull(obj) Then
                If obj IsNot Nothing Then
                    CheckBalaceInHouse2 = Math.Round(CDbl(obj), 2)
                End If
            End If
            Return CheckBalaceInHouse2
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Check Balance", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckBalaceInHouse2 = -1
        End Try
    End Function
    ''' <summary>
    ''' Balance of one folio ID, rounded to 2 decimals. The four-argument CheckBalaceInHouse calls
    ''' it for each ID it reads, and passes any non-zero result on, -1 included.
    ''' </summary>
    Shared Function CheckBalaceGroupFolio(ByRef DBW As SqlClient.SqlConnection, ByRef nID As Integer) As Double
        Dim mySQL As String
        Dim objCommand As SqlClient.SqlCommand
        Dim obj As Object

        Try
            objCommand = New SqlClient.SqlCommand
            mySQL = "DATA_FOTransactRoom_CheckBalanceGroupFolio"
            objCommand.CommandText = mySQL
            objCommand.Connection = DBW
            objCommand.Parameters.AddWithValue("@mvarID", nID)
            objCommand.CommandType = CommandType.StoredProcedure
            obj = objCommand.ExecuteScalar()
            If Not IsDBNull(obj) Then
                If obj IsNot Nothing Then
                    CheckBalaceGroupFolio = Math.Round(CDbl(obj), 2)
                End If
            End If
            Return CheckBalaceGroupFolio
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Check Balance", MessageBoxButtons.OK, MessageBoxIcon.Error)
            CheckBalaceGroupFolio = -1
        End Try
    End Function

    ''' <summary>
    ''' Returns the folio row count for nInHouse. NULL or no row gives 0, and an error gives -1
    ''' after a message box.
    ''' </summary>
    Shared Function GetTotalFolioRows(ByRef DBW As SqlClient.SqlConnection, ByRef nInHouse As Integer) As Integer
        Dim mySQL As String
        Dim objCommand As SqlClient.SqlCommand
        Dim obj As Object

        Try
            objCommand = New SqlClient.SqlCommand
            mySQL = "DATA_FOFolio_CountRowByInHouse"
            objCommand.CommandText = mySQL
            objCommand.Connection = DBW
            objCommand.Parameters.AddWithValue("@mvarInHouse", nInHouse)
            objCommand.CommandType = CommandType.StoredProcedure
            obj = objCommand.ExecuteScalar()
            If Not IsDBNull(obj) Then
                If obj IsNot Nothing Then
                    GetTotalFolioRows = CInt(obj)
                End If
            End If
            Return GetTotalFolioRows
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Check Folio", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GetTotalFolioRows = -1
        End Try
    End Function
    ''' <summary>
    ''' Counts vacant rooms for the stay by loading them into a BFOColPhongMini on the caller's
    ''' connection. nIDRoomType is passed straight to LoadAllVacant. An error returns -1.
    ''' </summary>
    Shared Function CheckVacantRoom(ByRef DBW As SqlClient.SqlConnection, ByRef dArr As Date, ByRef dDep As Date, Optional ByVal nIDRoomType As Integer = 0) As Integer
        Try
            Dim dDep_Pre As Date
            With New BLFOPhong05.BFOColPhongMini
                .DBWork = DBW
                ' The range ends on the last night, not the departure day. An arrival on day 10
                ' and departure on day 13 give day 10 at midnight through day 12 at 23:59:59.
                dDep_Pre = dDep.AddDays(-1).Date
                dDep_Pre = dDep_Pre.Add(New TimeSpan(23, 59, 59))
                .LoadAllVacant(dArr.Date, dDep_Pre, nIDRoomType)
                ' Return inside With still exits the function. The result is the number of items
                ' LoadAllVacant put into the collection.
                Return .Count
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get Vacant Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Writes sValue into the column named sFieldName for row nIDInHouse. The name is bracketed
    ''' with every ] doubled, so Note]x becomes [Note]]x] and stays one identifier. The value is
    ''' sent as a parameter.
    ''' </summary>
    Shared Function Update_Field(ByRef DBW As SqlClient.SqlConnection, ByVal sFieldName As String, ByVal sValue As String, ByVal nIDInHouse As Integer) As Boolean
        Try
            Dim mySQL As String
            Dim objCommand As New SqlClient.SqlCommand
            mySQL = "UPDATE  DATA_FOTransactRooms  SET [" & Replace(sFieldName, "]", "]]") & "]=@mvarValue WHERE ID=" & nIDInHouse
            objCommand.CommandText = mySQL
            ' A Nothing sValue is sent as an empty string, so the column gets an empty string
            ' rather than NULL.
            objCommand.Parameters.AddWithValue("@mvarValue", If(sValue, String.Empty))
            objCommand.Connection = DBW
            objCommand.CommandType = CommandType.Text

            objCommand.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Integer overload that puts nValue directly into the SQL text. For example, Status, 3 and 42
    ''' give SET [Status]=3 WHERE ID=42. An error returns False after a message box.
    ''' </summary>
    Shared Function Update_Field(ByRef DBW As SqlClient.SqlConnection, ByVal sFieldName As String, ByVal nValue As Integer, ByVal nIDInHouse As Integer) As Boolean
        Try
            Dim mySQL As String
            Dim objCommand As New SqlClient.SqlCommand
            mySQL = "UPDATE  DATA_FOTransactRooms  SET [" & Replace(sFieldName, "]", "]]") & "]=" & nValue & " WHERE ID=" & nIDInHouse
            objCommand.CommandText = mySQL
            objCommand.Connection = DBW
            objCommand.CommandType = CommandType.Text

            objCommand.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

End Class
