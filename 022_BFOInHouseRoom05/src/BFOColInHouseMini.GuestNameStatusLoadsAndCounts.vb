' Fills this collection with in-house transaction rows from SQL Server stored procedures, and
' counts the loaded entries by company or agent. Each load method sends a name pattern and a room
' status, plus optional arrival or departure date ranges, company or agent, over the shared DBWork
' connection. It copies every result row into an ArrayList, closes the reader, then turns each
' buffered row into a BFOInHouseMini through GetObject and appends it with Me.Add. None of the
' load methods clear the collection first, so repeated calls accumulate entries. Errors are shown
' in a message box and reported as a False return or a partial count, never rethrown.
Imports BLData60
Imports System.Data.SqlClient
Imports System.Windows.Forms
Partial Public Class BFOColInHouseMini
    Inherits BNHBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' Loads by guest name and status only, appending the matches to this collection; returns True
    ''' only when every row has been read and added.
    ''' </summary>
    Public Function LoadLikeGuestNameAndStatus(ByRef GuestName As String, ByRef Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Dim bResult As Boolean
        Dim mSQLString As String
        Dim mSqlCommand As New SqlCommand
        Dim mSqlDataReader As SqlDataReader
        Dim objBFOInHouse As BFOInHouseMini
        Dim mArrList As ArrayList
        Dim objTmp As Object
        Dim objArr() As Object
        Dim iEnumerator As IEnumerator
        Try
            ' The same procedure serves every guest-name overload; each overload sends only the
            ' parameters it adds, so the procedure receives only the filters that overload
            ' supplies.
            mSQLString = "DATA_FOTransactionMini_Load_LikeGuestName"
            With mSqlCommand
                .CommandText = mSQLString
                .Connection = Me.DBWork
                .Parameters.AddWithValue("@mvarGuestName", GuestName)
                .Parameters.AddWithValue("@mvarStatus", Status)
                .CommandType = CommandType.StoredProcedure
                ' DBWork must already be open when this runs, since ExecuteReader does not open
                ' the connection and would throw, landing in the Catch with a False return.
                mSqlDataReader = .ExecuteReader
            End With
            mArrList = New ArrayList
            Do While mSqlDataReader.Read
                ' Sized per row from FieldCount; for a 12-column result ReDim gives indexes 0 to
                ' 11, so GetValues fills all 12 values into a fresh array.
                ReDim objArr(mSqlDataReader.FieldCount - 1)
                mSqlDataReader.GetValues(objArr)
                mArrList.Add(objArr)
                ' GetValues has copied the row into its own array, so each ArrayList entry keeps
                ' its own array and later rows do not overwrite earlier ones.
                objArr = Nothing
            Loop
            ' Closed before any conversion, so DBWork has no open reader while GetObject and Add
            ' run; SqlClient allows only one open reader per connection unless multiple active
            ' result sets are enabled.
            mSqlDataReader.Close()
            'loading object out of the arraylist
            iEnumerator = mArrList.GetEnumerator()
            Do While iEnumerator.MoveNext
                objTmp = iEnumerator.Current()
                ' The row array goes to GetObject together with objBFOInHouse, and whatever object
                ' that variable then holds is appended to the collection.
                Call GetObject(objBFOInHouse, objTmp)
                Me.Add(objBFOInHouse)
                ' Reset so that each row starts from Nothing instead of carrying over the previous
                ' row's object.
                objBFOInHouse = Nothing
            Loop

            ' Reached only when reading and adding finished without an exception; if GetObject or
            ' Add fails partway, rows already added stay in the collection while the method
            ' returns False.
            bResult = True
        Catch ex As Exception
            ' Closes the reader only if the failure happened while it was still open, for example
            ' during Read; after the normal Close, IsClosed is True and this is skipped.
            If mSqlDataReader IsNot Nothing AndAlso Not mSqlDataReader.IsClosed Then mSqlDataReader.Close()
            ' The error is only displayed, using the collection's Title as the caption, so callers
            ' must check the Boolean result to detect failure.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' Full-filter overload: sends name, status, company, agent and both date ranges in a single
    ''' call to the same procedure as the two-argument version.
    ''' </summary>
    Public Function LoadLikeGuestNameAndStatus(ByRef GuestName As String, ByRef Status As BFOInHouseMini.TypeStatusRoom, ByRef ArrFrom As Date, ByRef ArrTo As Date, ByRef DepFrom As Date, ByRef DepTo As Date, ByRef ComID As Integer, ByRef AgentID As Integer) As Boolean
        Dim bResult As Boolean
        Dim mSQLString As String
        Dim mSqlCommand As New SqlCommand
        Dim mSqlDataReader As SqlDataReader
        Dim objBFOInHouse As BFOInHouseMini
        Dim mArrList As ArrayList
        Dim objTmp As Object
        Dim objArr() As Object
        Dim iEnumerator As IEnumerator
        Try
            mSQLString = "DATA_FOTransactionMini_Load_LikeGuestName"
            With mSqlCommand
                .CommandText = mSQLString
                .Connection = Me.DBWork
                .Parameters.AddWithValue("@mvarGuestName", GuestName)
                .Parameters.AddWithValue("@mvarStatus", Status)
                ' Parameters are bound by name for a stored procedure, so the order of these
                ' AddWithValue calls does not matter, only the names.
                .Parameters.AddWithValue("@mvarCom", ComID)
                .Parameters.AddWithValue("@mvarAgent", AgentID)
                ' AddWithValue infers the SQL type from the .NET value, so these Date arguments go
                ' out as date-time parameters.
                .Parameters.AddWithValue("@mvarArrFrom", ArrFrom)
                .Parameters.AddWithValue("@mvarArrTo", ArrTo)
                .Parameters.AddWithValue("@mvarDepFrom", DepFrom)
                .Parameters.AddWithValue("@mvarDepTo", DepTo)

                .CommandType = CommandType.StoredProcedure
                mSqlDataReader = .ExecuteReader
            End With
            mArrList = New ArrayList
            Do While mSqlDataReader.Read
                ReDim objArr(mSqlDataReader.FieldCount - 1)
                mSqlDataReader.GetValues(objArr)
                mArrList.Add(objArr)
                objArr = Nothing
            Loop
            mSqlDataReader.Close()
            'loading object out of the arraylist
            iEnumerator = mArrList.GetEnumerator()
            Do While iEnumerator.MoveNext
                objTmp = iEnumerator.Current()
                Call GetObject(objBFOInHouse, objTmp)
                Me.Add(objBFOInHouse)
                objBFOInHouse = Nothing
            Loop
            bResult = True
        Catch ex As Exception
            If mSqlDataReader IsNot Nothing AndAlso Not mSqlDataReader.IsClosed Then mSqlDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' Narrows the guest-name search to an arrival window; only ArrFrom and ArrTo are sent, leaving
    ''' the departure, company and agent parameters unsent.
    ''' </summary>
    Public Function LoadLikeGuestNameAndStatusAndArrival(ByRef GuestName As String, ByRef Status As BFOInHouseMini.TypeStatusRoom, ByRef ArrFrom As Date, ByRef ArrTo As Date) As Boolean
        Dim bResult As Boolean
        Dim mSQLString As String
        Dim mSqlCommand As New SqlCommand
        Dim mSqlDataReader As SqlDataReader
        Dim objBFOInHouse As BFOInHouseMini
        Dim mArrList As ArrayList
        Dim objTmp As Object
        Dim objArr() As Object
        Dim iEnumerator As IEnumerator
        Try
            mSQLString = "DATA_FOTransactionMini_Load_LikeGuestName"
            With mSqlCommand
                .CommandText = mSQLString
                .Connection = Me.DBWork
                .Parameters.AddWithValue("@mvarGuestName", GuestName)
                .Parameters.AddWithValue("@mvarStatus", Status)
                .Parameters.AddWithValue("@mvarArrFrom", ArrFrom)
                .Parameters.AddWithValue("@mvarArrTo", ArrTo)
                .CommandType = CommandType.StoredProcedure
                mSqlDataReader = .ExecuteReader
            End With
            mArrList = New ArrayList
            Do While mSqlDataReader.Read
                ReDim objArr(mSqlDataReader.FieldCount - 1)
                mSqlDataReader.GetValues(objArr)
                mArrList.Add(objArr)
                objArr = Nothing
            Loop
            mSqlDataReader.Close()
            ' Clears the variable before the conversion loop; each iteration resets it again after
            ' adding.
            objBFOInHouse = Nothing
            'loading object out of the arraylist
            iEnumerator = mArrList.GetEnumerator()
            Do While iEnumerator.MoveNext
                objTmp = iEnumerator.Current()
                Call GetObject(objBFOInHouse, objTmp)
                Me.Add(objBFOInHouse)
                objBFOInHouse = Nothing
            Loop
            bResult = True
        Catch ex As Exception
            If mSqlDataReader IsNot Nothing AndAlso Not mSqlDataReader.IsClosed Then mSqlDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' Departure-window counterpart of the arrival overload: it sends DepFrom and DepTo, and no
    ''' arrival range is sent.
    ''' </summary>
    Public Function LoadLikeGuestNameAndStatusAndDeparture(ByRef GuestName As String, ByRef Status As BFOInHouseMini.TypeStatusRoom, ByRef DepFrom As Date, ByRef DepTo As Date) As Boolean
        Dim bResult As Boolean
        Dim mSQLString As String
        Dim mSqlCommand As New SqlCommand
        Dim mSqlDataReader As SqlDataReader
        Dim objBFOInHouse As BFOInHouseMini
        Dim mArrList As ArrayList
        Dim objTmp As Object
        Dim objArr() As Object
        Dim iEnumerator As IEnumerator
        Try
            mSQLString = "DATA_FOTransactionMini_Load_LikeGuestName"
            With mSqlCommand
                .CommandText = mSQLString
                .Connection = Me.DBWork
                .Parameters.AddWithValue("@mvarGuestName", GuestName)
                .Parameters.AddWithValue("@mvarStatus", Status)
                .Parameters.AddWithValue("@mvarDepFrom", DepFrom)
                .Parameters.AddWithValue("@mvarDepTo", DepTo)
                .CommandType = CommandType.StoredProcedure
                mSqlDataReader = .ExecuteReader
            End With
            mArrList = New ArrayList
            Do While mSqlDataReader.Read
                ReDim objArr(mSqlDataReader.FieldCount - 1)
                mSqlDataReader.GetValues(objArr)
                mArrList.Add(objArr)
                objArr = Nothing
            Loop
            mSqlDataReader.Close()
            'loading object out of the arraylist
            iEnumerator = mArrList.GetEnumerator()
            Do While iEnumerator.MoveNext
                objTmp = iEnumerator.Current()
                Call GetObject(objBFOInHouse, objTmp)
                Me.Add(objBFOInHouse)
                objBFOInHouse = Nothing
            Loop
            bResult = True
        Catch ex As Exception
            If mSqlDataReader IsNot Nothing AndAlso Not mSqlDataReader.IsClosed Then mSqlDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function
    Public Function LoadLikeFistNameAndStatus(ByRef FistName As String, ByVal Status As BFOInHouseMini.TypeStatusRoom) As Boolean
        Dim bResult As Boolean
        Dim mSQLString As String
        Dim mSqlCommand As New SqlCommand
        Dim mSqlDataReader As SqlDataReader
        Dim objBFOInHouse As BFOInHouseMini
        Dim mArrList As ArrayList
        Dim objTmp As Object
        Dim objArr() As Object
        Dim iEnumerator As IEnumerator
        Try
            ' Every first-name overload below calls this same procedure name and differs only in
            ' which extra parameters it sends.
            mSQLString = "DATA_FOTransactionMini_Load_LikeFisrtName"
            With mSqlCommand
                .CommandText = mSQLString
                .Connection = Me.DBWork
                .Parameters.AddWithValue("@mvarFistName", FistName)
                .Parameters.AddWithValue("@mvarStatus", Status)
                .CommandType = CommandType.StoredProcedure
                mSqlDataReader = .ExecuteReader
            End With
            mArrList = New ArrayList
            Do While mSqlDataReader.Read
                ReDim objArr(mSqlDataReader.FieldCount - 1)
                mSqlDataReader.GetValues(objArr)
                mArrList.Add(objArr)
                objArr = Nothing
            Loop
            mSqlDataReader.Close()
            'loading object out of the arraylist
            iEnumerator = mArrList.GetEnumerator()
            Do While iEnumerator.MoveNext
                objTmp = iEnumerator.Current()
                Call GetObject(objBFOInHouse, objTmp)
                Me.Add(objBFOInHouse)
                objBFOInHouse = Nothing
            Loop

            bResult = True
        Catch ex As Exception
            If mSqlDataReader IsNot Nothing AndAlso Not mSqlDataReader.IsClosed Then mSqlDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' Full-filter first-name overload: the same name, status, company, agent and date filters as
    ''' the eight-argument guest-name version, sent to the first-name procedure.
    ''' </summary>
    Public Function LoadLikeFistNameAndStatus(ByRef FistName As String, ByVal Status As BFOInHouseMini.TypeStatusRoom, ByRef ArrFrom As Date, ByRef ArrTo As Date, ByRef DepFrom As Date, ByRef DepTo As Date, ByRef ComID As Integer, ByRef AgentID As Integer) As Boolean
        Dim bResult As Boolean
        Dim mSQLString As String
        Dim mSqlCommand As New SqlCommand
        Dim mSqlDataReader As SqlDataReader
        Dim objBFOInHouse As BFOInHouseMini
        Dim mArrList As ArrayList
        Dim objTmp As Object
        Dim objArr() As Object
        Dim iEnumerator As IEnumerator
        Try
            mSQLString = "DATA_FOTransactionMini_Load_LikeFisrtName"
            With mSqlCommand
                .CommandText = mSQLString
                .Connection = Me.DBWork
                .Parameters.AddWithValue("@mvarFistName", FistName)
                .Parameters.AddWithValue("@mvarStatus", Status)
                .Parameters.AddWithValue("@mvarCom", ComID)
                .Parameters.AddWithValue("@mvarAgent", AgentID)
                .Parameters.AddWithValue("@mvarArrFrom", ArrFrom)
                .Parameters.AddWithValue("@mvarArrTo", ArrTo)
                .Parameters.AddWithValue("@mvarDepFrom", DepFrom)
                .Parameters.AddWithValue("@mvarDepTo", DepTo)

                .CommandType = CommandType.StoredProcedure
                ' The rows are buffered and converted in the same way as the guest-name methods,
                ' so a failure here or during conversion follows the same partial-load,
                ' False-return behaviour.
                mSqlDataReader = .ExecuteReader
            End With
            mArrList = New ArrayList
            Do While mSqlDataReader.Read
                ReDim objArr(mSqlDataReader.FieldCount - 1)
                mSqlDataReader.GetValues(objArr)
                mArrList.Add(objArr)
                objArr = Nothing
            Loop
            mSqlDataReader.Close()
            'loading object out of the arraylist
            iEnumerator = mArrList.GetEnumerator()
            Do While iEnumerator.MoveNext
                objTmp = iEnumerator.Current()
                Call GetObject(objBFOInHouse, objTmp)
                Me.Add(objBFOInHouse)
                objBFOInHouse = Nothing
            Loop
            bResult = True
        Catch ex As Exception
            If mSqlDataReader IsNot Nothing AndAlso Not mSqlDataReader.IsClosed Then mSqlDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' First-name search restricted to an arrival window, sending only ArrFrom and ArrTo beyond
    ''' name and status.
    ''' </summary>
    Public Function LoadLikeFistNameAndStatusAndArrival(ByRef FistName As String, ByVal Status As BFOInHouseMini.TypeStatusRoom, ByRef ArrFrom As Date, ByRef ArrTo As Date) As Boolean
        Dim bResult As Boolean
        Dim mSQLString As String
        Dim mSqlCommand As New SqlCommand
        Dim mSqlDataReader As SqlDataReader
        Dim objBFOInHouse As BFOInHouseMini
        Dim mArrList As ArrayList
        Dim objTmp As Object
        Dim objArr() As Object
        Dim iEnumerator As IEnumerator
        Try
            mSQLString = "DATA_FOTransactionMini_Load_LikeFisrtName"
            With mSqlCommand
                .CommandText = mSQLString
                .Connection = Me.DBWork
                .Parameters.AddWithValue("@mvarFistName", FistName)
                .Parameters.AddWithValue("@mvarStatus", Status)
                .Parameters.AddWithValue("@mvarArrFrom", ArrFrom)
                .Parameters.AddWithValue("@mvarArrTo", ArrTo)
                .CommandType = CommandType.StoredProcedure
                mSqlDataReader = .ExecuteReader
            End With
            mArrList = New ArrayList
            Do While mSqlDataReader.Read
                ReDim objArr(mSqlDataReader.FieldCount - 1)
                mSqlDataReader.GetValues(objArr)
                mArrList.Add(objArr)
                objArr = Nothing
            Loop
            mSqlDataReader.Close()
            'loading object out of the arraylist
            iEnumerator = mArrList.GetEnumerator()
            Do While iEnumerator.MoveNext
                objTmp = iEnumerator.Current()
                Call GetObject(objBFOInHouse, objTmp)
                Me.Add(objBFOInHouse)
                objBFOInHouse = Nothing
            Loop
            bResult = True
        Catch ex As Exception
            If mSqlDataReader IsNot Nothing AndAlso Not mSqlDataReader.IsClosed Then mSqlDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function
    ''' <summary>
    ''' First-name search restricted to a departure window, sending only DepFrom and DepTo beyond
    ''' name and status.
    ''' </summary>
    Public Function LoadLikeFistNameAndStatusAndDeparture(ByRef FistName As String, ByVal Status As BFOInHouseMini.TypeStatusRoom, ByRef DepFrom As Date, ByRef DepTo As Date) As Boolean
        Dim bResult As Boolean
        Dim mSQLString As String
        Dim mSqlCommand As New SqlCommand
        Dim mSqlDataReader As SqlDataReader
        Dim objBFOInHouse As BFOInHouseMini
        Dim mArrList As ArrayList
        Dim objTmp As Object
        Dim objArr() As Object
        Dim iEnumerator As IEnumerator
        Try
            mSQLString = "DATA_FOTransactionMini_Load_LikeFisrtName"
            With mSqlCommand
                .CommandText = mSQLString
                .Connection = Me.DBWork
                .Parameters.AddWithValue("@mvarFistName", FistName)
                .Parameters.AddWithValue("@mvarStatus", Status)
                .Parameters.AddWithValue("@mvarDepFrom", DepFrom)
                .Parameters.AddWithValue("@mvarDepTo", DepTo)
                .CommandType = CommandType.StoredProcedure
                mSqlDataReader = .ExecuteReader
            End With
            mArrList = New ArrayList
            Do While mSqlDataReader.Read
                ReDim objArr(mSqlDataReader.FieldCount - 1)
                mSqlDataReader.GetValues(objArr)
                mArrList.Add(objArr)
                objArr = Nothing
            Loop
            mSqlDataReader.Close()
            'loading object out of the arraylist
            iEnumerator = mArrList.GetEnumerator()
            Do While iEnumerator.MoveNext
                objTmp = iEnumerator.Current()
                Call GetObject(objBFOInHouse, objTmp)
                Me.Add(objBFOInHouse)
                objBFOInHouse = Nothing
            Loop
            bResult = True
        Catch ex As Exception
            If mSqlDataReader IsNot Nothing AndAlso Not mSqlDataReader.IsClosed Then mSqlDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function
    Public Function LoadLikeFistNameAndStatus(ByRef FistName As String, ByVal Status As BFOInHouseMini.TypeStatusRoom, ByVal Company As Integer) As Boolean
        Dim bResult As Boolean
        Dim mSQLString As String
        Dim mSqlCommand As New SqlCommand
        Dim mSqlDataReader As SqlDataReader
        Dim objBFOInHouse As BFOInHouseMini
        Dim mArrList As ArrayList
        Dim objTmp As Object
        Dim objArr() As Object
        Dim iEnumerator As IEnumerator
        Try
            mSQLString = "DATA_FOTransactionMini_Load_LikeFisrtName"
            With mSqlCommand
                .CommandText = mSQLString
                .Connection = Me.DBWork
                .Parameters.AddWithValue("@mvarFistName", FistName)
                .Parameters.AddWithValue("@mvarStatus", Status)
                ' Company is ByVal here, whereas the eight-argument overloads take ComID ByRef;
                ' the value sent is the same either way.
                .Parameters.AddWithValue("@mvarCom", Company)
                .CommandType = CommandType.StoredProcedure
                mSqlDataReader = .ExecuteReader
            End With
            mArrList = New ArrayList
            Do While mSqlDataReader.Read
                ReDim objArr(mSqlDataReader.FieldCount - 1)
                mSqlDataReader.GetValues(objArr)
                mArrList.Add(objArr)
                objArr = Nothing
            Loop
            mSqlDataReader.Close()
            'loading object out of the arraylist
            iEnumerator = mArrList.GetEnumerator()
            Do While iEnumerator.MoveNext
                objTmp = iEnumerator.Current()
                Call GetObject(objBFOInHouse, objTmp)
                Me.Add(objBFOInHouse)
                objBFOInHouse = Nothing
            Loop

            bResult = True
        Catch ex As Exception
            If mSqlDataReader IsNot Nothing AndAlso Not mSqlDataReader.IsClosed Then mSqlDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return bResult
    End Function

    ''' <summary>
    ''' Counts the entries already in this collection whose CompanyID equals nIDCompany; it does not
    ''' query the database, so it reflects only what earlier loads added.
    ''' </summary>
    Public Function CountByCompany(ByVal nIDCompany As Integer) As Integer
        Dim nResult As Integer
        Dim iEnumerator As IEnumerator
        Dim objTmp As BFOInHouseMini
        Try
            ' Walks the collection through its own enumerator, so the count covers every entry,
            ' including those accumulated from several load calls.
            iEnumerator = Me.GetEnumerator()
            Do While iEnumerator.MoveNext
                ' Current is an Object and is converted to BFOInHouseMini on assignment; an
                ' element of another type would throw and be caught below.
                objTmp = iEnumerator.Current()
                ' Exact integer match; for entries with CompanyIDs 5, 7 and 5, CountByCompany(5)
                ' returns 2 and CountByCompany(9) returns 0.
                If objTmp.CompanyID = nIDCompany Then
                    nResult = nResult + 1
                End If
            Loop
        Catch ex As Exception
            ' On an exception the message is shown and the count reached so far is returned, so a
            ' failure after two matches still returns 2.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return nResult
    End Function

    ''' <summary>
    ''' Same walk as CountByCompany but it compares AgentID; an empty collection returns 0.
    ''' </summary>
    Public Function CountByAgent(ByVal nIDAgent As Integer) As Integer
        Dim nResult As Integer
        Dim iEnumerator As IEnumerator
        Dim objTmp As BFOInHouseMini
        Try
            iEnumerator = Me.GetEnumerator()
            Do While iEnumerator.MoveNext
                objTmp = iEnumerator.Current()
                ' For entries with AgentIDs 3, 3 and 8, CountByAgent(3) yields 2, because each
                ' matching entry adds one.
                If objTmp.AgentID = nIDAgent Then
                    nResult = nResult + 1
                End If
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Returns the number of matches found, or the partial count if an exception cut the walk
        ' short.
        Return nResult
    End Function


End Class
