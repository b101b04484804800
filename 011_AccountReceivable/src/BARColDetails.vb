' Holds an in-memory, key-sorted collection of BARDetails records and moves them between stored
' procedures and the form layer. Each Load method and ImportAllFromFO follows the same two passes:
' it reads every row into an ArrayList and closes the reader, then turns each buffered row into a
' BARDetails through GetObject or GetObjectImport and adds it with the Count-keyed Add. GetObject
' also loads each record's AccountName, NguoiDung and NguoiDung2 through the same connection,
' which is why the reader must already be closed. Save and Delete pass each held record to its own
' Save or Delete. Errors are shown in a message box rather than thrown, so callers learn of a
' failure only from a False or Nothing result.
Imports BLData60
Imports System.Data.SqlClient
Imports System.Windows.Forms
''' <summary>
''' Connection (DBWork), TableName, DataIOMethod and Title come from the base data class and are
''' handed down to every BARDetails this collection builds.
''' </summary>
Public Class BARColDetails
    Inherits BLData60.ZENLETECBaseDataClass
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Items in key order; every enumeration, positional Item and TotalAmount follow that order, so
    ''' all keys must be comparable with each other, which mixing key types can prevent.
    ''' </summary>
    Private mCol As New SortedList
    Private mvarIsSaveInput As Boolean
    Private mvarNguoiDung As ZENLETEC_SECURYTY05.BSNguoiDung
    ''' <summary>
    ''' Passed to each built record only when it is not Nothing, so an unset value leaves the
    ''' record's own value in place.
    ''' </summary>
    Private mvarReportFileName As String
    ''' <summary>
    ''' When set, this becomes the table of each record's AccountName before it loads; when Nothing,
    ''' the AccountName keeps its own table name.
    ''' </summary>
    Private mvarTableNameAccountName As String
    ''' <summary>
    ''' Same role as TableNameAccountName, but for the NguoiDung object of each record.
    ''' </summary>
    Private mvarTableNameNguoiDung As String
    ''' <summary>
    ''' Same role as TableNameNguoiDung, but for the NguoiDung2 object of each record.
    ''' </summary>
    Private mvarTableNameNguoiDung2 As String
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property NguoiDung() As ZENLETEC_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As ZENLETEC_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Public Property TableNameAccountName() As String
        Get
            Return mvarTableNameAccountName
        End Get
        Set(ByVal Value As String)
            mvarTableNameAccountName = Value
        End Set
    End Property
    Public Property TableNameNguoiDung() As String
        Get
            Return mvarTableNameNguoiDung
        End Get
        Set(ByVal Value As String)
            mvarTableNameNguoiDung = Value
        End Set
    End Property
    Public Property TableNameNguoiDung2() As String
        Get
            Return mvarTableNameNguoiDung2
        End Get
        Set(ByVal Value As String)
            mvarTableNameNguoiDung2 = Value
        End Set
    End Property
