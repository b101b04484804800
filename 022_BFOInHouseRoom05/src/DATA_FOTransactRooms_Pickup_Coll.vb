' Holds DATA_FOTransactRooms_Pickup_Cls items in a SortedList and loads them from SQL Server or
' OleDb through stored procedures named after TableName. Each load method buffers all rows as
' object arrays, closes the reader, then turns each row into an item with GetObject and adds it.
' Each item takes the collection's connection, table name, IO method and title, so these must be
' set before loading. Save and Delete pass the work on to each item, and Delete then empties the
' list. Errors are caught and shown in a message box, after which the Boolean methods return
' False.
Imports BLData60
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class DATA_FOTransactRooms_Pickup_Coll
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Items are keyed by whichever Add overload was used, and the SortedList orders enumeration,
    ''' positional Item and FindByID by key. All keys in one list must be comparable with each
    ''' other, so mixing, say, Integer and String keys makes Add throw.
    ''' </summary>
    Dim mCol As New SortedList()

    Dim mvarIsSaveInput As Boolean
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Dim mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    ''' <summary>
    ''' When set, it is copied into each item built by GetObject; when Nothing, items keep their own
    ''' value.
    ''' </summary>
    Dim mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    ''' <summary>
    ''' Optional table name for each item's first user object before its Load(True) on the OleDb
    ''' path; Nothing keeps that object's own table name.
    ''' </summary>
    Dim mvarTableNameNguoiDung As String
    Public Property TableNameNguoiDung() As String
        Get
            Return mvarTableNameNguoiDung
        End Get
        Set(ByVal value As String)
            mvarTableNameNguoiDung = value
        End Set
    End Property
    ''' <summary>
    ''' Same rule as TableNameNguoiDung, for the second user object.
    ''' </summary>
    Dim mvarTableNameNguoiDung2 As String
    Public Property TableNameNguoiDung2() As String
        Get
            Return mvarTableNameNguoiDung2
        End Get
        Set(ByVal value As String)
            mvarTableNameNguoiDung2 = value
        End Set
    End Property
    ''' <summary>
    ''' Keys the item by its own Count property, not by its position in this list. If that key is
    ''' already present, SortedList.Add throws, the message is shown and the item is not added.
    ''' LoadAll, LoadByParent and FindAllChildrent all add through this overload.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls)
        Try
            mCol.Add((mObj.Count), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys by the list size at call time, so with keys 0, 1, 2 present the item gets key 3 and
    ''' sorts last. After key 1 is removed (keys 0, 2), the next key is 2, which collides, so the
    ''' add fails with a message.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls, ByRef ColCount As Integer)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Caller-chosen key. It must compare with the keys already stored, and a Nothing key is
    ''' rejected by SortedList and reported in a message.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keys by the record ID, matching Remove with a Boolean. Passing any Boolean selects this
    ''' overload.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' OleDb counterpart of the SQL Server reader below. It reads columns 0 to 16 by position with
    ''' the same null defaults, so DiemTraKhach and PickUpVehicleDeparture are not set and the
    ''' vehicle objects are not loaded. Instead, both user objects get the OleDb connection and IO
    ''' method and are loaded, which adds two lookups per row. Passing the Boolean only selects this
    ''' overload.
    ''' </summary>
    Private Function GetObject(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New DATA_FOTransactRooms_Pickup_Cls

            mObj.ACCWork = Me.ACCWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If Me.ReportFileName IsNot Nothing Then mObj.ReportFileName = Me.ReportFileName
            ' Null columns become fixed defaults: 0 for numbers, Guid.Empty for GUIDs, an empty
            ' string for text, and one fixed DateTime shared by all date columns. As a result,
            ' none of these properties receives DBNull.
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.GUID = IIf(IsDBNull(mRow(2)) = False, mRow(2), Guid.Empty)
            mObj.Longtitude = IIf(IsDBNull(mRow(3)) = False, mRow(3), 0)
            mObj.Latitude = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)
            mObj.MaDiemDon = IIf(IsDBNull(mRow(5)) = False, mRow(5), "")
            mObj.TenDiemDon = IIf(IsDBNull(mRow(6)) = False, mRow(6), "")
            mObj.DienThoai = IIf(IsDBNull(mRow(7)) = False, mRow(7), "")
            mObj.GhiChu = IIf(IsDBNull(mRow(8)) = False, mRow(8), "")
            mObj.PickUpVehicle = IIf(IsDBNull(mRow(9)) = False, mRow(9), Guid.Empty)
            mObj.PickUpTime = IIf(IsDBNull(mRow(10)) = False, mRow(10), New DateTime(1899, 12, 30))
            mObj.NguoiDung.ID = IIf(IsDBNull(mRow(11)) = False, mRow(11), 0)
            mObj.TGTN = IIf(IsDBNull(mRow(12)) = False, mRow(12), New DateTime(1899, 12, 30))
            mObj.NguoiDung2.ID = IIf(IsDBNull(mRow(13)) = False, mRow(13), 0)
            mObj.TGTN2 = IIf(IsDBNull(mRow(14)) = False, mRow(14), New DateTime(1899, 12, 30))
            mObj.IsDeleted = IIf(IsDBNull(mRow(15)) = False, mRow(15), 0)
            mObj.Status = IIf(IsDBNull(mRow(16)) = False, mRow(16), 0)

            mObj.NguoiDung.ACCWork = Me.ACCWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Me.TableNameNguoiDung IsNot Nothing Then mObj.NguoiDung.TableName = Me.TableNameNguoiDung
            ' If Load throws, the catch below shows the message and GetObject returns False, which
            ' stops the calling load loop.
            mObj.NguoiDung.Load(True)

            mObj.NguoiDung2.ACCWork = Me.ACCWork
            mObj.NguoiDung2.DataIOMethod = Me.DataIOMethod
            If Me.TableNameNguoiDung2 IsNot Nothing Then mObj.NguoiDung2.TableName = Me.TableNameNguoiDung2
            mObj.NguoiDung2.Load(True)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' SQL Server path, reading columns 0 to 18 by position. On failure it shows the error and
    ''' returns False, and mObj keeps whatever had been set so far. The loads then stop and return
    ''' False.
    ''' </summary>
    Private Function GetObject(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls, ByRef mRow As Object) As Boolean
        Try
            mObj = New DATA_FOTransactRooms_Pickup_Cls
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If Me.ReportFileName IsNot Nothing Then mObj.ReportFileName = Me.ReportFileName
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.GUID = IIf(IsDBNull(mRow(2)) = False, mRow(2), Guid.Empty)
            mObj.Longtitude = IIf(IsDBNull(mRow(3)) = False, mRow(3), 0)
            mObj.Latitude = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)
            mObj.MaDiemDon = IIf(IsDBNull(mRow(5)) = False, mRow(5), "")
            mObj.TenDiemDon = IIf(IsDBNull(mRow(6)) = False, mRow(6), "")
            mObj.DienThoai = IIf(IsDBNull(mRow(7)) = False, mRow(7), "")
            mObj.GhiChu = IIf(IsDBNull(mRow(8)) = False, mRow(8), "")
            mObj.PickUpVehicle = IIf(IsDBNull(mRow(9)) = False, mRow(9), Guid.Empty)
            mObj.PickUpTime = IIf(IsDBNull(mRow(10)) = False, mRow(10), New DateTime(1899, 12, 30))
            ' Only the IDs of the two user references are set here; unlike on the OleDb path, they
            ' are not loaded.
            mObj.NguoiDung.ID = IIf(IsDBNull(mRow(11)) = False, mRow(11), 0)
            mObj.TGTN = IIf(IsDBNull(mRow(12)) = False, mRow(12), New DateTime(1899, 12, 30))
            mObj.NguoiDung2.ID = IIf(IsDBNull(mRow(13)) = False, mRow(13), 0)
            mObj.TGTN2 = IIf(IsDBNull(mRow(14)) = False, mRow(14), New DateTime(1899, 12, 30))
            mObj.IsDeleted = IIf(IsDBNull(mRow(15)) = False, mRow(15), 0)
            mObj.Status = IIf(IsDBNull(mRow(16)) = False, mRow(16), 0)
            ' Columns 17 and 18 exist only on this path. A procedure that returns fewer than 19
            ' columns makes this index throw, so the row fails and the load stops.
            mObj.DiemTraKhach = IIf(IsDBNull(mRow(17)) = False, mRow(17), "")
            mObj.PickUpVehicleDeparture = IIf(IsDBNull(mRow(18)) = False, mRow(18), Guid.Empty)
            ' The vehicle object is loaded only for a non-empty GUID, so a null column (mapped to
            ' Guid.Empty above) costs no query. LoadByGUID runs on DBWork, which is why callers
            ' close their reader before calling GetObject.
            If mObj.PickUpVehicle <> Guid.Empty Then
                mObj.PickUpVehicleObj.DBWork = Me.DBWork
                mObj.PickUpVehicleObj.GUID = mObj.PickUpVehicle
                mObj.PickUpVehicleObj.LoadByGUID()
            End If
            ' Same rule for the departure vehicle. The two lookups are independent, so one may be
            ' loaded while the other stays empty.
            If mObj.PickUpVehicleDeparture <> Guid.Empty Then
                mObj.PickUpVehicleDepartureObj.DBWork = Me.DBWork
                mObj.PickUpVehicleDepartureObj.GUID = mObj.PickUpVehicleDeparture
                mObj.PickUpVehicleDepartureObj.LoadByGUID()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Appends every row returned by &lt;TableName&gt;_Load_All, for example
    ''' DATA_FOTransactRooms_Pickup_Load_All with the default table name. Existing items are kept,
    ''' and a row whose Count key is already present is reported and skipped by Add. prg is late
    ''' bound and needs writable Maximum and Value members. Returns False on the first row GetObject
    ''' rejects, and rows added before it stay in the list.
    ''' </summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Dim sSql As String
        Dim dbcmd As New SqlCommand
        Dim dbRead As SqlDataReader
        Try
            sSql = TableName & "_Load_All"
            dbcmd.CommandText = sSql
            dbcmd.Connection = DBWork
            dbcmd.CommandType = System.Data.CommandType.StoredProcedure
            ' All rows are copied and the reader closed before any item is built. GetObject runs
            ' further commands on the same connection, which SqlClient refuses while a reader is
            ' open on it unless multiple active result sets are enabled.
            dbRead = dbcmd.ExecuteReader
            Dim ar As New ArrayList
            Do While dbRead.Read
                Dim item As Object() = New Object(dbRead.FieldCount - 1) {}
                dbRead.GetValues(item)
                ar.Add(item)
                item = Nothing
            Loop
            dbRead.Close()
            ' With 40 rows the bar gets Maximum 40, advances once per item and is reset to 0 at
            ' the end. On an early False return it stays at the count reached.
            If prg Is Nothing = False Then
                prg.Maximum = ar.Count
                prg.Value = 0
            End If
            For Each mRow In ar
                Dim myObj As DATA_FOTransactRooms_Pickup_Cls
                If GetObject(myObj, mRow) = False Then Return False
                Add(myObj)
                If prg Is Nothing = False Then prg.Value += 1
                myObj = Nothing
            Next
            If prg Is Nothing = False Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form using ACCWork and the three-argument GetObject, with no progress reporting. The
    ''' Boolean only selects this overload.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim sSql As String
        Dim dbcmd As New OleDbCommand
        Dim dbRead As OleDbDataReader
        Try
            sSql = TableName & "_Load_All"
            dbcmd.CommandText = sSql
            dbcmd.Connection = ACCWork
            dbcmd.CommandType = CommandType.StoredProcedure
            ' Rows are buffered and the reader closed before GetObject runs, since GetObject hands
            ' ACCWork to the user objects it loads.
            dbRead = dbcmd.ExecuteReader
            Dim ar As New ArrayList
            Do While dbRead.Read
                Dim item As Object() = New Object(dbRead.FieldCount - 1) {}
                dbRead.GetValues(item)
                ar.Add(item)
                item = Nothing
            Loop
            dbRead.Close()

            For Each mRow In ar
                Dim myObj As DATA_FOTransactRooms_Pickup_Cls
                If GetObject(myObj, mRow, True) = False Then Return False
                Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Filters the items already in memory, with no database call. Each item whose Parent equals
    ''' ParentID goes into a new default-constructed collection, so connections, title and IO method
    ''' are not copied into it. Both collections share the same item objects. Keys come from each
    ''' item's Count, so of two matches with equal Count only the first is kept. On an error the
    ''' message is shown and the partly filled collection is returned.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As DATA_FOTransactRooms_Pickup_Coll
        Try
            FindAllChildrent = New DATA_FOTransactRooms_Pickup_Coll
            For Each mObj As DATA_FOTransactRooms_Pickup_Cls In mCol.Values
                If mObj.Parent = ParentID Then
                    FindAllChildrent.Add(mObj)
                End If
            Next
            FindAllChildrent = FindAllChildrent
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByParent(ByRef Parent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim sSql As String
        Dim dbcmd As New SqlCommand
        Dim dbRead As SqlDataReader
        Try
            sSql = TableName & "_Load_ByParent"
            dbcmd.CommandText = sSql
            dbcmd.Connection = DBWork
            dbcmd.Parameters.AddWithValue("@mvarParent", Parent)
            dbcmd.CommandType = System.Data.CommandType.StoredProcedure
            dbRead = dbcmd.ExecuteReader
            Dim ar As New ArrayList
            Do While dbRead.Read
                Dim item As Object() = New Object(dbRead.FieldCount - 1) {}
                dbRead.GetValues(item)
                ar.Add(item)
                item = Nothing
            Loop
            dbRead.Close()
            If prg Is Nothing = False Then
                prg.Maximum = ar.Count
                prg.Value = 0
            End If
            For Each mRow In ar
                Dim myObj As DATA_FOTransactRooms_Pickup_Cls
                If GetObject(myObj, mRow) = False Then Return False
                Add(myObj)
                If prg Is Nothing = False Then prg.Value += 1
                myObj = Nothing
            Next
            If prg Is Nothing = False Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb counterpart on ACCWork, with the same procedure name and parameter and no progress
    ''' reporting.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim sSql As String
        Dim dbcmd As New OleDbCommand
        Dim dbRead As OleDbDataReader
        Try
            sSql = TableName & "_Load_ByParent"
            dbcmd.CommandText = sSql
            dbcmd.Connection = ACCWork
            dbcmd.Parameters.AddWithValue("@mvarParent", Parent)
            dbcmd.CommandType = CommandType.StoredProcedure
            dbRead = dbcmd.ExecuteReader
            Dim ar As New ArrayList
            Do While dbRead.Read
                Dim item As Object() = New Object(dbRead.FieldCount - 1) {}
                dbRead.GetValues(item)
                ar.Add(item)
                item = Nothing
            Loop
            dbRead.Close()

            For Each mRow In ar
                Dim myObj As DATA_FOTransactRooms_Pickup_Cls
                If GetObject(myObj, mRow, True) = False Then Return False
                Add(myObj)
                myObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes each item with the call its DataIOMethod selects: Delete(True) for stored procedures
    ''' and Delete() for data links. Items with any other method are not deleted in the database.
    ''' Item results are ignored and the list is cleared afterwards, so undeleted items also leave
    ''' memory. An exception stops the loop, skips the clearing and returns False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim myobj As DATA_FOTransactRooms_Pickup_Cls
            Dim myenum As IDictionaryEnumerator = mCol.GetEnumerator
            Do While myenum.MoveNext
                myobj = CType(myenum.Value, DATA_FOTransactRooms_Pickup_Cls)
                If myobj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.UseStoreProcedure Then
                    myobj.Delete(True)
                Else
                    If myobj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.UseDataLink Then myobj.Delete()
                End If
            Loop
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same dispatch as Delete for saving, in key order, and keeps the list. An exception
    ''' stops at that item, so earlier items are saved and later ones are not.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim myobj As DATA_FOTransactRooms_Pickup_Cls
            Dim myenum As IDictionaryEnumerator = mCol.GetEnumerator
            Do While myenum.MoveNext
                myobj = CType(myenum.Value, DATA_FOTransactRooms_Pickup_Cls)
                If myobj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.UseStoreProcedure Then
                    myobj.Save(True)
                Else
                    If myobj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.UseDataLink Then myobj.Save()
                End If
            Loop
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Key lookup. SortedList returns Nothing for an absent key with no message, while a Nothing
    ''' key or one not comparable with the stored keys raises an error that is shown. An Integer
    ''' argument binds to the positional overload below, so an Integer key must be passed as Object,
    ''' e.g. Item(CObj(5)).
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DATA_FOTransactRooms_Pickup_Cls
        Get
            Try
                Item = CType(mCol.Item(vntIndexKey), DATA_FOTransactRooms_Pickup_Cls)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Looks up by position in key order, counted from 0 by walking the enumerator. With keys 0, 2
    ''' and 5, Item(2) returns the item keyed 5. A position below 0 or at least Count returns
    ''' Nothing with no message.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As DATA_FOTransactRooms_Pickup_Cls
        Get
            Dim myobj As DATA_FOTransactRooms_Pickup_Cls
            Dim nIndex As Integer
            Dim myenum As IEnumerator = GetEnumerator()
            Try
                Do While myenum.MoveNext
                    myobj = CType(myenum.Current, DATA_FOTransactRooms_Pickup_Cls)
                    If nIndex = nPos Then
                        Item = myobj
                        Exit Property
                    End If
                    nIndex += 1
                Loop
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count()
        End Get
    End Property
    ''' <summary>
    ''' Yields the values in key order; For Each over this collection, FindByID and the IsAccess
    ''' Save and Delete all walk it.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values().GetEnumerator()
    End Function
    ''' <summary>
    ''' Removes by the item's Count property, matching the one-argument Add. SortedList.Remove
    ''' ignores an absent key, so nothing is reported in that case.
    ''' </summary>
    Public Sub Remove(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls)
        Try
            mCol.Remove(mObj.Count)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Matches Add with a Boolean by removing the entry keyed by the item's ID.
    ''' </summary>
    Public Sub Remove(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls, ByRef KeyID As Boolean)
        Try
            mCol.Remove(mObj.ID)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the entry keyed ColCount, matching the Add overload that keys by list size; mObj
    ''' plays no part in the lookup.
    ''' </summary>
    Public Sub Remove(ByRef mObj As DATA_FOTransactRooms_Pickup_Cls, ByRef ColCount As Integer)
        Try
            mCol.Remove(ColCount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Direct key removal. A key whose type differs from the stored keys makes the comparison
    ''' throw, and the message is shown.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' The load procedure names are built from this default table name.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.TableName = "DATA_FOTransactRooms_Pickup"
    End Sub

    ''' <summary>
    ''' Table replaces the default outright, whatever its value.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        Me.TableName = "DATA_FOTransactRooms_Pickup"
        Me.TableName = Table
    End Sub
    ''' <summary>
    ''' Puts the item objects themselves into the list in key order. The combo therefore shows each
    ''' item's ToString text, and SelectedItem yields the item.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            For Each mObj As DATA_FOTransactRooms_Pickup_Cls In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Linear search in key order that returns the first item with a matching ID, or Nothing when
    ''' none matches. It does not look up the ID key, even when items were added by ID.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As DATA_FOTransactRooms_Pickup_Cls
        Try
            For Each mObj As DATA_FOTransactRooms_Pickup_Cls In Me
                If mObj.ID = ID Then
                    Return mObj
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Clears only the in-memory list; nothing is deleted in the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Unlike Save(), this calls Save on every item with the given flag regardless of its
    ''' DataIOMethod.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mObj As DATA_FOTransactRooms_Pickup_Cls In Me
                mObj.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Calls Delete(IsAccess) on every item and then clears the list. An exception stops the loop
    ''' before the clearing, so items already deleted in the database stay in memory and the method
    ''' returns False.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mObj As DATA_FOTransactRooms_Pickup_Cls In Me
                mObj.Delete(IsAccess)
            Next
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

End Class
