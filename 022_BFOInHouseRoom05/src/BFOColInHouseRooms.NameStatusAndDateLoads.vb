' Loads in-house room records into this collection by the values passed as GuestName, FistName,
' So, Status and the NgayDau/NgayCuoi date pair, and pushes one status to every item it holds.
' Each loader runs a stored procedure on the shared DBWork connection, copies every row into an
' object array, closes the reader, then turns each array into a BFOInHouseRoom with GetObject or
' GetObjectNight and appends it with Add. Most procedure names are built from TableName; the night
' loader uses a fixed name. The collection is never cleared, so repeated loads accumulate items.
' Failures are shown in a message box titled with Title and the method returns False, except the
' night loader, which also logs and rethrows.
Imports BLData60
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports BFOFolio05
Imports IxdaLio
Partial Public Class BFOColInHouseRooms
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Calls each item's own UpdateTrangThai in enumeration order. If one item throws, items before
    ''' it keep the new status and later ones are not touched. The error is shown and the function
    ''' returns its default, False. True is returned only when every item succeeded, and an empty
    ''' collection returns True without any call.
    ''' </summary>
    Public Function UpdateTrangThai(ByVal nTrangThai As BFOInHouseRoom.TypeStatusRoom) As Boolean
        Try
            For Each Item As BFOInHouseRoom In Me
                Item.UpdateTrangThai(nTrangThai)
            Next
            UpdateTrangThai = True
        Catch ex As Exception
            ' The message box takes the place of propagation, so callers learn of a failure only
            ' through the False result.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Appends the rows returned by the TableName &amp; "_Load_LikeGuestName" procedure for
    ''' GuestName. Items already in the collection stay, so a caller that wants only these results
    ''' needs an empty collection.
    ''' </summary>
    Public Function LoadLikeGuestName(ByRef GuestName As String) As Boolean
        ' ** structure 
        Dim mProcName As String
        ' A new command is built per call and bound to DBWork below. That connection must already
        ' be open, because ExecuteReader is called without opening it and SqlCommand throws on a
        ' closed connection.
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_LikeGuestName"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            ' The parameter name must match the procedure's declared parameter exactly.
            ' AddWithValue infers the SQL type from the .NET value passed.
            mCommand.Parameters.AddWithValue("@mvarGuestName", GuestName)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            ' Each row is copied into its own array sized from FieldCount; for example, a
            ' 20-column result gives mArr(0 To 19). A fresh array per row is required because the
            ' ArrayList stores references, and reusing one array would leave every entry showing
            ' the last row.
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            ' Closing the reader before conversion frees DBWork. A SqlConnection serves only one
            ' open reader at a time unless multiple active result sets are enabled, so any command
            ' run on it during conversion would otherwise fail.
            mDataReader.Close()

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                ' GetObject receives mObject and the row array, and its result is appended without
                ' a check. mObject is cleared after Add so the next iteration does not start from
                ' the reference just stored.
                Me.GetObject(mObject, mValueofEachField)
                Me.Add(mObject)
                mObject = Nothing
            Next

            ' return result
            LoadLikeGuestName = True
        Catch ex As Exception
            ' If the failure came after ExecuteReader, the reader is closed here so DBWork can run
            ' its next command. When ExecuteReader itself failed, mDataReader is still Nothing and
            ' nothing is closed.
            If mDataReader IsNot Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Follows the single-argument overload, but the procedure name gains "_Status" and Status is
    ''' sent as a second filter value.
    ''' </summary>
    Public Function LoadLikeGuestName(ByRef GuestName As String, ByRef Status As BFOInHouseRoom.TypeStatusRoom) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_LikeGuestName_Status"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarGuestName", GuestName)
            ' Status is handed to AddWithValue as the enum value, and the parameter type is
            ' inferred from it.
            mCommand.Parameters.AddWithValue("@mvarStatus", Status)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            ' Every row is buffered before any object is built, so the raw arrays and the finished
            ' items are both held in memory until the method returns.
            mDataReader.Close()

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                Me.Add(mObject)
                mObject = Nothing
            Next

            ' return result
            LoadLikeGuestName = True
        Catch ex As Exception
            ' An exception ends the load part-way: items already added stay in the collection
            ' while the function returns False.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadLikeFistName(ByRef FistName As String) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_LikeFistName"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarFistName", FistName)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            ' The reader must be closed before GetObject runs, for the same
            ' one-reader-per-connection reason as in the other loaders.
            mDataReader.Close()

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                Me.Add(mObject)
                mObject = Nothing
            Next

            ' return result
            LoadLikeFistName = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Adds Status to the FistName filter and calls the "_Status" variant of the procedure. Both
    ''' values are sent as given, with no check for empty text.
    ''' </summary>
    Public Function LoadLikeFistName(ByRef FistName As String, ByRef Status As BFOInHouseRoom.TypeStatusRoom) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_LikeFistName_Status"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarFistName", FistName)
            mCommand.Parameters.AddWithValue("@mvarStatus", Status)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            ' Conversion below starts only after the complete result has been read from the
            ' server.
            mDataReader.Close()

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                Me.Add(mObject)
                mObject = Nothing
            Next

            ' return result
            LoadLikeFistName = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Sends both GuestName and FistName to one procedure, so each value must be supplied even when
    ''' the caller wants to filter on only one of them.
    ''' </summary>
    Public Function LoadLikeName(ByRef GuestName As String, ByRef FistName As String) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_LikeName"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarGuestName", GuestName)
            ' Parameter order here does not matter for a stored-procedure call; values are matched
            ' by name.
            mCommand.Parameters.AddWithValue("@mvarFistName", FistName)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            mDataReader.Close()

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                Me.Add(mObject)
                mObject = Nothing
            Next

            ' return result
            LoadLikeName = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Combines both name filters with Status. It shares the body of the other loaders and differs
    ''' only in the procedure name and the third parameter.
    ''' </summary>
    Public Function LoadLikeName(ByRef GuestName As String, ByRef FistName As String, ByRef Status As BFOInHouseRoom.TypeStatusRoom) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_LikeName_Status"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarGuestName", GuestName)
            mCommand.Parameters.AddWithValue("@mvarFistName", FistName)
            mCommand.Parameters.AddWithValue("@mvarStatus", Status)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            mDataReader.Close()

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                Me.Add(mObject)
                mObject = Nothing
            Next

            ' return result
            LoadLikeName = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByRoom(ByRef So As String, ByVal Status As BFOInHouseRoom.TypeStatusRoom) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_BySoPhong_Status"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarSo", So)
            mCommand.Parameters.AddWithValue("@mvarStatus", Status)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            mDataReader.Close()

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                Me.Add(mObject)
                ' Clearing mObject after each Add keeps one BFOInHouseRoom reference from being
                ' carried into the next GetObject call.
                mObject = Nothing
            Next

            ' return result
            LoadByRoom = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Loads by Status alone and can drive an optional ProgressBar. The bar is set directly rather
    ''' than through SafeUpdateProgress, so the caller must be on the thread that owns the bar.
    ''' </summary>
    Public Function LoadByStatus(ByVal Status As BFOInHouseRoom.TypeStatusRoom, Optional ByRef prg As ProgressBar = Nothing) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_ByStatus"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarStatus", Status)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            mDataReader.Close()
            ' The bar is sized only after the reader closes, because the row count is known only
            ' once every row has been buffered. For example, 40 rows give Maximum 40, and Value
            ' then climbs from 1 to 40, one step per converted row.
            If Not prg Is Nothing Then
                prg.Visible = True
                prg.Maximum = mArrObjectStart.Count
                prg.Value = 0
            End If
            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                ' The step comes after GetObject, so the bar shows how many rows have been
                ' converted so far.
                If Not prg Is Nothing Then prg.Value += 1
                Me.Add(mObject)
                mObject = Nothing
            Next
            ' In a single-line If, the statements joined by the colon all belong to the condition,
            ' so the bar is hidden only when one was passed. The += 0 leaves Value unchanged.
            If Not prg Is Nothing Then prg.Value += 0 : prg.Visible = False
            ' return result
            LoadByStatus = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Runs action against prg on the thread that owns the bar. When called from another thread,
    ''' Invoke marshals the action there and waits for it to finish; otherwise the action runs
    ''' inline. A null bar does nothing, and any exception from the update, such as one from a
    ''' disposed bar, is swallowed so progress display cannot abort a load.
    ''' </summary>
    Private Sub SafeUpdateProgress(ByRef prg As ProgressBar, ByVal action As Action(Of ProgressBar))
        If prg IsNot Nothing Then
            Try
                If prg.InvokeRequired Then
                    prg.Invoke(action, prg) ' Thread-safe update via Invoke
                Else
                    action(prg) ' Direct call if already on UI thread
                End If
            Catch ex As Exception
                ' Handle exceptions like ObjectDisposedException if UI is closed
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Differs from the other loaders in four ways. The procedure name is fixed rather than built
    ''' from TableName. Rows are converted with GetObjectNight, and a False result is treated as an
    ''' error. Progress updates go through SafeUpdateProgress. After the message box, failures are
    ''' logged and rethrown instead of returning False.
    ''' </summary>
    Public Function LoadByStatusNIGHT(ByVal Status As BFOInHouseRoom.TypeStatusRoom, Optional ByRef prg As ProgressBar = Nothing) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = "DATA_FOTransactRooms_Load_ByStatus_NIGHT"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarStatus", Status)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            mDataReader.Close()

            ' The bar is shown and reset in a single marshalled call, so Maximum is set before any
            ' step can arrive.
            If Not prg Is Nothing Then
                SafeUpdateProgress(prg, Sub(p)
                                            p.Visible = True
                                            p.Maximum = mArrObjectStart.Count
                                            p.Value = 0
                                        End Sub)
            End If
            ' This counter drives the throttled progress updates below; it counts rows already
            ' added to the collection.
            Dim progressCounter As Integer = 0
            For Each mValueofEachField In mArrObjectStart
                ' A False result from GetObjectNight aborts the whole load through the Catch
                ' below. Rows added before it remain in the collection.
                If Not GetObjectNight(mObject, mValueofEachField) Then
                    Throw New Exception("Error While Get Objects Night!")
                End If

                Me.Add(mObject)
                mObject = Nothing

                progressCounter += 1

                ' The bar is refreshed every fifth row, which reduces the number of Invoke round
                ' trips. For example, with 12 rows Value is set to 5 and then 10 inside the loop,
                ' and jumps to 12 in the final update.
                If Not prg Is Nothing AndAlso progressCounter Mod 5 = 0 Then
                    ' The count is copied into a local declared inside the loop, so each lambda
                    ' captures the count of its own iteration rather than the shared counter.
                    Dim CurrentStep1 As Integer = progressCounter
                    SafeUpdateProgress(prg, Sub(p) p.Value = CurrentStep1)
                End If
            Next
            ' The final update fills the bar whatever the remainder after dividing by 5. It also
            ' covers zero rows, where Maximum and Value are both 0, and then hides the bar.
            If Not prg Is Nothing Then
                SafeUpdateProgress(prg, Sub(p As ProgressBar)
                                            p.Value = p.Maximum
                                            p.Visible = False
                                        End Sub)
            End If
            mCommand = Nothing

            LoadByStatusNIGHT = True
        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this method itself, so ErrorSource names
            ' LoadByStatusNIGHT in the log line.
            Dim ErrorSource As String = New Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
            ModLogger.LogError(ex, "ERROR in: " & ErrorSource & " " & ex.Message)
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' A new exception carrying the message text is thrown after logging and the message
            ' box. Callers therefore see an exception rather than a False result and must catch
            ' it; the original exception object is not attached.
            Throw New Exception("Error in load all InHoiuse Guests" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Sends NgayDau and NgayCuoi unchanged as two date parameters, including any time-of-day part
    ''' the Date values carry, in the order the caller gave them.
    ''' </summary>
    Public Function LoadByArrivalDate(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_ByArrivalDate"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            ' With the reader closed, DBWork is free again before the BFOInHouseRoom objects are
            ' built.
            mDataReader.Close()

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                Me.Add(mObject)
                mObject = Nothing
            Next

            ' return result
            LoadByArrivalDate = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Combines the date pair with Status and supports the same directly driven ProgressBar as
    ''' LoadByStatus, so the same UI-thread requirement applies.
    ''' </summary>
    Public Function LoadByArrivalDateAndStatus(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByVal Status As BFOInHouseRoom.TypeStatusRoom, Optional ByRef prg As ProgressBar = Nothing) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_ByArrivalDateAndStatus"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mCommand.Parameters.AddWithValue("@mvarStatus", Status)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            mDataReader.Close()

            ' Maximum equals the buffered row count, so the per-row step below ends exactly at
            ' Maximum; for example, 7 rows end at Value 7.
            If Not prg Is Nothing Then
                prg.Visible = True
                prg.Maximum = mArrObjectStart.Count
                prg.Value = 0
            End If

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                If Not prg Is Nothing Then prg.Value += 1
                Me.Add(mObject)
                mObject = Nothing
            Next

            ' The bar is hidden only when one was passed, because both statements after the colon
            ' sit inside the single-line If.
            If Not prg Is Nothing Then prg.Value += 0 : prg.Visible = False
            ' return result
            LoadByArrivalDateAndStatus = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Mirrors LoadByArrivalDate but calls the "_Load_ByDepartureDate" procedure with the same two
    ''' date parameter names.
    ''' </summary>
    Public Function LoadByDepartureDate(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_ByDepartureDate"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            mDataReader.Close()

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                Me.Add(mObject)
                mObject = Nothing
            Next

            ' return result
            LoadByDepartureDate = True
        Catch ex As Exception
            ' As in the other loaders, the return value stays False here, and any items added
            ' before the failure are kept.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Departure-date counterpart of LoadByArrivalDateAndStatus, with the same parameters, progress
    ''' handling and failure behaviour.
    ''' </summary>
    Public Function LoadByDepartureDateAndStatus(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByVal Status As BFOInHouseRoom.TypeStatusRoom, Optional ByRef prg As ProgressBar = Nothing) As Boolean
        ' ** structure 
        Dim mProcName As String
        Dim mCommand As New SqlCommand
        Dim mObject As BFOInHouseRoom
        Dim mDataReader As SqlDataReader
        Dim mArrObjectStart As ArrayList
        Dim mValueofEachField As Object
        Dim mFieldNo As Integer
        Try
            ' ** stored procedure
            mProcName = Me.TableName & "_Load_ByDepartureDateAndStatus"
            mCommand.CommandText = mProcName
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mCommand.Parameters.AddWithValue("@mvarStatus", Status)

            ' tell to the connection that this command is stored procedure
            mCommand.CommandType = CommandType.StoredProcedure

            ' get Data Reader
            mDataReader = mCommand.ExecuteReader

            ' get recordset
            mArrObjectStart = New ArrayList
            Do While mDataReader.Read()
                Dim mArr(mDataReader.FieldCount - 1) As Object
                mDataReader.GetValues(mArr)
                mArrObjectStart.Add(mArr)
                mArr = Nothing
            Loop
            mDataReader.Close()

            ' When no rows come back, Maximum and Value are both 0, and the loop below never steps
            ' the bar.
            If Not prg Is Nothing Then
                prg.Visible = True
                prg.Maximum = mArrObjectStart.Count
                prg.Value = 0
            End If

            ' fetch to collection 
            For Each mValueofEachField In mArrObjectStart
                Me.GetObject(mObject, mValueofEachField)
                ' Each row moves the bar by one before the item is added, so an exception in Add
                ' leaves the bar one step ahead of the collection.
                If Not prg Is Nothing Then prg.Value += 1
                Me.Add(mObject)
                mObject = Nothing
            Next

            If Not prg Is Nothing Then prg.Value += 0 : prg.Visible = False
            ' return result
            LoadByDepartureDateAndStatus = True
        Catch ex As Exception
            ' A failure leaves the bar visible at its last value, because the hide step above is
            ' skipped when an exception jumps here.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