#Region " Add,Item,Count  "
    ''' <summary>
    ''' Keys the item by its own Count value and is the overload every loader uses; a duplicate key
    ''' makes SortedList throw, which is shown in a message box, and the item is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BARDetails)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Adds Debit minus Credit over every item, so an empty collection gives 0; for example items
    ''' (Debit 100, Credit 0) and (Debit 0, Credit 30) give 100 + (0 − 30) = 70.
    ''' </summary>
    Public ReadOnly Property TotalAmount() As Double
        Get
            Dim mDetails As BARDetails
            TotalAmount = 0
            For Each mDetails In Me
                TotalAmount += mDetails.Debit - mDetails.Credit
            Next
        End Get
    End Property


    ''' <summary>
    ''' Uses the current item count as the key and ignores ColCount; keys stay unique only while no
    ''' item has been removed, because after removing key 0 from keys 0, 1, 2 the count is 2, which
    ''' is already a key, so the add fails with a message box.
    ''' </summary>
    Public Sub Add(ByRef mObj As BARDetails, ByRef ColCount As Integer)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the caller's key as given; it must not be Nothing, must not already exist, and must
    ''' compare with the keys already held.
    ''' </summary>
    Public Sub Add(ByRef mObj As BARDetails, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys by record ID; KeyID is only there to pick this overload and its value is never read,
    ''' and Remove(mObj, KeyID) is the matching removal.
    ''' </summary>
    Public Sub Add(ByRef mObj As BARDetails, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Builds a record from the ten-column row layout of the front-office import, reading columns 0
    ''' to 9 by position, so the order of the procedure's columns must match these indexes.
    ''' </summary>
    Private Function GetObjectImport(ByRef mObj As BARDetails, ByRef mRow As Object) As Boolean
        Try
            ' mObj is ByRef, so the caller's variable receives this new instance; on an exception
            ' the function shows the error and returns False, which makes ImportAllFromFO stop.
            mObj = New BARDetails
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If Not ReportFileName Is Nothing Then
                mObj.ReportFileName = Me.ReportFileName
            End If
            ' IIf evaluates both branches, which is harmless here because indexing the row array
            ' cannot fail; NULL columns become an empty string, 0 or a fixed default date.
            mObj.AccountName.AccountName = IIf(Not IsDBNull(mRow(0)), mRow(0), "")
            mObj.AccountName.AccountNumber = IIf(Not IsDBNull(mRow(1)), mRow(1), "")
            mObj.GuestName = IIf(Not IsDBNull(mRow(2)), mRow(2), "")
            mObj.FolioID = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.InHouse = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            ' Column 5 fills both Debitor and DebitorOrigin, so right after import the two are
            ' equal.
            mObj.Debitor = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.DebitorOrigin = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(6)), mRow(6), #1/1/1900#)
            mObj.Debit = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            ' Rounds the imported amount to two decimals, for example 12.3456 becomes 12.35; no
            ' Credit column is read in this layout.
            mObj.Debit = Math.Round(mObj.Debit, 2)
            mObj.Invoice = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            mObj.AccountName.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Builds a record from the 31-column detail layout (indexes 0 to 30) returned by every Load
    ''' procedure, then loads its related account and user objects; a change to the procedures'
    ''' column order moves every field.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BARDetails, ByRef mRow As Object) As Boolean
        Try
            mObj = New BARDetails
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If Not ReportFileName Is Nothing Then
                mObj.ReportFileName = Me.ReportFileName
            End If
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.ParentMe = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.AccountName.ID = IIf(Not IsDBNull(mRow(3)), mRow(3), 0)
            mObj.FolioID = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.InHouse = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.Debitor = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.DebitorOrigin = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)
            mObj.GuestName = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            ' A NULL date here falls back to a different fixed date from the one GetObjectImport
            ' uses.
            mObj.NgayThang = IIf(Not IsDBNull(mRow(9)), mRow(9), #12/30/1899#)
            mObj.Description = IIf(Not IsDBNull(mRow(10)), mRow(10), "")
            mObj.Debit = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.Credit = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            mObj.Compress = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.TypeCode = IIf(Not IsDBNull(mRow(14)), mRow(14), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(15)), mRow(15), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(16)), mRow(16), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(17)), mRow(17), #12/30/1899#)
            mObj.NguoiDung2.ID = IIf(Not IsDBNull(mRow(18)), mRow(18), 0)
            mObj.TGTN2 = IIf(Not IsDBNull(mRow(19)), mRow(19), #12/30/1899#)
            mObj.GhiChu = IIf(Not IsDBNull(mRow(20)), mRow(20), "") 'So ton trong he thong

            mObj.Invoice = IIf(Not IsDBNull(mRow(21)), mRow(21), "")
            mObj.Status = IIf(Not IsDBNull(mRow(22)), mRow(22), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(23)), mRow(23), 0)
            mObj.Code1 = IIf(Not IsDBNull(mRow(24)), mRow(24), "")
            mObj.Code2 = IIf(Not IsDBNull(mRow(25)), mRow(25), "")
            mObj.Store1 = IIf(Not IsDBNull(mRow(26)), mRow(26), 0)
            mObj.Store2 = IIf(Not IsDBNull(mRow(27)), mRow(27), 0)
            mObj.Adjustment = IIf(Not IsDBNull(mRow(28)), mRow(28), "")
            mObj.StatusAccount = IIf(Not IsDBNull(mRow(29)), mRow(29), 0)
            mObj.InvoiceID = IIf(Not IsDBNull(mRow(30)), mRow(30), 0)
            'Chuyen ID

            mObj.AccountName.DBWork = Me.DBWork
            ' The related objects share this collection's connection and IO method, so they read
            ' within the same database context as the detail rows.
            mObj.AccountName.DataIOMethod = Me.DataIOMethod
            If Not TableNameAccountName Is Nothing Then
                mObj.AccountName.TableName = Me.TableNameAccountName
            End If
            ' Loads only when an ID above 0 was read, so a NULL or 0 column leaves the AccountName
            ' unloaded and avoids a database call.
            If mObj.AccountName.ID > 0 Then
                mObj.AccountName.Load()
            End If

            mObj.NguoiDung.DBWork = Me.DBWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Not TableNameNguoiDung Is Nothing Then
                mObj.NguoiDung.TableName = Me.TableNameNguoiDung
            End If
            ' Same rule for the first user object: no load when its ID is 0 or NULL.
            If mObj.NguoiDung.ID > 0 Then
                mObj.NguoiDung.Load()
            End If

            mObj.NguoiDung2.DBWork = Me.DBWork
            mObj.NguoiDung2.DataIOMethod = Me.DataIOMethod
            If Not TableNameNguoiDung2 Is Nothing Then
                mObj.NguoiDung2.TableName = Me.TableNameNguoiDung2
            End If
            ' Same rule for the second user object; each loaded object costs one further database
            ' call per row.
            If mObj.NguoiDung2.ID > 0 Then
                mObj.NguoiDung2.Load()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Calls TableName &amp; "_Load_All" and appends the results to whatever the collection already
    ''' holds; prg is late-bound and must expose Maximum and Value, as a progress bar does.
    ''' </summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        '11-05-06
        'Lam lai cho nay, load tat ca cac ban ghi luu vao mot Arraylist, sau do lay ra de dien vao Details
        'De cai se chay mot lan, chu khong phai load ban ghi AR, sau do tuong ung cac ban ghi chi tiet
        Dim mSQLCommand As New SqlCommand
        Dim mSQLData As SqlDataReader
        Dim mStringSql As String
        Dim mObj As BARDetails
        Dim mRow As Object
        Dim ValueCol() As Object, mList As ArrayList
        Try
            mStringSql = Me.TableName & "_Load_All"
            mSQLCommand.CommandText = mStringSql
            mSQLCommand.Connection = Me.DBWork
            mSQLCommand.CommandType = CommandType.StoredProcedure
            mSQLData = mSQLCommand.ExecuteReader
            mList = New ArrayList()
            Do While mSQLData.Read
                ' A fresh array for every row is required because the ArrayList stores the array
                ' reference; reusing a single array would leave every entry holding the last row's
                ' values.
                ReDim ValueCol(mSQLData.FieldCount - 1)
                mSQLData.GetValues(ValueCol)
                mList.Add(ValueCol)
                ValueCol = Nothing
            Loop
            ' The reader must be closed before GetObject runs, because GetObject issues its own
            ' commands on the same connection, and a connection with an open reader refuses them.
            mSQLData.Close()

            ' The maximum is the buffered row count, so the bar fills exactly once as the records
            ' are built.
            If Not prg Is Nothing Then
                prg.Maximum = mList.Count
                prg.Value = 0
            End If

            For Each mRow In mList
                ' Stops on the first row that fails to convert; records added before it stay in
                ' the collection.
                If Not GetObject(mObj, mRow) Then Return False
                Me.Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            ' Resets the bar to empty once every row has been added.
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            ' The reader is Nothing when ExecuteReader itself failed, hence the check; after the
            ' message box the function returns False.
            If Not mSQLData Is Nothing Then mSQLData.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Runs a fixed import procedure with a date range; when either date is omitted it is sent as
    ''' the same fixed default, and rows are converted with GetObjectImport, so no related objects
    ''' are loaded.
    ''' </summary>
    Public Function ImportAllFromFO(Optional ByVal dNgayDau As Date = #1/1/1900#, Optional ByVal dNgayCuoi As Date = #1/1/1900#, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mSQLCommand As New SqlCommand
        Dim mSQLData As SqlDataReader
        Dim mStringSql As String
        Dim mObj As BARDetails
        Dim mRow As Object
        Dim ValueCol() As Object, mList As ArrayList
        Try
            mStringSql = "AR_Details_ImportFromFO"
            mSQLCommand.CommandText = mStringSql
            mSQLCommand.Connection = Me.DBWork
            mSQLCommand.CommandType = CommandType.StoredProcedure
            mSQLCommand.Parameters.Add("@mvarNgayDau", dNgayDau)
            mSQLCommand.Parameters.Add("@mvarNgayCuoi", dNgayCuoi)
            mSQLData = mSQLCommand.ExecuteReader
            mList = New ArrayList()
            Do While mSQLData.Read
                ReDim ValueCol(mSQLData.FieldCount - 1)
                mSQLData.GetValues(ValueCol)
                mList.Add(ValueCol)
                ValueCol = Nothing
            Loop
            mSQLData.Close()

            If Not prg Is Nothing Then
                prg.Maximum = mList.Count
                prg.Value = 0
            End If

            For Each mRow In mList
                If Not GetObjectImport(mObj, mRow) Then Return False
                Me.Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mSQLData Is Nothing Then mSQLData.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new collection holding every item whose Parent equals ParentID, in this
    ''' collection's key order; the new collection has the default table name and none of this
    ''' collection's connection, title or table-name settings.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BARColDetails
        Try
            Dim mObj As BARDetails
            FindAllChildrent = New BARColDetails()
            For Each mObj In mCol.Values
                If mObj.Parent = ParentID Then
                    ' Added with the Count-keyed overload, so two children with the same Count
                    ' value leave only the first in the result.
                    FindAllChildrent.Add(mObj)
                End If
            Next
            Return FindAllChildrent
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Uses a fixed procedure name, so unlike LoadAll or LoadByParent it ignores TableName; results
    ''' are appended to the current contents.
    ''' </summary>
    Public Function LoadByAccountName(ByRef nIDAccount As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mSQLCommand As New SqlCommand
        Dim mSQLData As SqlDataReader
        Dim mStringSql As String
        Dim mObj As BARDetails
        Dim mRow As Object
        Dim ValueCol() As Object, mList As ArrayList
        Try
            mStringSql = "DATA_ARDetails_Load_ByAccountName"
            mSQLCommand.CommandText = mStringSql
            mSQLCommand.Connection = Me.DBWork
            mSQLCommand.Parameters.Add("@mvarAccountName", nIDAccount)
            mSQLCommand.CommandType = CommandType.StoredProcedure
            mSQLData = mSQLCommand.ExecuteReader
            mList = New ArrayList()
            Do While mSQLData.Read
                ReDim ValueCol(mSQLData.FieldCount - 1)
                mSQLData.GetValues(ValueCol)
                mList.Add(ValueCol)
                ValueCol = Nothing
            Loop
            mSQLData.Close()

            If Not prg Is Nothing Then
                prg.Maximum = mList.Count
                prg.Value = 0
            End If

            For Each mRow In mList
                If Not GetObject(mObj, mRow) Then Return False
                Me.Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mSQLData Is Nothing Then mSQLData.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


#Region "LoadByParent"
    ''' <summary>
    ''' Calls TableName &amp; "_Load_ByParent", so the target table decides which procedure runs;
    ''' results are appended like the other loaders.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mSQLCommand As New SqlCommand
        Dim mSQLData As SqlDataReader
        Dim mStringSql As String
        Dim mObj As BARDetails
        Dim mRow As Object
        Dim ValueCol() As Object, mList As ArrayList
        Try
            mStringSql = Me.TableName & "_Load_ByParent"
            mSQLCommand.CommandText = mStringSql
            mSQLCommand.Connection = Me.DBWork
            mSQLCommand.Parameters.Add("@mvarParent", Parent)
            mSQLCommand.CommandType = CommandType.StoredProcedure
            mSQLData = mSQLCommand.ExecuteReader
            mList = New ArrayList()
            Do While mSQLData.Read
                ReDim ValueCol(mSQLData.FieldCount - 1)
                mSQLData.GetValues(ValueCol)
                mList.Add(ValueCol)
                ValueCol = Nothing
            Loop
            mSQLData.Close()

            If Not prg Is Nothing Then
                prg.Maximum = mList.Count
                prg.Value = 0
            End If

            For Each mRow In mList
                If Not GetObject(mObj, mRow) Then Return False
                Me.Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mSQLData Is Nothing Then mSQLData.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
