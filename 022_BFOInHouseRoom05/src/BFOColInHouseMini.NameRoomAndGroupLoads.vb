Imports System.Windows.Forms
Imports BLData60.BNHDataAccess
Imports System.Data.SqlClient
Imports BLData60.BNHBaseDataInterface
Imports IxdaLio.BHMDefineFO
Partial Public Class BFOColInHouseMini
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Every loader in this class follows the same steps. It calls one stored procedure on DBWork
    ''' and buffers the rows. It then turns each row into a BFOInHouseMini through GetObject and
    ''' adds it. DBWork must already be open, because ExecuteReader on a closed connection throws
    ''' and the Catch handles it.
    ''' </summary>
    Public Function LoadLikeGuestName(ByRef GuestName As String) As Boolean
        ' The Try also covers building the command, so every failure takes the same path: a
        ' missing connection, a procedure name the server does not know, or a parameter the
        ' procedure does not declare. Each one ends in the Catch and a False result, and none of
        ' them reaches the caller as an exception.
        Try
            ' This uses the same procedure as the status overloads but sends no @mvarStatus. The
            ' call works only if the procedure declares a default for that parameter; otherwise
            ' the error goes to the message box.
            Dim mvarStoreName As String = "DATA_FOTransactionMini_Load_LikeGuestName"
            ' The command is created fresh on each call and no timeout is set, so the SqlCommand
            ' default of 30 seconds applies. A procedure that runs longer raises a SqlException,
            ' which the Catch below shows as a message.
            Dim mySqlcmd As New SqlClient.SqlCommand

            ' CommandText holds only the bare procedure name with no schema. The server resolves
            ' it against the connection's current database and the login's default schema.
            mySqlcmd.CommandText = mvarStoreName
            ' DBWork is the one connection that every loader in this class uses. If it is Nothing,
            ' ExecuteReader throws an InvalidOperationException, which is reported like any other
            ' failure.
            mySqlcmd.Connection = DBWork
            ' If GuestName is Nothing, ADO.NET treats the parameter as not supplied rather than as
            ' SQL NULL. The call then fails unless the procedure gives the parameter a default.
            mySqlcmd.Parameters.AddWithValue("@mvarGuestName", GuestName)
            ' Setting CommandType after the parameters is fine, because nothing is sent to the
            ' server until ExecuteReader runs. Without StoredProcedure the name would be sent as
            ' plain text, and the parameters would not reach the procedure as its arguments.
            mySqlcmd.CommandType = CommandType.StoredProcedure
            ' The Using block disposes the reader whenever control leaves the block, including
            ' when an exception leaves it. The explicit Close inside the block means the later
            ' disposal has nothing left to do.
            Using myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            ' The list holds one Object array per row, in the order the procedure returns the
            ' rows. That order becomes the order in which items are added to the collection.
            Dim mArr As New ArrayList
            While myReader.Read
                ' A new array is needed for every row. GetValues fills the array it is given, so
                ' reusing one array would leave every list entry pointing at the last row read.
                ' The bound is FieldCount - 1 because VB arrays include their upper bound, so 12
                ' columns give arr(11), which has 12 slots.
                Dim arr(myReader.FieldCount - 1) As Object
                ' GetValues copies the values in column order and stores SQL NULL as DBNull.Value,
                ' not as Nothing, so GetObject sees DBNull for empty columns. For a row with 12
                ' columns it fills slots 0 through 11 and returns 12.
                myReader.GetValues(arr)
                ' Only the reference to the array is appended, so the list grows by exactly one
                ' entry per row read.
                mArr.Add(arr)
                ' Setting arr to Nothing clears only the local variable. The list still refers to
                ' the array, so the row's values are kept.
                arr = Nothing
            End While
            ' All rows are copied out and the reader is closed before any object is built. This
            ' way the connection has no open reader while GetObject and Add run.
            myReader.Close()
            ' vOBJ starts as Nothing. Add receives whatever vOBJ holds after GetObject returns, so
            ' GetObject is where row values become an object in every loader of this class.
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            ' Items are added to whatever the collection already holds, because nothing is cleared
            ' first. If GetObject or Add throws partway through, the rows added so far stay in the
            ' collection and the function returns False.
            For Each vITEM In mArr
                ' vITEM is an Object array that carries values only, with no column names, so
                ' GetObject can map them only by position. Every loader here feeds the same
                ' GetObject, so every procedure they call has to return its columns in the same
                ' order.
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                ' Resetting vOBJ means each pass starts from Nothing. GetObject is therefore never
                ' handed the object that was just placed in the collection.
                vOBJ = Nothing
            Next
            End Using
            ' The function returns True only after every row has been added. An empty result set
            ' adds nothing and still returns True. Any exception leaves the return value at the
            ' Boolean default of False.
            LoadLikeGuestName = True
        Catch ex As Exception
            ' Only the message text reaches the user and the exception is not rethrown. Callers
            ' must check the return value to know whether the load failed.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' This uses the same procedure and parameters as the LoadLikeGuestName overload that takes a
    ''' status. Only the function name that receives True differs.
    ''' </summary>
    Public Function LoadLikeGuestName1(ByRef GuestName As String, ByRef Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        ' Both arguments are ByRef, but neither is assigned here, so the caller's variables come
        ' back unchanged. ByRef only decides what callers may pass; an expression passed as an
        ' argument goes through a temporary.
        Try
            Dim mvarStoreName As String = "DATA_FOTransactionMini_Load_LikeGuestName"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            mySqlcmd.Parameters.AddWithValue("@mvarGuestName", GuestName)
            ' Status is an enum, so AddWithValue sends its underlying numeric value, not its name.
            mySqlcmd.Parameters.AddWithValue("@mvarStatus", Status)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            ' ExecuteReader returns the first result set only. Any further result sets the
            ' procedure produces are never read, because NextResult is not called.
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikeGuestName1 = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeGuestName(ByRef GuestName As String, ByRef Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            Dim mvarStoreName As String = "DATA_FOTransactionMini_Load_LikeGuestName"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            mySqlcmd.Parameters.AddWithValue("@mvarGuestName", GuestName)
            ' AddWithValue sends the enum's underlying integer value. A Status value that matches
            ' no declared member of TypeStatusRoom is still sent, as that number, and the
            ' procedure decides what it matches.
            mySqlcmd.Parameters.AddWithValue("@mvarStatus", Status)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikeGuestName = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeFistName(ByRef FistName As String) As Boolean
        Try
            ' Unlike the overload that follows, this calls the procedure without @mvarStatus, so
            ' the procedure must supply a default for it.
            Dim mvarStoreName As String = "DATA_FOTransactionMini_Load_LikeFisrtName"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            ' AddWithValue infers NVarChar from a String and sizes the parameter from the value,
            ' so no length check happens here. Text longer than the procedure's declared parameter
            ' is cut to that length by the server without an error.
            mySqlcmd.Parameters.AddWithValue("@mvarFistName", FistName)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikeFistName = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeFistName(ByRef FistName As String, ByRef Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            Dim mvarStoreName As String = "DATA_FOTransactionMini_Load_LikeFisrtName"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            mySqlcmd.Parameters.AddWithValue("@mvarFistName", FistName)
            ' This is the one difference from the one-argument LoadLikeFistName: @mvarStatus is
            ' sent explicitly instead of coming from the procedure's default.
            mySqlcmd.Parameters.AddWithValue("@mvarStatus", Status)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikeFistName = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeName(ByRef GuestName As String, ByRef FistName As String) As Boolean
        Try
            ' This shares its procedure with the three-argument LoadLikeName and leaves out
            ' @mvarStatus, so it depends on the procedure's default for that parameter.
            Dim mvarStoreName As String = "DATA_FOTransactionMini_Load_LikeName"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            ' The guest name and the first name go to separate parameters. Whether a row must
            ' match one or both of them is decided inside the procedure, not here.
            mySqlcmd.Parameters.AddWithValue("@mvarGuestName", GuestName)
            mySqlcmd.Parameters.AddWithValue("@mvarFistName", FistName)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikeName = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeName_NOSTATUS(ByRef GuestName As String, ByRef FistName As String) As Boolean
        Try
            ' This sends the same two parameters as the two-argument LoadLikeName but calls a
            ' different procedure, so any difference in the rows returned comes from the procedure
            ' alone.
            Dim mvarStoreName As String = "DATA_FOTransactionMini_Load_LikeName_NOSTATUS"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            mySqlcmd.Parameters.AddWithValue("@mvarGuestName", GuestName)
            mySqlcmd.Parameters.AddWithValue("@mvarFistName", FistName)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikeName_NOSTATUS = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadLikeName_NOSTATUS_AND(ByRef GuestName As String, ByRef FistName As String) As Boolean
        Try
            ' The only difference from LoadLikeName_NOSTATUS is the procedure name. The parameter
            ' list and the row handling are the same.
            Dim mvarStoreName As String = "DATA_FOTransactionMini_Load_LikeName_NOSTATUS_AND"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            mySqlcmd.Parameters.AddWithValue("@mvarGuestName", GuestName)
            mySqlcmd.Parameters.AddWithValue("@mvarFistName", FistName)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikeName_NOSTATUS_AND = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeName(ByRef GuestName As String, ByRef FistName As String, ByRef Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            Dim mvarStoreName As String = "DATA_FOTransactionMini_Load_LikeName"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            mySqlcmd.Parameters.AddWithValue("@mvarGuestName", GuestName)
            mySqlcmd.Parameters.AddWithValue("@mvarFistName", FistName)
            mySqlcmd.Parameters.AddWithValue("@mvarStatus", Status)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikeName = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByRoom(ByRef So As String, ByVal Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            ' LoadLikeRoom sends the same @mvarSo and @mvarStatus to the LoadLike procedure, so
            ' the two methods differ only in the query run on the server. So is ByRef and Status
            ' is ByVal, and neither one is changed here.
            Dim mvarStoreName As String = "DATA_FOTransactionMini_LoadBySoPhongStatus"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            mySqlcmd.Parameters.AddWithValue("@mvarSo", So)
            mySqlcmd.Parameters.AddWithValue("@mvarStatus", Status)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)

                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadByRoom = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeRoom(ByRef So As String, ByVal Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            ' Status is ByVal in this method and ByRef in the name loaders. Neither kind is
            ' assigned in any loader, so this affects only what callers may pass, not the rows
            ' returned.
            Dim mvarStoreName As String = "DATA_FOTransactionMini_LoadLikeSoPhongStatus"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            mySqlcmd.Parameters.AddWithValue("@mvarSo", So)
            mySqlcmd.Parameters.AddWithValue("@mvarStatus", Status)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)

                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikeRoom = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' bIncluedSharedGuest is Optional, and VB copies an optional default into each call site when
    ''' that caller is compiled. Changing the default here therefore affects callers only after they
    ''' are rebuilt.
    ''' </summary>
    Public Function LoadByHSKP_RoomAttendant(ByVal dNgayThang As DateTime, Optional ByVal bIncluedSharedGuest As Boolean = False) As Boolean
        Try
            Dim mvarStoreName As String = "DATA_FOTransactionMini_LoadHSKP_Attendant"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            ' AddWithValue maps a DateTime to SQL datetime. A value below that type's lower bound,
            ' such as DateTime.MinValue, raises an error that is caught and shown.
            mySqlcmd.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            ' The flag is inverted when sent. Including shared guests sends @mvarIsMain = 0, and
            ' the default of False sends 1.
            Dim iMain As Integer = 0
            ' One of the two branches always overwrites the starting value of 0, so that starting
            ' value never reaches the server.
            If bIncluedSharedGuest Then
                iMain = 0
            Else
                iMain = 1
            End If
            ' iMain is an Integer, so AddWithValue sends it as SQL int, not bit. The procedure
            ' receives 0 or 1 as a number.
            mySqlcmd.Parameters.AddWithValue("@mvarIsMain", iMain)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            ' No status is sent by this loader, so the only inputs to the procedure are the date
            ' and the main flag.
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadByHSKP_RoomAttendant = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeGroupCode(ByRef sGroupCode As String, ByVal Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            Dim mvarStoreName As String = "DATA_FOTransactionMini_LoadLikeGroupCodeStatus"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            ' The group code is sent as given, with no trimming or wildcard added here. Any
            ' partial matching is done inside DATA_FOTransactionMini_LoadLikeGroupCodeStatus.
            mySqlcmd.Parameters.AddWithValue("@mvarGroupCode", sGroupCode)
            mySqlcmd.Parameters.AddWithValue("@mvarStatus", Status)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikeGroupCode = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadLikePassport(ByRef sPassport As String, ByVal Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            ' The method name says Like, but the procedure called is LoadByPassportStatus. The
            ' kind of match made on the passport text is whatever that procedure does with it.
            Dim mvarStoreName As String = "DATA_FOTransactionMini_LoadByPassportStatus"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            ' The passport text is bound to @mvarGroupCode. This name has to match the parameter
            ' the procedure declares.
            mySqlcmd.Parameters.AddWithValue("@mvarGroupCode", sPassport)
            mySqlcmd.Parameters.AddWithValue("@mvarStatus", Status)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadLikePassport = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByGroupCode(ByRef sGroupCode As String, ByVal Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Try
            ' This sends the same two parameters, under the same names, as LoadLikeGroupCode. The
            ' two methods differ only in which procedure they call.
            Dim mvarStoreName As String = "DATA_FOTransactionMini_LoadByGroupCodeStatus"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            mySqlcmd.Parameters.AddWithValue("@mvarGroupCode", sGroupCode)
            mySqlcmd.Parameters.AddWithValue("@mvarStatus", Status)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            LoadByGroupCode = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Like the other loaders, a failure shows the error message, the caller sees False, and
    ''' any rows added before the error stay in the collection.
    ''' </summary>
    Public Function LoadByGroupCode(ByRef sGroupCode As String, ByVal Status As BFOInHouseMini.TypeStatusRoom, ByVal UserID As Integer) As Boolean
        Try
            ' UserID is a ByVal Integer, so it can never be Nothing and is always sent as an int
            ' value alongside the group code and status.
            Dim mvarStoreName As String = "DATA_FOTransactionMini_LoadByGroupCodeStatus_UserID"
            Dim mySqlcmd As New SqlClient.SqlCommand

            mySqlcmd.CommandText = mvarStoreName
            mySqlcmd.Connection = DBWork
            mySqlcmd.Parameters.AddWithValue("@mvarGroupCode", sGroupCode)
            mySqlcmd.Parameters.AddWithValue("@mvarStatus", Status)
            ' The parameter name is sent exactly as written, @mvarUSerID, and the procedure must
            ' declare a parameter it matches.
            mySqlcmd.Parameters.AddWithValue("@mvarUSerID", UserID)
            mySqlcmd.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = mySqlcmd.ExecuteReader
            Dim mArr As New ArrayList
            While myReader.Read
                Dim arr(myReader.FieldCount - 1) As Object
                myReader.GetValues(arr)
                mArr.Add(arr)
                arr = Nothing
            End While
            myReader.Close()
            Dim vOBJ As BFOInHouseMini
            Dim vITEM As Object
            For Each vITEM In mArr
                GetObject(vOBJ, vITEM)
                Add(vOBJ)
                vOBJ = Nothing
            Next
            ' True is reached only after the last row has been added. Nothing is cleared between
            ' calls, so repeated calls on one collection, for example one per group code, append
            ' their rows in call order.
            LoadByGroupCode = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
