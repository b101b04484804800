' Loads one in-house room transaction into this object's fields from stored procedures, and
' fetches lists of IDs that belong to a parent transaction. Each instance loader builds a
' stored-procedure command on the DBWork connection, opens a reader and hands it to GetObject. The
' loader returns True only when the command ran and GetObject succeeded. GetObject_AddArrDep maps
' one reader row onto the mvar fields by column position. The Shared helpers use an open
' connection supplied by the caller and append positive IDs, and for one overload rates, to
' ArrayLists the caller owns. An error that reaches a method's outer handler is shown in a message
' box, and the function then returns False.
Imports BLFOPhong
Imports System
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class BFOInHouseMini
    Inherits BLData60.BNHBaseDataClass
#Region "DEFINE VATRIABLE"
#End Region

    ''' <summary>
    ''' Reads at most one row and copies columns 0 through 43 by position, so the query that feeds
    ''' it must keep this exact column order. NULL text becomes an empty string, a NULL number
    ''' becomes 0 and a NULL date becomes BNH_MIN_DATE. When there is no row, every field keeps its
    ''' previous value and the result is still True. The reader is closed on both the success path
    ''' and the error path, so the caller cannot read further result sets from it.
    ''' </summary>
    Private Function GetObject_AddArrDep(ByRef myReader As SqlDataReader) As Boolean
        Try
            If myReader.Read Then
                ' IIf always evaluates both arguments, so GetValue runs even for a NULL column,
                ' where it returns DBNull and that value is discarded. IIf returns Object, so the
                ' value is converted to the field's type on assignment. A value that cannot
                ' convert here throws into the outer Catch, and the method then returns False.
                mvarID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
                mvarParent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
                mvarRoom = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
                mvarRoomType = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
                mvarGuestFirstName = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
                mvarGuestLastName = IIf(myReader.IsDBNull(5), "", myReader.GetValue(5))
                ' For example, a NULL arrival leaves mvarArrivalDate equal to BNH_MIN_DATE, so
                ' callers must test against that constant rather than against Nothing.
                mvarArrivalDate = IIf(myReader.IsDBNull(6), BNH_MIN_DATE, myReader.GetValue(6))
                mvarDepartureDate = IIf(myReader.IsDBNull(7), BNH_MIN_DATE, myReader.GetValue(7))
                mvarStatus = IIf(myReader.IsDBNull(8), 0, myReader.GetValue(8))
                mvarFlagType = IIf(myReader.IsDBNull(9), 0, myReader.GetValue(9))
                mvarCompany = IIf(myReader.IsDBNull(10), "", myReader.GetValue(10))
                mvarAgent = IIf(myReader.IsDBNull(11), "", myReader.GetValue(11))
                mvarComments = IIf(myReader.IsDBNull(12), "", myReader.GetValue(12))

                mvarCompanyID = IIf(myReader.IsDBNull(13), 0, myReader.GetValue(13))
                mvarAgentID = IIf(myReader.IsDBNull(14), 0, myReader.GetValue(14))
                mvarGuestID = IIf(myReader.IsDBNull(15), 0, myReader.GetValue(15))
                mvarParentMe = IIf(myReader.IsDBNull(16), 0, myReader.GetValue(16))
                mvarRate = IIf(myReader.IsDBNull(17), 0, myReader.GetValue(17))
                mvarFloor = IIf(myReader.IsDBNull(18), 0, myReader.GetValue(18))
                mvarRoomID = IIf(myReader.IsDBNull(19), 0, myReader.GetValue(19))
                mvarStatusAssign = IIf(myReader.IsDBNull(20), 0, myReader.GetValue(20))
                mvarCapDo = IIf(myReader.IsDBNull(21), 0, myReader.GetValue(21))
                mvarRateCode = IIf(myReader.IsDBNull(22), "", myReader.GetValue(22))
                mvarGroupCode = IIf(myReader.IsDBNull(23), "", myReader.GetValue(23))

                mvarGuestTitle = IIf(myReader.IsDBNull(24), "", myReader.GetValue(24))
                mvarCity = IIf(myReader.IsDBNull(25), "", myReader.GetValue(25))
                mvarPassport = IIf(myReader.IsDBNull(26), "", myReader.GetValue(26))
                ' Columns 27 onward are read inside their own Try. If the row has fewer columns,
                ' or a value fails to convert, reading stops at that column. Fields already set
                ' keep their values, and the method still returns True.
                Try
                    ' A NULL GUID becomes Guid.Empty rather than a new value, so callers can tell
                    ' that no GUID was stored.
                    mvarGUID = IIf(myReader.IsDBNull(27), Guid.Empty, myReader.GetValue(27))
                    mvarSpecials = IIf(myReader.IsDBNull(28), "", myReader.GetValue(28))
                    mvarPackageCode = IIf(myReader.IsDBNull(29), "", myReader.GetValue(29))
                    mvarPackageName = IIf(myReader.IsDBNull(30), "", myReader.GetValue(30))

                    mvarRoomTypeName = IIf(myReader.IsDBNull(31), "", myReader.GetValue(31))

                    ' A NULL confirmation flag reads as False, so an unset row looks unconfirmed.
                    mvarConfirmed = IIf(myReader.IsDBNull(32), False, myReader.GetValue(32))

                    mvarResTypeName = IIf(myReader.IsDBNull(33), "", myReader.GetValue(33))

                    mvarResSourceCode = IIf(myReader.IsDBNull(34), "", myReader.GetValue(34))
                    mvarResSourceName = IIf(myReader.IsDBNull(35), "", myReader.GetValue(35))
                    mvarResMarketCode = IIf(myReader.IsDBNull(36), "", myReader.GetValue(36))
                    mvarResMarketName = IIf(myReader.IsDBNull(37), "", myReader.GetValue(37))
                    mvarResChanelCode = IIf(myReader.IsDBNull(38), "", myReader.GetValue(38))
                    mvarResChanelName = IIf(myReader.IsDBNull(39), "", myReader.GetValue(39))

                    mvarPackageCodesText = IIf(myReader.IsDBNull(40), "", myReader.GetValue(40))
                    mvarSpecialsCodesText = IIf(myReader.IsDBNull(41), "", myReader.GetValue(41))
                    ' Columns 42 and 43 have a third guard of their own, so a failure here keeps
                    ' everything read through column 41. These fields are separate from
                    ' mvarArrivalDate and mvarDepartureDate, which come from columns 6 and 7.
                    Try
                        mvarArrival = IIf(myReader.IsDBNull(42), BNH_MIN_DATE, myReader.GetValue(42))
                        mvarDeparture = IIf(myReader.IsDBNull(43), BNH_MIN_DATE, myReader.GetValue(43))
                    Catch ex As Exception

                    End Try

                Catch e As Exception

                End Try


            End If
            myReader.Close()
            Return True
        Catch ex As Exception
            myReader.Close()
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadNextArrivalByRoom(ByRef So As String) As Boolean
        Dim strSQL As String
        Dim myReader As SqlDataReader
        Dim myCommand As New SqlCommand
        Try
            strSQL = "DATA_FOTransactionMini_LoadNextArrival"
            myCommand.CommandText = strSQL
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarSo", So)
            myCommand.CommandType = System.Data.CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            ' A False result from GetObject is passed straight back to the caller, so the code
            ' below runs only after a successful read.
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing

            Return True
        Catch ex As Exception
            ' The Catch has no Return, so after the message, which is captioned with Title, the
            ' function returns the default value False.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same flow as LoadNextArrivalByRoom, but it calls a different procedure and also passes
    ''' Status. The enum is bound through AddWithValue exactly as received.
    ''' </summary>
    Public Function LoadByRoom(ByRef So As String, Status As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Dim strSQL As String
        Dim myReader As SqlDataReader
        Dim myCommand As New SqlCommand
        Try
            strSQL = "DATA_FOTransactionMini_LoadMainBySoPhongStatus"
            myCommand.CommandText = strSQL
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarSo", So)
            myCommand.Parameters.AddWithValue("@mvarStatus", Status)
            myCommand.CommandType = System.Data.CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Sends So together with the dArr and dDep dates to the occupied-room procedure. The date
    ''' range is passed as given, and its order is not checked here.
    ''' </summary>
    Public Function LoadByRoom_Occupied(ByRef So As String, dArr As Date, dDep As Date) As Boolean
        Dim strSQL As String
        Dim myReader As SqlDataReader
        Dim myCommand As New SqlCommand
        Try
            strSQL = "DATA_FOTransactionMini_LoadMainBySoPhongStatus_LoadOccupied"
            myCommand.CommandText = strSQL
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarSo", So)
            myCommand.Parameters.AddWithValue("@mvarArr", dArr)
            myCommand.Parameters.AddWithValue("@mvarDep", dDep)
            myCommand.CommandType = System.Data.CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByName(ByRef sFirst As String, ByRef sLastName As String, Status As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Dim strSQL As String
        Dim myReader As SqlDataReader
        Dim myCommand As New SqlCommand
        Try
            strSQL = "DATA_FOTransactionMini_Load_ByName"
            myCommand.CommandText = strSQL
            myCommand.Connection = Me.DBWork
            myCommand.Parameters.AddWithValue("@mvarGuestName", sLastName)
            myCommand.Parameters.AddWithValue("@mvarFistName", sFirst)
            myCommand.Parameters.AddWithValue("@mvarStatus", Status)
            myCommand.CommandType = System.Data.CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            If Not GetObject(myReader) Then Return False
            myReader = Nothing
            myCommand = Nothing

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fills arrID and arrRate in step from the procedure's first two columns. The lists are
    ''' appended to and never cleared, so calling this twice with the same lists accumulates
    ''' entries. It returns True even when no row qualifies, in which case the lists are left
    ''' unchanged.
    ''' </summary>
    Public Overloads Shared Function GetIDRoomTypeByParent(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, ByRef arrID As ArrayList, ByRef arrRate As ArrayList) As Boolean
        Try

            Dim myCommand As New SqlClient.SqlCommand
            Dim myReader As SqlClient.SqlDataReader
            Dim strSQL As String = ""
            strSQL = "DATA_FOTransactRoom_GetRoomTypeByParent"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarParent", nParent)
            myCommand.CommandType = System.Data.CommandType.StoredProcedure
            myReader = myCommand.ExecuteReader()
            Try
                Dim nID As Integer
                Dim Rate As Double
                While myReader.Read()
                    Try
                        ' A conversion failure on a row sets both values to 0, so the row is skipped.
                        nID = IIf(Not IsDBNull(myReader.Item(0)), myReader.Item(0), 0)
                        Rate = IIf(Not IsDBNull(myReader.Item(1)), myReader.Item(1), 0)
                    Catch ex As Exception
                        nID = 0
                        Rate = 0
                    End Try
                    ' ID and rate are added together, so arrID and arrRate line up by index. Rows
                    ' without a positive ID and a non-negative rate are skipped as a pair.
                    If nID > 0 AndAlso Rate >= 0 Then
                        arrID.Add(nID)
                        arrRate.Add(Rate)
                    End If
                End While
            Finally
                ' The Finally closes the reader even when the row loop throws. The exception then
                ' reaches the outer Catch, which shows the message and returns False.
                myReader.Close()
            End Try
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID Room Type", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Uses inline SQL rather than a procedure. It keeps only rows with Status below 3 and ParentMe
    ''' equal to 0, and groups by room type, so each type ID appears once however many rooms share
    ''' it. For example, three qualifying rooms of one type add a single ID.
    ''' </summary>
    Public Overloads Shared Function GetIDRoomTypeByParent(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, ByRef arrID As ArrayList) As Boolean
        Try

            Dim myCommand As New SqlClient.SqlCommand
            Dim myReader As SqlClient.SqlDataReader
            Dim strSQL As String = ""
            strSQL = "SELECT     dbo.DMUC_FOLoaiPhong.ID FROM         dbo.DATA_FOTransactRooms INNER JOIN dbo.DMUC_FOPhong ON dbo.DATA_FOTransactRooms.Room =  dbo.DMUC_FOPhong.ID INNER JOIN
                      dbo.DMUC_FOLoaiPhong ON dbo.DMUC_FOPhong.Loai = dbo.DMUC_FOLoaiPhong.ID
