' Gathers room-record data from SQL Server for the in-house room class. Shared methods run a query
' or stored procedure on a connection supplied by the caller. They read the first column of each
' row and append every positive integer to the caller's ArrayList. Instance methods read one
' column for the current record (mvarID) through DBWork with ExecuteScalar, copy fields into a
' fixed-position print row, or pass a stored-procedure reader to GetObject. Reader-based methods
' need an open connection. On an error most methods show a MessageBox and fall through to the
' return type's default: False, 0 or Nothing.
Imports System.Windows.Forms
Imports BLData60

Partial Public Class BFOInHouseMini
    Inherits BLData60.BNHBaseDataClass

#Region "Property Code"

#End Region


    ''' <summary>
    ''' Runs the caller's sDieuKien text exactly as given and collects the first column of each row.
    ''' New IDs are appended after anything already in arrID, in reader order, and duplicates are
    ''' kept. On an exception the message is shown and the function ends without a Return, so it
    ''' yields the Boolean default False.
    ''' </summary>
    Public Shared Function GetIDByText(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, ByRef arrID As ArrayList, sDieuKien As String) As Boolean
        Try
            Dim myOLEDBCommand As New SqlClient.SqlCommand
            Dim sSQL As String
            sSQL = sDieuKien
            myOLEDBCommand.CommandText = sSQL
            myOLEDBCommand.Connection = DBW
            myOLEDBCommand.CommandType = CommandType.Text
            Dim vReader As SqlClient.SqlDataReader
            Dim nValue As Integer
            vReader = myOLEDBCommand.ExecuteReader
            ' The Finally closes the reader even when Read or Add throws. The caller's connection
            ' is then free for its next command, because a connection without MARS allows only one
            ' open reader at a time.
            Try
            While vReader.Read
                Try
                    ' IIf evaluates both branches, so CInt(vReader(0)) also runs for DBNull and
                    ' throws. The inner Catch is what turns a null, non-numeric or out-of-range
                    ' value into 0.
                    nValue = IIf(Not IsDBNull(vReader(0)), CInt(vReader(0)), 0)
                Catch ex As Exception
                    nValue = 0
                End Try
                ' Only strictly positive values are kept, so 0 from a null or failed conversion is
                ' dropped, and so are negative values. Example: rows 12, NULL, -3, 12 add 12 and
                ' 12 to arrID.
                If nValue > 0 Then
                    arrID.Add(nValue)
                End If
            End While
            Finally
                vReader.Close()
            End Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the IDs of rooms under nParent that have at least one DATA_FOExtraCharge row. The
    ''' GROUP BY makes each InHouse ID appear once even when a room has several charges. It returns
    ''' False after showing the error.
    ''' </summary>
    Public Shared Function GetIDBy_FixCharge(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, ByRef arrID As ArrayList) As Boolean
        Try
            Dim myOLEDBCommand As New SqlClient.SqlCommand
            Dim sSQL As String
            sSQL = "SELECT        dbo.DATA_FOExtraCharge.InHouse" & vbCrLf &
                    "FROM            dbo.DATA_FOTransactRooms INNER JOIN" & vbCrLf &
                        "                         dbo.DATA_FOExtraCharge ON dbo.DATA_FOTransactRooms.ID = dbo.DATA_FOExtraCharge.InHouse" & vbCrLf &
                    "WHERE        (dbo.DATA_FOTransactRooms.Parent =" & nParent & ")" & vbCrLf &
                    "GROUP BY dbo.DATA_FOExtraCharge.InHouse"
            myOLEDBCommand.CommandText = sSQL
            myOLEDBCommand.Connection = DBW
            myOLEDBCommand.CommandType = CommandType.Text
            Dim vReader As SqlClient.SqlDataReader
            Dim nValue As Integer
            vReader = myOLEDBCommand.ExecuteReader
            While vReader.Read
                Try
                    nValue = IIf(Not IsDBNull(vReader(0)), CInt(vReader(0)), 0)
                Catch ex As Exception
                    nValue = 0
                End Try
                If nValue > 0 Then
                    arrID.Add(nValue)
                End If
            End While
            vReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms - Fix Charge", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' This does not produce a list of IDs. SUM without GROUP BY yields exactly one row, so arrID
    ''' gains at most one value: SUM(ThanhTien1) minus SUM(ThanhTien) over the matching folio lines,
    ''' and only when that difference is positive.
    ''' </summary>
    Public Shared Function GetIDBy_Deposit(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, ByRef arrID As ArrayList) As Boolean
        Try
            Dim myOLEDBCommand As New SqlClient.SqlCommand
            Dim sSQL As String
            ' The WHERE test on DATA_FOTransactRooms.Parent drops folio lines with no matching
            ' room, because the NULL from the outer join never equals nParent. If no line matches,
            ' both SUMs are NULL, the difference is NULL, it becomes 0, and nothing is added.
            sSQL = "SELECT        SUM(dbo.DATA_FOFolio.ThanhTien1) - SUM(dbo.DATA_FOFolio.ThanhTien) AS AAA" & vbCrLf &
                    "FROM            dbo.DMUC_CHTaiKhoanThongKe INNER JOIN" & vbCrLf &
        "                         dbo.DATA_FOFolio ON dbo.DMUC_CHTaiKhoanThongKe.Ma = dbo.DATA_FOFolio.MaTK LEFT OUTER JOIN" & vbCrLf &
        "                         dbo.DATA_FOTransactRooms ON dbo.DATA_FOFolio.InHouse = dbo.DATA_FOTransactRooms.ID" & vbCrLf &
    "WHERE        (dbo.DMUC_CHTaiKhoanThongKe.MaTK2 = N'2') AND (dbo.DATA_FOFolio.FlagType2 = 1) AND (dbo.DATA_FOTransactRooms.Parent =" & nParent & ") AND (dbo.DATA_FOFolio.Status = 0)"

            myOLEDBCommand.CommandText = sSQL
            myOLEDBCommand.Connection = DBW
            myOLEDBCommand.CommandType = CommandType.Text
            Dim vReader As SqlClient.SqlDataReader
            Dim nValue As Integer
            vReader = myOLEDBCommand.ExecuteReader
            While vReader.Read
                Try
                    ' A fractional difference is rounded by CInt to the nearest integer, with
                    ' halves going to the even neighbour: 300.5 gives 300 and 301.5 gives 302. A
                    ' difference beyond the Integer range throws and is turned into 0.
                    nValue = IIf(Not IsDBNull(vReader(0)), CInt(vReader(0)), 0)
                Catch ex As Exception
                    nValue = 0
                End Try
                If nValue > 0 Then
                    arrID.Add(nValue)
                End If
            End While
            vReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms - Deposit", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    Public Shared Function GetIDBy_AdvanceRoomCharge(ByRef DBW As SqlClient.SqlConnection, dNgay As Date, sMaTK As String, ByRef arrID As ArrayList) As Boolean
        Try
            Dim myOLEDBCommand As New SqlClient.SqlCommand
            Dim sSQL As String
            sSQL = "DATA_FOFolio_GetID_AdvanceRC"
            myOLEDBCommand.CommandText = sSQL
            myOLEDBCommand.Connection = DBW
            myOLEDBCommand.Parameters.AddWithValue("@mvarNgay", dNgay)
            myOLEDBCommand.Parameters.AddWithValue("@mvarMaTK", sMaTK)
            ' CommandType only has to be set before ExecuteReader, so placing it after the
            ' parameters changes nothing.
            myOLEDBCommand.CommandType = CommandType.StoredProcedure
            Dim vReader As SqlClient.SqlDataReader
            Dim nValue As Integer
            vReader = myOLEDBCommand.ExecuteReader
            While vReader.Read
                Try
                    nValue = IIf(Not IsDBNull(vReader(0)), CInt(vReader(0)), 0)
                Catch ex As Exception
                    nValue = 0
                End Try
                If nValue > 0 Then
                    arrID.Add(nValue)
                End If
            End While
            vReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms - Advance Room Charge", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Collects the ID of every DATA_FOTransactRooms row whose Parent equals nParent, with no
    ''' status filter. On error it shows the message and yields False by default.
    ''' </summary>
    Public Overloads Shared Function GetIDByParent(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, ByRef arrID As ArrayList) As Boolean
        Try
            Dim myOLEDBCommand As New SqlClient.SqlCommand
            Dim sSQL As String
            sSQL = "SELECT [ID] FROM DATA_FOTransactRooms Where Parent=" & nParent
            myOLEDBCommand.CommandText = sSQL
            myOLEDBCommand.Connection = DBW
            myOLEDBCommand.CommandType = CommandType.Text
            Dim vReader As SqlClient.SqlDataReader
            Dim nValue As Integer
            vReader = myOLEDBCommand.ExecuteReader
            While vReader.Read
                Try
                    nValue = IIf(Not IsDBNull(vReader(0)), CInt(vReader(0)), 0)
                Catch ex As Exception
                    nValue = 0
                End Try
                If nValue > 0 Then
                    arrID.Add(nValue)
                End If
            End While
            vReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Shared Function GetMainGuestsID_Assigned(ByRef DBW As SqlClient.SqlConnection, d1 As Date, d2 As Date) As DataTable
        Try
            Dim sSQL As String
            Dim myOLEDBCommand As New SqlClient.SqlCommand
            Dim myOleDBAdapter As New SqlClient.SqlDataAdapter
            Dim tbl As New DataTable()
            sSQL = "DATA_FOTransactionMini_LoadMainGuest_Assigned"
            myOLEDBCommand.CommandText = sSQL
            myOLEDBCommand.Parameters.AddWithValue("@mvarNgayDau", d1)
            myOLEDBCommand.Parameters.AddWithValue("@mvarNgayCuoi", d2)
            myOLEDBCommand.CommandType = CommandType.StoredProcedure
            myOLEDBCommand.Connection = DBW
            myOleDBAdapter.SelectCommand = myOLEDBCommand
            ' Fill opens the connection itself when it is closed and puts it back to its earlier
            ' state afterwards. Unlike the reader-based methods, this one does not need the caller
            ' to open DBW first.
            myOleDBAdapter.Fill(tbl)
            Return tbl
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Collects the IDs of rows whose Status is 0 or 1, whose StatusAssign is 1 and whose ParentMe
    ''' is 0. It yields False on error.
    ''' </summary>
    Public Shared Function GetIDByStatus_Res_IH(ByRef DBW As SqlClient.SqlConnection, ByRef arrID As ArrayList) As Boolean
        Try
            Dim myOLEDBCommand As New SqlClient.SqlCommand
            Dim sSQL As String
            Dim myOleDBAdapter As New SqlClient.SqlDataAdapter
            sSQL = "SELECT [ID] from DATA_FOTransactRooms where (Status=0 or Status=1) and StatusAssign=1 and ParentMe=0"
            myOLEDBCommand.CommandText = sSQL

            myOLEDBCommand.CommandText = sSQL
            myOLEDBCommand.Connection = DBW
            myOLEDBCommand.CommandType = CommandType.Text
            Dim vReader As SqlClient.SqlDataReader
            Dim nValue As Integer
            vReader = myOLEDBCommand.ExecuteReader
            While vReader.Read
                Try
                    nValue = IIf(Not IsDBNull(vReader(0)), CInt(vReader(0)), 0)
                Catch ex As Exception
                    nValue = 0
                End Try
                If nValue > 0 Then
                    arrID.Add(nValue)
                End If
            End While
            vReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same query text as GetIDByStatus_Res_IH, so for the same data both fill arrID with
    ''' the same IDs.
    ''' </summary>
    Public Shared Function GetIDByStatus_Res_IH_AutoAssigned(ByRef DBW As SqlClient.SqlConnection, ByRef arrID As ArrayList) As Boolean
        Try
            Dim myOLEDBCommand As New SqlClient.SqlCommand
            Dim sSQL As String
            sSQL = "SELECT [ID] from DATA_FOTransactRooms where (Status=0 or Status=1) and StatusAssign=1 and ParentMe=0"
            myOLEDBCommand.CommandText = sSQL
            myOLEDBCommand.Connection = DBW
            myOLEDBCommand.CommandType = CommandType.Text
            Dim vReader As SqlClient.SqlDataReader
            Dim nValue As Integer
            vReader = myOLEDBCommand.ExecuteReader
            While vReader.Read
                Try
                    nValue = IIf(Not IsDBNull(vReader(0)), CInt(vReader(0)), 0)
                Catch ex As Exception
                    nValue = 0
                End Try
                If nValue > 0 Then
                    arrID.Add(nValue)
                End If
            End While
            vReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Collects the IDs of rows whose ParentMe equals nParentMe. Passing 0 matches the rows that
    ''' the two status methods above also require to have ParentMe 0, but here without their Status
    ''' and StatusAssign filters.
    ''' </summary>
    Public Shared Function GetIDByParentMe(ByRef DBW As SqlClient.SqlConnection, nParentMe As Integer, ByRef arrID As ArrayList) As Boolean
        Try
            Dim myOLEDBCommand As New SqlClient.SqlCommand
            Dim sSQL As String
            sSQL = "SELECT [ID] FROM DATA_FOTransactRooms Where ParentMe=" & nParentMe
            myOLEDBCommand.CommandText = sSQL
            myOLEDBCommand.Connection = DBW
            myOLEDBCommand.CommandType = CommandType.Text
            Dim vReader As SqlClient.SqlDataReader
            Dim nValue As Integer
            vReader = myOLEDBCommand.ExecuteReader
            While vReader.Read
                Try
                    nValue = IIf(Not IsDBNull(vReader(0)), CInt(vReader(0)), 0)
                Catch ex As Exception
                    nValue = 0
                End Try
                If nValue > 0 Then
                    arrID.Add(nValue)
                End If
            End While
            vReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Reads the Package column of the row for mvarID over DBWork. ExecuteScalar returns Nothing
    ''' when no row matches and DBNull when the column is null. Both leave the implicit return
    ''' variable at 0, so a missing row, a null value and an error all return 0.
    ''' </summary>
    Public Function GetPackage() As Integer
        Dim strSQL As String
        Dim cm As New SqlClient.SqlCommand
        Try
            strSQL = "SELECT     dbo.DATA_FOTransactRooms.Package  " & _
                    "FROM         dbo.DATA_FOTransactRooms  " & _
                    "WHERE     (dbo.DATA_FOTransactRooms.ID = " & mvarID & ")"
            cm.CommandText = strSQL
            cm.Connection = DBWork
            cm.CommandType = CommandType.Text
            Dim vReader As Object
            vReader = cm.ExecuteScalar()
            If Not (IsDBNull(vReader)) AndAlso Not vReader Is Nothing Then
                GetPackage = CInt(vReader)
            End If
            cm = Nothing
            Return CInt(GetPackage)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same single-value read as GetPackage, for IsNoBKF. CBool turns a true bit or a nonzero
    ''' number into True, while a missing row, a NULL or an error leaves the result False.
    ''' </summary>
    Public Function GetIsNoBKF() As Boolean
        Dim strSQL As String
        Dim cm As New SqlClient.SqlCommand
        Try
            strSQL = "SELECT     dbo.DATA_FOTransactRooms.IsNoBKF  " & _
                    "FROM         dbo.DATA_FOTransactRooms  " & _
                    "WHERE     (dbo.DATA_FOTransactRooms.ID = " & mvarID & ")"
            cm.CommandText = strSQL
            cm.Connection = DBWork
            cm.CommandType = CommandType.Text
            Dim vReader As Object
            vReader = cm.ExecuteScalar()
            If Not (IsDBNull(vReader)) AndAlso Not vReader Is Nothing Then
                GetIsNoBKF = CBool(vReader)
            End If
            cm = Nothing
            Return CBool(GetIsNoBKF)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the scalar from the stored procedure DATA_FOTransactRooms_GetTotalComHSU on the
    ''' connection given. The empty Catch swallows errors without any message, and the result is
    ''' then 0, so a caller cannot tell a failure from a zero total.
    ''' </summary>
    Public Shared Function GetTotalHouseUse_Com(ByRef DB As SqlClient.SqlConnection) As Integer
        Dim strSQL As String
        Dim cm As New SqlClient.SqlCommand
        Try
            strSQL = "DATA_FOTransactRooms_GetTotalComHSU"
            cm.CommandText = strSQL
            cm.Connection = DB
            cm.CommandType = CommandType.StoredProcedure
            Dim vReader As Object
            vReader = cm.ExecuteScalar()
            If Not (IsDBNull(vReader)) AndAlso Not vReader Is Nothing Then
                GetTotalHouseUse_Com = CInt(vReader)
            End If
            cm = Nothing
            Return CInt(GetTotalHouseUse_Com)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Writes the current record into the caller's array by position, slots 0 to 29, so the array
    ''' needs at least 30 elements. A shorter array throws once the first missing slot is reached.
    ''' The slots already written stay filled, the message is shown, and False is returned.
    ''' Consumers depend on these positions, so reordering slots changes what they read.
    ''' </summary>
    Public Function CastToPrintGuestInHouse(ByRef row() As Object) As Boolean
        Try
            ' The room number is printed only for an assigned record or one whose status is
            ' CheckIn or CheckOut. Any other record gets an empty string in slot 0. Or evaluates
            ' all three tests, which is harmless here.
            If mvarStatusAssign = BFOInHouseRoom.TypeStatusAssign.Assigned Or _
                mvarStatus = TypeStatusRoom.CheckIn Or _
                mvarStatus = TypeStatusRoom.CheckOut Then
                row(0) = mvarRoom '0->room
            Else
                row(0) = ""
            End If

            row(1) = mvarRoomType.Trim '1->room type
            row(2) = mvarGuestLastName.Trim '2->last name
            row(3) = mvarGuestFirstName.Trim '3->first name
            row(4) = mvarGuestTitle.Trim '4->title
            ' Slots 5, 10, 12 and 20 to 24 always receive a fixed empty string or 0. Nothing in
            ' this method puts record data in them.
            row(5) = ""
            row(6) = mvarArrivalDate  '6->Arrival Date
            row(7) = mvarDepartureDate  '7->Departure date
            row(8) = mvarCompany '8->Company
            row(9) = mvarAgent '9->Travel Agent
            row(10) = "" '10->Sharer
            row(11) = mvarComments  '11->comments..
            row(12) = ""  '12->Current balance
            row(13) = mvarParentMe  '13->ParentMe
            ' The time-of-call slot always gets BNH_MIN_DATE, not a value from the record.
            row(14) = BNH_MIN_DATE  '14->Time of call  (ngày được tính như là ttdtof trong folio file
            ' Keeps two decimals, for example 100.126 becomes 100.13. By default Math.Round sends
            ' exact halves to the even neighbour.
            row(15) = Math.Round(mvarRate, 2)  '15->rate
            row(16) = mvarRateCode.Trim  '16->rate code
            row(17) = mvarGroupCode '17 ->Tên group có thể kh có .....v.v...

            row(18) = mvarStatusAssign '0 -> UnAssign  1-> Assigned
            row(19) = mvarPackageCodesText
            row(20) = 0
            row(21) = 0
            row(22) = 0
            row(23) = ""
            row(24) = 0
            row(25) = mvarSpecialsCodesText
            ' Slots 26 and 27 repeat the arrival and departure dates already placed in slots 6 and
            ' 7.
            row(26) = mvarArrivalDate
            row(27) = mvarDepartureDate
            row(28) = mvarResSourceName
            row(29) = mvarParent
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the Ten value from DMUC_CHPaymentMethod for the record's PaymentMethod. The LEFT
    ''' OUTER JOIN keeps the room row when no method matches, so Ten comes back NULL. That case, a
    ''' missing room and an error all return the unassigned String, Nothing.
    ''' </summary>
    Public Function GetPaymentMethod() As String
        Dim strSQL As String
        Dim cm As New SqlClient.SqlCommand
        Try
            strSQL = "SELECT     dbo.DMUC_CHPaymentMethod.Ten" & _
                    " FROM         dbo.DATA_FOTransactRooms LEFT OUTER JOIN" & _
                             " dbo.DMUC_CHPaymentMethod ON dbo.DATA_FOTransactRooms.PaymentMethod = dbo.DMUC_CHPaymentMethod.ID" & _
                    " WHERE dbo.DATA_FOTransactRooms.ID =" & mvarID

            cm.CommandText = strSQL
            cm.Connection = DBWork
            cm.CommandType = CommandType.Text
            Dim vReader As Object
            vReader = cm.ExecuteScalar()
            If Not (IsDBNull(vReader)) AndAlso Not vReader Is Nothing Then
                GetPaymentMethod = CStr(vReader)
            End If
            cm = Nothing
            Return CStr(GetPaymentMethod)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks up the same PaymentMethod column, but in DMUC_CHPaymentMethod_Res. The same stored ID
    ''' can therefore give a different Ten here than in GetPaymentMethod, and the null and error
    ''' results are the same.
    ''' </summary>
    Public Function GetPaymentMethod_Res() As String
        Dim strSQL As String
        Dim cm As New SqlClient.SqlCommand
        Try

            strSQL = "SELECT     dbo.DMUC_CHPaymentMethod_Res.Ten" & _
                    " FROM         dbo.DATA_FOTransactRooms LEFT OUTER JOIN" & _
                             " dbo.DMUC_CHPaymentMethod_Res ON dbo.DATA_FOTransactRooms.PaymentMethod = dbo.DMUC_CHPaymentMethod_Res.ID" & _
                    " WHERE dbo.DATA_FOTransactRooms.ID =" & mvarID
            cm.CommandText = strSQL
            cm.Connection = DBWork
            cm.CommandType = CommandType.Text
            Dim vReader As Object
            vReader = cm.ExecuteScalar()
            If Not (IsDBNull(vReader)) AndAlso Not vReader Is Nothing Then
                GetPaymentMethod_Res = CStr(vReader)
            End If
            cm = Nothing
            Return CStr(GetPaymentMethod_Res)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByRoom_Rack(ByRef So As String, dNgay As Date) As Boolean
        Dim strSQL As String
        Dim cm As New SqlClient.SqlCommand
        Try
            strSQL = "DATA_FOTransactionMini_CheckInHouseRack"
            cm.CommandText = strSQL
            cm.Connection = DBWork
            cm.Parameters.AddWithValue("@mvarSo", So)
            cm.Parameters.AddWithValue("@mvarNgay", dNgay)
            cm.CommandType = CommandType.StoredProcedure
            Dim vReader As SqlClient.SqlDataReader
            vReader = cm.ExecuteReader()
            If Not GetObject(vReader) Then Return False
            vReader = Nothing
            cm = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByRoom_Rack(ByRef So As String, dTuNgay As Date, dDenNgay As Date) As Boolean
        Dim strSQL As String
        Dim cm As New SqlClient.SqlCommand
        Try
            strSQL = "DATA_FOTransactionMini_CheckInHouseRack"
            cm.CommandText = strSQL
            cm.Connection = DBWork
            cm.Parameters.AddWithValue("@mvarSo", So)
            cm.Parameters.AddWithValue("@mvarTuNgay", dTuNgay)
            cm.Parameters.AddWithValue("@mvarDenNgay", dDenNgay)
            cm.CommandType = CommandType.StoredProcedure
            Dim vReader As SqlClient.SqlDataReader
            vReader = cm.ExecuteReader()
            If Not GetObject(vReader) Then Return False
            vReader = Nothing
            cm = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Calls DATA_FOTransactionMini_CheckInHousePlan with room So, dNgay and dNgayDi, and loads the
    ''' reader through GetObject. dNgayDi is passed ByRef but only read here, so this method leaves
    ''' the caller's variable as it was.
    ''' </summary>
    Public Function LoadByRoom_Plan(ByRef So As String, dNgay As Date, ByRef dNgayDi As Date) As Boolean
        Dim strSQL As String
        Dim cm As New SqlClient.SqlCommand
        Try
            strSQL = "DATA_FOTransactionMini_CheckInHousePlan"
            cm.CommandText = strSQL
            cm.Connection = DBWork
            cm.Parameters.AddWithValue("@mvarSo", So)
            cm.Parameters.AddWithValue("@mvarNgay", dNgay)
            cm.Parameters.AddWithValue("@mvarNgayDi", dNgayDi)
            cm.CommandType = CommandType.StoredProcedure
            Dim vReader As SqlClient.SqlDataReader
            vReader = cm.ExecuteReader()
            If Not GetObject(vReader) Then Return False
            vReader = Nothing
            cm = Nothing
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
