' Fills this collection of BFOInHouseMini records from stored procedures on the DBWork connection,
' each loader filtering by a different key such as group code, source, market, passport, phone,
' birth date, room number or status, some with date, company and agent bounds. Each method that
' queries follows the same path: it builds a stored-procedure command, reads every row into an
' object array held in an ArrayList, closes the reader, then turns each array into a record with
' getObject and passes it to Add. Nothing in these loaders clears the collection first, so a
' second call adds its rows beside those already held. Errors are caught inside each method:
' LoadByGroupCode_ForOTA returns False quietly, and the others show the message in a box captioned
' Title and end with the Boolean default, False. Two helpers only read items already loaded, one
' joining names and one finding a room by number. Option Compare Text makes this file's string =
' comparisons case-insensitive.
Option Compare Text
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BLFOPhong.BFOPhong
Partial Public Class BFOColInHouseMini
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' Loads by group code, status and user ID. It is the one loader that shows no message on
    ''' failure: any exception makes it return False, so the caller has to check the result to
    ''' notice. sGroupCode is ByRef but is only read.
    ''' </summary>
    Public Function LoadByGroupCode_ForOTA(ByRef sGroupCode As String, ByVal Status As BFOInHouseMini.TypeStatusRoom, ByVal UserID As Integer) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadByGroupCodeStatus_UserID"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            ' With CommandType set to StoredProcedure, parameters are matched by name, so the
            ' order of these AddWithValue calls does not matter.
            myCMD.Parameters.AddWithValue("@mvarGroupCode", sGroupCode)
            ' The enum is sent as its value, and AddWithValue types the parameter from the enum's
            ' underlying numeric type.
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            myCMD.Parameters.AddWithValue("@mvarUSerID", UserID)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            ' ExecuteReader needs DBWork to be open already; nothing here opens or closes the
            ' connection itself.
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ' ReDim without Preserve allocates a new array for every row, so each ArrayList
                ' entry keeps its own values instead of every entry sharing the last row's. Its
                ' length is FieldCount, so GetValues copies all columns, with NULL columns
                ' arriving as DBNull.Value.
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            ' All rows are buffered before any record is built, so the reader is closed and the
            ' shared connection has no open reader while getObject and Add run.
            myData.Close()
            For Each myItem In myArr
                ' myObj is Nothing on entry for every row here; the value handed to Add is
                ' whatever getObject leaves in it, and it is reset to Nothing afterwards so the
                ' next row starts the same way.
                getObject(myObj, myItem)

                Me.Add(myObj)
                myObj = Nothing
            Next
            ' True means the query ran and every row was added; with zero rows the loop does
            ' nothing and True is still returned.
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Loads by source ID and status, optionally bounded by an arrival date range. Omitted dates
    ''' are sent as BNH_MIN_DATE unchanged; how that value is read is left to the procedure.
    ''' </summary>
    Public Function LoadBySource(nIDSource As Integer, Status As BFOInHouseMini.TypeStatusRoom, Optional dArrFrom As Date = BNH_MIN_DATE, Optional dArrTo As Date = BNH_MIN_DATE) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadBySourceStatus"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarIDSource", nIDSource)
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            ' The arrival bounds go straight through; nothing here checks that dArrFrom comes
            ' before dArrTo.
            myCMD.Parameters.AddWithValue("@mvarArrFrom", dArrFrom)
            myCMD.Parameters.AddWithValue("@mvarArrTo", dArrTo)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            For Each myItem In myArr
                getObject(myObj, myItem)

                Me.Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Same pattern and same optional arrival range as LoadBySource, filtering on market ID instead
    ''' of source ID.
    ''' </summary>
    Public Function LoadByMarket(nIDMarket As Integer, Status As BFOInHouseMini.TypeStatusRoom, Optional dArrFrom As Date = BNH_MIN_DATE, Optional dArrTo As Date = BNH_MIN_DATE) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadByMarketStatus"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarIDMarket", nIDMarket)
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            myCMD.Parameters.AddWithValue("@mvarArrFrom", dArrFrom)
            myCMD.Parameters.AddWithValue("@mvarArrTo", dArrTo)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            For Each myItem In myArr
                getObject(myObj, myItem)

                Me.Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Loads by passport and status. sPassport is ByRef but never assigned, so the caller's
    ''' variable is left as it was.
    ''' </summary>
    Public Function LoadByPassport(ByRef sPassport As String, Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadByPassportStatus"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarPassport", sPassport)
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            For Each myItem In myArr
                getObject(myObj, myItem)

                Me.Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Loads by phone and status; the string goes to the procedure untouched, so any trimming or
    ''' formatting of the number is up to the caller or the procedure.
    ''' </summary>
    Public Function LoadByPhone(ByRef sPhone As String, Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadByPhoneStatus"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarPhone", sPhone)
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            For Each myItem In myArr
                getObject(myObj, myItem)

                Me.Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Loads by birth date and status. The whole Date value, time part included, is sent as given.
    ''' </summary>
    Public Function LoadByBirthDay(ByRef dBirth As Date, Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadByBirthDayStatus"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarBirthDay", dBirth)
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            For Each myItem In myArr
                getObject(myObj, myItem)

                Me.Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Loads by room number and status, bounded by arrival and departure ranges plus company and
    ''' agent IDs. All eight arguments are required and every one is sent; the ByRef ones are only
    ''' read, never written back.
    ''' </summary>
    Public Function LoadByRoom(ByRef So As String, Status As BFOInHouseMini.TypeStatusRoom, ByRef ArrFrom As Date, ByRef ArrTo As Date, ByRef DepFrom As Date, ByRef DepTo As Date, ByRef ComID As Integer, ByRef AgentID As Integer) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadBySoPhongStatus"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarSo", So)
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            myCMD.Parameters.AddWithValue("@mvarCom", ComID)
            myCMD.Parameters.AddWithValue("@mvarAgent", AgentID)
            myCMD.Parameters.AddWithValue("@mvarArrFrom", ArrFrom)
            myCMD.Parameters.AddWithValue("@mvarArrTo", ArrTo)
            myCMD.Parameters.AddWithValue("@mvarDepFrom", DepFrom)
            myCMD.Parameters.AddWithValue("@mvarDepTo", DepTo)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            For Each myItem In myArr
                getObject(myObj, myItem)

                Me.Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' One of three LoadByStatus overloads, told apart by their parameter lists. This one takes the
    ''' same filters as LoadByRoom except the room number, and calls the _Collection procedure.
    ''' </summary>
    Public Function LoadByStatus(Status As BFOInHouseMini.TypeStatusRoom, ByRef ArrFrom As Date, ByRef ArrTo As Date, ByRef DepFrom As Date, ByRef DepTo As Date, ByRef ComID As Integer, ByRef AgentID As Integer) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadByStatus_Collection"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            myCMD.Parameters.AddWithValue("@mvarCom", ComID)
            myCMD.Parameters.AddWithValue("@mvarAgent", AgentID)
            myCMD.Parameters.AddWithValue("@mvarArrFrom", ArrFrom)
            myCMD.Parameters.AddWithValue("@mvarArrTo", ArrTo)
            myCMD.Parameters.AddWithValue("@mvarDepFrom", DepFrom)
            myCMD.Parameters.AddWithValue("@mvarDepTo", DepTo)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            For Each myItem In myArr
                getObject(myObj, myItem)

                Me.Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Two-date overload: status plus an arrival range only, through the _Arrival procedure. A call
    ''' passing just a status binds to the overload with the optional ProgressBar, not this one.
    ''' </summary>
    Public Function LoadByStatus(Status As BFOInHouseMini.TypeStatusRoom, ByRef ArrFrom As Date, ByRef ArrTo As Date) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadByStatus_Arrival"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            myCMD.Parameters.AddWithValue("@mvarArrFrom", ArrFrom)
            myCMD.Parameters.AddWithValue("@mvarArrTo", ArrTo)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            For Each myItem In myArr
                getObject(myObj, myItem)

                Me.Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Joins FullName_VNM of every item already in the collection, separated by vbCr; it runs no
    ''' query, so it lists only what a loader such as LoadSharedByRoom has added. Two items named A
    ''' and B give "A" &amp; vbCr &amp; "B". On an exception it shows the message and returns
    ''' Nothing.
    ''' </summary>
    Public Function LoadSharedByRoom_GetInfo() As String
        Try
            Dim strInfo As String = ""
            For Each obj As BFOInHouseMini In Me
                strInfo &= obj.FullName_VNM & vbCr
            Next
            ' The loop leaves one trailing vbCr, which this call drops. With no items the length
            ' passed is 0, so an empty string is returned.
            Return strInfo.Substring(0, Math.Max(strInfo.Length - 1, 0))
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Loads the rows for a room number and status through the shared-room procedure; which rows
    ''' count as shared is decided by that procedure.
    ''' </summary>
    Public Function LoadSharedByRoom(ByRef So As String, Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadSharedBySoPhongStatus"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarSo", So)
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            For Each myItem In myArr
                getObject(myObj, myItem)

                Me.Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Returns the first item whose Room equals So once both are trimmed and upper-cased, so " 101
    ''' " matches "101". With no match the loop ends and the function returns Nothing. A Nothing So
    ''' or Room makes Trim throw; the exception is caught, shown, and Nothing is returned.
    ''' </summary>
    Public Function TimPhongTheoSo(So As String) As BFOInHouseMini
        Try
            For Each ite As BFOInHouseMini In Me
                If ite.Room.Trim.ToUpper = So.Trim.ToUpper Then
                    Return ite
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Status-only overload that can drive a ProgressBar: the bar is shown, sized to the buffered
    ''' row count, stepped once per record and hidden after the loop. With no bar passed, all of
    ''' that is skipped and it behaves like the other loaders.
    ''' </summary>
    Public Function LoadByStatus(Status As BFOInHouseMini.TypeStatusRoom, Optional ByRef prg As System.Windows.Forms.ProgressBar = Nothing) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadByStatus"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            myCMD.Parameters.AddWithValue("@mvarStatus", Status)
            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            ' myObj starts as a new instance here, so getObject receives that instance for the
            ' first row only; after the first Add it is set to Nothing, as in the other loaders.
            Dim myObj As New BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            If prg IsNot Nothing Then
                prg.Visible = True
                ' Maximum is set only after every row is read, so the bar counts records built,
                ' not rows fetched. With 5 rows it goes from 0 to 5, one step per record, and
                ' never passes Maximum; with no rows both stay at 0.
                prg.Maximum = myArr.Count
                prg.Value = 0
            End If
            For Each myItem In myArr
                getObject(myObj, myItem)
                If prg IsNot Nothing Then
                    prg.Value += 1
                End If
                Me.Add(myObj)
                myObj = Nothing
            Next
            If prg IsNot Nothing Then
                prg.Value += 0
                ' The bar is hidden only when the loop finishes; an exception before this point
                ' jumps to the Catch, and the bar keeps the visibility set above.
                prg.Visible = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    Public Function LoadByStatus_StatusAssign_ArrivalDate(Status As BFOInHouseMini.TypeStatusRoom,
                                             StatusAssign As BFOInHouseRoom.TypeStatusAssign,
                                             d1 As Date, d2 As Date,
                                             Optional nParentMe As Integer = 0,
                                             Optional ByRef prg As System.Windows.Forms.ProgressBar = Nothing) As Boolean
        Try
            Dim sql As String
            Dim myCMD As New SqlClient.SqlCommand
            sql = "DATA_FOTransactionMini_LoadByStatus_StatusAssign_Arrival"
            myCMD.CommandText = sql
            myCMD.Connection = DBWork
            ' These parameter names lack the mvar prefix used elsewhere in the file; because
            ' stored-procedure parameters bind by name, they have to match this procedure's own
            ' names exactly.
            myCMD.Parameters.AddWithValue("@dNgayDau", d1)
            myCMD.Parameters.AddWithValue("@NgayCuoi", d2)
            myCMD.Parameters.AddWithValue("@Status", Status)
            myCMD.Parameters.AddWithValue("@StatusAssign", StatusAssign)
            myCMD.Parameters.AddWithValue("@ParentMe", nParentMe)

            myCMD.CommandType = CommandType.StoredProcedure

            Dim myData As SqlClient.SqlDataReader
            myData = myCMD.ExecuteReader()
            Dim myArr As New ArrayList
            Dim myObj As New BFOInHouseMini
            Dim myItem As Object
            Dim myValues() As Object
            While myData.Read
                ReDim myValues(myData.FieldCount - 1)
                myData.GetValues(myValues)
                myArr.Add(myValues)
                myValues = Nothing
            End While
            myData.Close()
            If prg IsNot Nothing Then
                prg.Visible = True
                prg.Maximum = myArr.Count
                prg.Value = 0
            End If
            For Each myItem In myArr
                getObject(myObj, myItem)
                If prg IsNot Nothing Then
                    prg.Value += 1
                End If
                Me.Add(myObj)
                myObj = Nothing
            Next
            If prg IsNot Nothing Then
                prg.Value += 0
                prg.Visible = False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

End Class