WHERE     (dbo.DATA_FOTransactRooms.Parent = @mvarParent) AND (dbo.DATA_FOTransactRooms.Status < 3) AND (dbo.DATA_FOTransactRooms.ParentMe = 0) GROUP BY dbo.DMUC_FOLoaiPhong.ID"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarParent", nParent)
            myCommand.CommandType = System.Data.CommandType.Text
            myReader = myCommand.ExecuteReader()
            Dim nID As Integer
            While myReader.Read()
                Try
                    ' A NULL or unconvertible ID becomes 0 and is then dropped by the positive
                    ' test on the next statement, so only real IDs reach arrID.
                    nID = IIf(Not IsDBNull(myReader.Item(0)), myReader.Item(0), 0)
                Catch ex As Exception
                    nID = 0
                End Try
                If nID > 0 Then arrID.Add(nID)
            End While
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID Room Type", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Returns the ID of every transaction room whose Parent equals nParent and whose Status equals
    ''' nStatus exactly. CInt sends the enum's underlying integer as the parameter value. Matches
    ''' are appended to arrID without clearing it.
    ''' </summary>
    Public Overloads Shared Function GetIDByParent(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, ByRef arrID As ArrayList, nStatus As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Try

            Dim myCommand As New SqlClient.SqlCommand
            Dim myReader As SqlClient.SqlDataReader
            Dim strSQL As String = "SELECT [ID] FROM DATA_FOTransactRooms Where Parent=@mvarParent AND Status=@mvarStatus"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarParent", nParent)
            myCommand.Parameters.AddWithValue("@mvarStatus", CInt(nStatus))
            myCommand.CommandType = System.Data.CommandType.Text
            myReader = myCommand.ExecuteReader()
            Dim nID As Integer
            While myReader.Read()
                Try
                    ' NULL or failed conversions fall to 0 and are skipped, the same rule used by
                    ' the other ID readers here.
                    nID = IIf(Not IsDBNull(myReader.Item(0)), myReader.Item(0), 0)
                Catch ex As Exception
                    nID = 0
                End Try
                If nID > 0 Then arrID.Add(nID)
            End While
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Matches rooms in either of two statuses in one query. Because the filter is an OR over a
    ''' single row, a row is returned once even when nStatus and nStatus2 are equal.
    ''' </summary>
    Public Overloads Shared Function GetIDByParent(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, ByRef arrID As ArrayList, nStatus As BFOInHouseRoom.TypeStatusRoom, nStatus2 As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Try
            Dim strSQL As String
            Dim myCommand As New SqlClient.SqlCommand
            Dim myReader As SqlClient.SqlDataReader
            strSQL = "SELECT [ID] FROM DATA_FOTransactRooms Where Parent=@mvarParent AND (Status=@mvarStatus or Status =@mvarStatus2)"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarParent", nParent)
            myCommand.Parameters.AddWithValue("@mvarStatus", CInt(nStatus))
            myCommand.Parameters.AddWithValue("@mvarStatus2", CInt(nStatus2))
            myCommand.CommandType = System.Data.CommandType.Text
            myReader = myCommand.ExecuteReader()
            Dim nID As Integer
            While myReader.Read()
                Try
                    ' Each qualifying row adds its ID once, so arrID keeps the reader's row order
                    ' and may already hold entries from earlier calls.
                    nID = IIf(Not IsDBNull(myReader.Item(0)), myReader.Item(0), 0)
                Catch ex As Exception
                    nID = 0
                End Try
                If nID > 0 Then arrID.Add(nID)
            End While
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same query as the two-status GetIDByParent, with ParentMe=0 added. Rows whose ParentMe is
    ''' nonzero are left out, so this list can be shorter than that overload's list for the same
    ''' arguments.
    ''' </summary>
    Public Overloads Shared Function GetIDByParent_RoomsOnly(ByRef DBW As SqlClient.SqlConnection, nParent As Integer, ByRef arrID As ArrayList, nStatus As BFOInHouseRoom.TypeStatusRoom, nStatus2 As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Try
            Dim strSQL As String
            Dim myCommand As New SqlClient.SqlCommand
            Dim myReader As SqlClient.SqlDataReader
            strSQL = "SELECT [ID] FROM DATA_FOTransactRooms Where Parent=@mvarParent AND ParentMe=0 AND (Status=@mvarStatus or Status =@mvarStatus2)"
            myCommand.CommandText = strSQL
            myCommand.Connection = DBW
            myCommand.Parameters.AddWithValue("@mvarParent", nParent)
            myCommand.Parameters.AddWithValue("@mvarStatus", CInt(nStatus))
            myCommand.Parameters.AddWithValue("@mvarStatus2", CInt(nStatus2))
            myCommand.CommandType = System.Data.CommandType.Text
            myReader = myCommand.ExecuteReader()
            Dim nID As Integer
            While myReader.Read()
                Try
                    nID = IIf(Not IsDBNull(myReader.Item(0)), myReader.Item(0), 0)
                Catch ex As Exception
                    nID = 0
                End Try
                ' Only positive IDs are appended. An empty result leaves arrID unchanged, and the
                ' method still returns True.
                If nID > 0 Then arrID.Add(nID)
            End While
            myReader.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Get ID InHouse Rooms", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