#End Region
#Region "LoadByNgayThang"

    ''' <summary>
    ''' Filters by account and date range through a fixed procedure name; the account ID is the only
    ''' parameter passed by value.
    ''' </summary>
    Public Function LoadByNgayThang(ByVal nIDAccount As Integer, ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mSQLCommand As New SqlCommand
        Dim mSQLData As SqlDataReader
        Dim mStringSql As String
        Dim mObj As BARDetails
        Dim mRow As Object
        Dim ValueCol() As Object, mList As ArrayList
        Try
            mStringSql = "DATA_ARDetails_Load_ByNgayThangAccountName"
            mSQLCommand.CommandText = mStringSql
            mSQLCommand.Connection = Me.DBWork
            mSQLCommand.Parameters.Add("@mvarNgayDau", NgayDau)
            mSQLCommand.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            mSQLCommand.Parameters.Add("@mvarAccountName", nIDAccount)
            mSQLCommand.CommandType = CommandType.StoredProcedure
            mSQLData = mSQLCommand.ExecuteReader
            mList = New ArrayList()
            Do While mSQLData.Read
                ReDim ValueCol(mSQLData.FieldCount - 1)
                mSQLData.GetValues(ValueCol)
                mList.Add(ValueCol)
                ValueCol = Nothing
            Loop
            mSQLData.Close()

            If Not prg Is Nothing Then
                prg.Maximum = mList.Count
                prg.Value = 0
            End If

            For Each mRow In mList
                If Not GetObject(mObj, mRow) Then Return False
                Me.Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mSQLData Is Nothing Then mSQLData.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The date-only overload calls TableName &amp; "_Load_ByNgayThang", so the two LoadByNgayThang
    ''' overloads can reach different tables.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef prg As Object = Nothing) As Boolean
        Dim mSQLCommand As New SqlCommand
        Dim mSQLData As SqlDataReader
        Dim mStringSql As String
        Dim mObj As BARDetails
        Dim mRow As Object
        Dim ValueCol() As Object, mList As ArrayList
        Try
            mStringSql = Me.TableName & "_Load_ByNgayThang"
            mSQLCommand.CommandText = mStringSql
            mSQLCommand.Connection = Me.DBWork
            mSQLCommand.Parameters.Add("@mvarNgayDau", NgayDau)
            mSQLCommand.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            mSQLCommand.CommandType = CommandType.StoredProcedure
            mSQLData = mSQLCommand.ExecuteReader
            mList = New ArrayList()
            Do While mSQLData.Read
                ReDim ValueCol(mSQLData.FieldCount - 1)
                mSQLData.GetValues(ValueCol)
                mList.Add(ValueCol)
                ValueCol = Nothing
            Loop
            mSQLData.Close()

            If Not prg Is Nothing Then
                prg.Maximum = mList.Count
                prg.Value = 0
            End If

            For Each mRow In mList
                If Not GetObject(mObj, mRow) Then Return False
                Me.Add(mObj)
                If Not prg Is Nothing Then
                    prg.Value = prg.Value + 1
                End If
                mObj = Nothing
            Next
            If Not prg Is Nothing Then
                prg.Value = 0
            End If
            Return True
        Catch ex As Exception
            If Not mSQLData Is Nothing Then mSQLData.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
#End Region

    ''' <summary>
    ''' Deletes each record in the way its DataIOMethod selects, one mode with the True argument and
    ''' the other without it; records with any other mode are not deleted but are still dropped from
    ''' memory by RemoveAll.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BARDetails
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = ZENLETECEnumData.ZENLETECDatabeseIOMethod.UseZENLETECSqlReturnID Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = ZENLETECEnumData.ZENLETECDatabeseIOMethod.NoSaveReturn Then
                    mObj.Delete()
                End If
            Next
            ' Reached only when no delete threw; on an exception the items stay in the collection
            ' and the function returns False.
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Saves each record in key order, choosing the overload by its DataIOMethod; records with any
    ''' other mode are skipped, and an exception stops the loop with earlier records already saved.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim mObj As BARDetails
        Try
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = ZENLETECEnumData.ZENLETECDatabeseIOMethod.UseZENLETECSqlReturnID Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = ZENLETECEnumData.ZENLETECDatabeseIOMethod.NoSaveReturn Then
                    mObj.Save()
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks up by key; SortedList gives Nothing for a missing key, while a Nothing key throws and
    ''' ends in a message box with Nothing returned.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BARDetails
        Get
            Try
                Item = mCol(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' An Integer argument binds to this positional overload rather than to the key lookup; it
    ''' walks the items in key order, so with keys 5, 10 and 20 Item(1) returns the item under key
    ''' 10, and a position out of range gives Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BARDetails
        Get
            Dim mObj As BARDetails
            Dim nCount As Integer
            Try
                For Each mObj In Me
                    If nCount = nPos Then
                        Item = mObj
                        Exit For
                    End If
                    nCount += 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator _
           Implements System.Collections.IEnumerable.GetEnumerator
        ' Hands out the values in key order; adding to or removing from the collection during a
        ' For Each over it makes SortedList throw.
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property

    Public Sub Remove(ByRef mObj As BARDetails)
        Try
            ' Removes under the item's Count value, the counterpart of the single-argument Add; a
            ' missing key is ignored by SortedList.
            mCol.Remove(mObj.Count)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Remove(ByRef mObj As BARDetails, ByRef KeyID As Boolean)
        Try
            ' Removes under the record's ID, the counterpart of the ID-keyed Add.
            mCol.Remove(mObj.ID)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Removes under ColCount alone; mObj is never read, so the caller must know the key used when
    ''' the item was added.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BARDetails, ByRef ColCount As Integer)
        Try
            mCol.Remove(ColCount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Removes under any key; a Nothing key throws and is shown in a message box.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub New()
        ' The default table name drives the procedure names built in LoadAll, LoadByParent and the
        ' date-only LoadByNgayThang.
        MyBase.TableName = "DATA_ARDetails"
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.TableName = "DATA_ARDetails"
        ' The given table name replaces the default at once, so the procedure prefix and each
        ' loaded record's table follow it.
        MyBase.TableName = Table
    End Sub
    ''' <summary>
    ''' Replaces the combo box contents with every item in key order; the box shows each record
    ''' through its ToString, and the entries are the records themselves.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim mObj As BARDetails
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Scans in key order and returns the first record with the given ID, or Nothing if none
    ''' matches; this works whichever Add overload was used.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As BARDetails
        Dim mObj As BARDetails
        Try
            For Each mObj In Me
                If mObj.ID = ID Then
                    FindByID = mObj
                    Exit Function
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Clears memory only; no record is deleted from the database, which Delete does before calling
    ''' this.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub


End Class
