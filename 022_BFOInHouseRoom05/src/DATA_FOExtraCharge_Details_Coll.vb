' Holds extra-charge detail items in a sorted, keyed list, fills the list from stored procedures,
' and passes save and delete calls down to each item. Each Load method runs a stored procedure on
' DBWork and buffers every row as an object array. It then closes the reader, turns each row into
' an item through GetObject, and appends it with the single-argument Add, so loading adds to
' whatever the list already holds. CreateObjectDetails builds one unsaved item for each day of a
' stay instead. Totals, the DataTable and the combo box read items in the SortedList's key order,
' and errors are shown in a message box rather than thrown, so the Boolean methods return False.
Imports System.Data.SqlClient
Imports BLData60.BNHEnumData
''' <summary>
''' Enumerating the collection with For Each yields the detail items themselves, not key/value
''' pairs, because GetEnumerator hands out the SortedList's Values enumerator.
''' </summary>
Public Class DATA_FOExtraCharge_Details_Coll
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Keys depend on which Add overload was used, so keys of different kinds can sit side by side.
    ''' The SortedList default comparer throws when it must compare, for example, an Integer key
    ''' with a String key, so one collection should stick to one keying style.
    ''' </summary>
    Private mCol As SortedList
    Public Property IsSaveInput As Boolean
    Public Property NguoiDung As BNH_SECURYTY05.BSNguoiDung
    ''' <summary>
    ''' Adds ThanhTien only for items whose AutoPost is True. For example, items of 100 (AutoPost)
    ''' and 50 (not AutoPost) give 100.
    ''' </summary>
    Public Function GetTotal() As Double
        Dim pItem As DATA_FOExtraCharge_Details_Cls
        Dim dTotal As Double = 0
        For Each pItem In Me
            If pItem.AutoPost = True Then
                dTotal = dTotal + pItem.ThanhTien
            End If
        Next
        Return dTotal
    End Function
    ''' <summary>
    ''' Accumulates into the caller's variables without zeroing them first, so callers must pass
    ''' them in as 0. It always returns True. Example: two AutoPost items with quantities 1 and 2
    ''' and amounts 100 and 200, starting from 0 and 0, leave dQuantity = 3 and dAmount = 300.
    ''' </summary>
    Public Function GetTotal_Quantity_Amount(ByRef dQuantity As Double, ByRef dAmount As Double) As Boolean
        Dim pItem As DATA_FOExtraCharge_Details_Cls
        For Each pItem In Me
            If pItem.AutoPost = True Then
                dQuantity = dQuantity + pItem.SoLuong
                dAmount = dAmount + pItem.ThanhTien
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' When set, it is copied onto every item that GetObject builds, and left untouched when
    ''' Nothing.
    ''' </summary>
    Public Property ReportFileName As String
    Public Property TableNameNguoiDung As String
    Public Property TableNameNguoiDung2 As String


    ''' <summary>
    ''' Keys the item by its own Count value, and the single-argument Remove looks it up the same
    ''' way. Every Load method and CreateObjectDetails use this overload, so two items with the same
    ''' Count make SortedList.Add throw; the message is shown and the second item is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOExtraCharge_Details_Cls)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keys the item by the list's current size, so with 3 items held the new key is 3. The
    ''' ColCount argument is not read. An Integer second argument resolves to this overload rather
    ''' than the Object one.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOExtraCharge_Details_Cls, ByRef ColCount As Integer)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Uses the caller's key as given. A duplicate key makes SortedList.Add throw, which ends in a
    ''' message box and no insertion.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOExtraCharge_Details_Cls, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys by the item's database ID whatever Boolean is passed. It pairs with Remove(mObj,
    ''' KeyID).
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOExtraCharge_Details_Cls, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces mObj with a fresh item, copies the connection, table name, IO method and title from
    ''' the collection, and maps row columns by position (0 to 21). The stored procedure's column
    ''' order must match this list. DBNull becomes 0, an empty string, Guid.Empty or BNH_MIN_DATE.
    ''' On an exception it shows the message and returns False, and mObj may then be only partly
    ''' filled.
    ''' </summary>
    Private Function GetObject(ByRef mObj As DATA_FOExtraCharge_Details_Cls, ByRef mRow As Object) As Boolean
        Try
            mObj = New DATA_FOExtraCharge_Details_Cls
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Guid = IIf(Not IsDBNull(mRow(1)), mRow(1), System.Guid.Empty)
            mObj.Parent = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.ParentGUID = IIf(Not IsDBNull(mRow(3)), mRow(3), System.Guid.Empty)
            mObj.InHouse = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.InHouseGUID = IIf(Not IsDBNull(mRow(5)), mRow(5), System.Guid.Empty)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(6)), mRow(6), BNH_MIN_DATE)
            mObj.MaTK = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.TenTK = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            mObj.SoLuong = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.DonGia = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.ThanhTien = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.Status = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(14)), mRow(14), BNH_MIN_DATE)
            mObj.NguoiDung2.ID = IIf(Not IsDBNull(mRow(15)), mRow(15), 0)
            mObj.TGTN2 = IIf(Not IsDBNull(mRow(16)), mRow(16), BNH_MIN_DATE)
            mObj.GhiChu = IIf(Not IsDBNull(mRow(17)), mRow(17), "")
            mObj.NgayThu = IIf(Not IsDBNull(mRow(18)), mRow(18), 0)
            mObj.AutoPost = IIf(Not IsDBNull(mRow(19)), mRow(19), 0)
            mObj.TuNgay = IIf(Not IsDBNull(mRow(20)), mRow(20), 0)
            mObj.DenNgay = IIf(Not IsDBNull(mRow(21)), mRow(21), 0)
            Return True
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Builds a six-column table whose column order matches the value order in Rows.Add below. Only
    ''' the date, quantity, unit price, amount, AutoPost flag and note are carried; IDs and GUIDs
    ''' are not. Rows come out in key order, and an empty collection gives an empty table with the
    ''' columns already defined.
    ''' </summary>
    Public Function ToTVPDataTable() As DataTable
        Dim tbTemp = New DataTable
        tbTemp.Columns.Add("NgayThang", GetType(System.DateTime))
        tbTemp.Columns.Add("SoLuong", GetType(Double))
        tbTemp.Columns.Add("DonGia", GetType(Double))
        tbTemp.Columns.Add("ThanhTien", GetType(Double))
        tbTemp.Columns.Add("AutoPost", GetType(Boolean))
        tbTemp.Columns.Add("GhiChu", GetType(String))

        ' Reads mCol.Values directly, so the order is the SortedList key order, the same as For
        ' Each over the collection.
        For Each pItem As DATA_FOExtraCharge_Details_Cls In mCol.Values
            tbTemp.Rows.Add(pItem.NgayThang, pItem.SoLuong, pItem.DonGia, pItem.ThanhTien, pItem.AutoPost, pItem.GhiChu)
        Next

        Return tbTemp
    End Function

    ''' <summary>
    ''' The procedure name is built from TableName, so a collection made with New(Table) reads from
    ''' that table's "_Load_All" procedure. The collection is not cleared first, so calling this
    ''' twice appends the rows again.
    ''' </summary>
    Public Overloads Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim mSql As String
            mSql = Me.TableName & "_Load_All"
            Dim mCommand As New SqlClient.SqlCommand
            mCommand.CommandText = mSql
            mCommand.Connection = Me.DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            Dim mDataReader As SqlClient.SqlDataReader
            ' Assumes DBWork is already open; a closed connection makes ExecuteReader throw, and
            ' the catch returns False.
            mDataReader = mCommand.ExecuteReader
            Dim ArrList As New ArrayList
            Dim mObj As DATA_FOExtraCharge_Details_Cls
            Dim myValues() As Object
            While mDataReader.Read
                ' A new array is allocated for each row so that every ArrayList entry holds its
                ' own values. Reusing one array would leave every entry pointing at the last row
                ' read.
                ReDim myValues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(myValues)
                ArrList.Add(myValues)
                myValues = Nothing
            End While
            ' All rows are buffered and the reader is closed before any item is built. This frees
            ' the connection and lets the progress maximum be set to the exact row count.
            mDataReader.Close()
            ' prg is late-bound and only needs settable Maximum and Value members, such as a
            ' ProgressBar. It is reset to 0 when the load finishes.
            If (prg IsNot Nothing) Then
                prg.Maximum = ArrList.Count
                prg.Value = 0
            End If
            Dim mRow As Object
            For Each mRow In ArrList
                GetObject(mObj, mRow)
                Me.Add(mObj)
                If (prg IsNot Nothing) Then prg.Value = prg.Value + 1
                mObj = Nothing
            Next
            If (prg IsNot Nothing) Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Creates one detail per whole day between arrival and departure, using TimeSpan.Days, which
    ''' drops any partial day. Example: arrival on the 10th at 14:00 and departure on the 13th at
    ''' 12:00 give 2 days 22 hours, so Days = 2 and items are dated the 10th and 11th. A departure
    ''' on or before the arrival gives no items. The items are not saved here.
    ''' </summary>
    Public Function CreateObjectDetails(ByVal dArr As Date,
                                        dDep As Date,
                                        mObjNguoiDung As BNH_SECURYTY05.BSNguoiDung,
                                        sMaTK As String,
                                        sTenTK As String,
                                        ByRef DBW As SqlConnection) As Boolean
        Dim iDay As System.TimeSpan = dDep.Subtract(dArr)
        For i As Integer = 1 To iDay.Days
            Dim mDetail As New DATA_FOExtraCharge_Details_Cls
            mDetail.DBWork = DBW
            ' i starts at 1, so the first item falls on the arrival date itself, with the time
            ' stripped by .Date.
            mDetail.NgayThang = dArr.AddDays(i - 1).Date
            mDetail.MaTK = sMaTK
            mDetail.TenTK = sTenTK
            Me.Add(mDetail)
        Next
        Return True
    End Function
    Public Overloads Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim mSql As String
            mSql = Me.TableName & "_Load_ByNgayThang"
            Dim mCommand As New SqlClient.SqlCommand
            mCommand.CommandText = mSql
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            mCommand.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            mCommand.CommandType = CommandType.StoredProcedure
            Dim mDataReader As SqlClient.SqlDataReader
            mDataReader = mCommand.ExecuteReader
            Dim ArrList As New ArrayList
            Dim mObj As DATA_FOExtraCharge_Details_Cls
            Dim myValues() As Object
            While mDataReader.Read
                ReDim myValues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(myValues)
                ArrList.Add(myValues)
                myValues = Nothing
            End While
            mDataReader.Close()
            If (prg IsNot Nothing) Then
                prg.Maximum = ArrList.Count
                prg.Value = 0
            End If
            Dim mRow As Object
            For Each mRow In ArrList
                GetObject(mObj, mRow)
                Me.Add(mObj)
                If (prg IsNot Nothing) Then prg.Value = prg.Value + 1
                mObj = Nothing
            Next
            If (prg IsNot Nothing) Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
    ''' <summary>
    ''' Unlike LoadAll, the procedure name is fixed rather than built from TableName, so this always
    ''' reads the default details table.
    ''' </summary>
    Public Overloads Function LoadByInHouse_MaTK(ByVal nInHouse As Integer, sMaTK As String, Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim mSql As String
            mSql = "DATA_FOExtraCharge_Details_Load_InHouse_MaTK"
            Dim mCommand As New SqlClient.SqlCommand
            mCommand.CommandText = mSql
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarInHouse", nInHouse)
            mCommand.Parameters.AddWithValue("@mvarMaTK", sMaTK)
            mCommand.CommandType = CommandType.StoredProcedure
            Dim mDataReader As SqlClient.SqlDataReader
            mDataReader = mCommand.ExecuteReader
            Dim ArrList As New ArrayList
            Dim mObj As DATA_FOExtraCharge_Details_Cls
            Dim myValues() As Object
            While mDataReader.Read
                ReDim myValues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(myValues)
                ArrList.Add(myValues)
                myValues = Nothing
            End While
            mDataReader.Close()
            If (prg IsNot Nothing) Then
                prg.Maximum = ArrList.Count
                prg.Value = 0
            End If
            Dim mRow As Object
            For Each mRow In ArrList
                GetObject(mObj, mRow)
                Me.Add(mObj)
                If (prg IsNot Nothing) Then prg.Value = prg.Value + 1
                mObj = Nothing
            Next
            If (prg IsNot Nothing) Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
    ''' <summary>
    ''' Also uses a fixed procedure name, filtering by parent and account code.
    ''' </summary>
    Public Overloads Function LoadByParent_MaTK(ByVal nParent As Integer, sMaTK As String, Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim mSql As String
            mSql = "DATA_FOExtraCharge_Details_Load_ByParent_MaTK"
            Dim mCommand As New SqlClient.SqlCommand
            mCommand.CommandText = mSql
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarParent", nParent)
            mCommand.Parameters.AddWithValue("@mvarMaTK", sMaTK)
            mCommand.CommandType = CommandType.StoredProcedure
            Dim mDataReader As SqlClient.SqlDataReader
            mDataReader = mCommand.ExecuteReader
            Dim ArrList As New ArrayList
            Dim mObj As DATA_FOExtraCharge_Details_Cls
            Dim myValues() As Object
            While mDataReader.Read
                ReDim myValues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(myValues)
                ArrList.Add(myValues)
                myValues = Nothing
            End While
            mDataReader.Close()
            If (prg IsNot Nothing) Then
                prg.Maximum = ArrList.Count
                prg.Value = 0
            End If
            Dim mRow As Object
            For Each mRow In ArrList
                GetObject(mObj, mRow)
                Me.Add(mObj)
                If (prg IsNot Nothing) Then prg.Value = prg.Value + 1
                mObj = Nothing
            Next
            If (prg IsNot Nothing) Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Loads every detail of one parent through a fixed procedure name. Results are appended to
    ''' existing items.
    ''' </summary>
    Public Overloads Function LoadByParent(ByVal nParent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim mSql As String
            mSql = "DATA_FOExtraCharge_Details_Load_ByParent"
            Dim mCommand As New SqlClient.SqlCommand
            mCommand.CommandText = mSql
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.AddWithValue("@mvarParent", nParent)
            mCommand.CommandType = CommandType.StoredProcedure
            Dim mDataReader As SqlClient.SqlDataReader
            mDataReader = mCommand.ExecuteReader
            Dim ArrList As New ArrayList
            Dim mObj As DATA_FOExtraCharge_Details_Cls
            Dim myValues() As Object
            While mDataReader.Read
                ReDim myValues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(myValues)
                ArrList.Add(myValues)
                myValues = Nothing
            End While
            mDataReader.Close()
            If (prg IsNot Nothing) Then
                prg.Maximum = ArrList.Count
                prg.Value = 0
            End If
            Dim mRow As Object
            For Each mRow In ArrList
                GetObject(mObj, mRow)
                Me.Add(mObj)
                If (prg IsNot Nothing) Then prg.Value = prg.Value + 1
                mObj = Nothing
            Next
            If (prg IsNot Nothing) Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Each item deletes itself according to its DataIOMethod; items with any other method are not
    ''' deleted in the database. All items are then cleared from memory either way. The clearing
    ''' comes after the loop so that the enumerator is never invalidated mid-walk.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim pDetail As DATA_FOExtraCharge_Details_Cls
            Dim pEnum As IDictionaryEnumerator = mCol.GetEnumerator
            While pEnum.MoveNext
                pDetail = pEnum.Value
                If pDetail.DataIOMethod = BNHDatabeseIOMethod.Executed_Storeprocedure Then
                    pDetail.Delete(True)

                ElseIf pDetail.DataIOMethod = BNHDatabeseIOMethod.Execute_Sql_String Then
                    pDetail.Delete()
                End If
            End While
            Me.RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same per-item dispatch as Delete but keeps every item in the collection. An item
    ''' whose DataIOMethod is neither value is skipped without notice.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim pDetail As DATA_FOExtraCharge_Details_Cls
            Dim pEnum As IDictionaryEnumerator = mCol.GetEnumerator
            While pEnum.MoveNext

                pDetail = pEnum.Value
                If pDetail.DataIOMethod = BNHDatabeseIOMethod.Executed_Storeprocedure Then
                    pDetail.Save(True)

                ElseIf pDetail.DataIOMethod = BNHDatabeseIOMethod.Execute_Sql_String Then
                    pDetail.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function


    ''' <summary>
    ''' Looks up by key. SortedList returns Nothing for a key that is not present, so a miss gives
    ''' Nothing rather than an error. An Integer argument binds to the positional overload below, so
    ''' an Integer key has to be passed as Object to reach this one.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DATA_FOExtraCharge_Details_Cls
        Get
            Item = Nothing
            Try
                Item = mCol(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Walks the items in key order and returns the nPos-th, counting from 0. For example, with
    ''' keys 5, 2 and 9, position 0 is the item keyed 2. An out-of-range position returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As DATA_FOExtraCharge_Details_Cls
        Get

            Item = Nothing
            Dim i As Integer
            Try
                For Each pItem As DATA_FOExtraCharge_Details_Cls In Me
                    If i = nPos Then
                        Item = pItem
                        Exit For
                    End If
                    i = i + 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' Hands out the SortedList's Values enumerator, so adding or removing items during a For Each
    ''' throws. Delete(IsAccess) copies the values first for that reason.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' Removes by the item's Count value, mirroring the single-argument Add. SortedList.Remove does
    ''' nothing for a missing key, so an item added under another kind of key stays in place.
    ''' </summary>
    Public Sub Remove(ByRef mObj As DATA_FOExtraCharge_Details_Cls)
        Try
            mCol.Remove(mObj.Count)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Mirrors Add(mObj, KeyID) by removing under the item's ID.
    ''' </summary>
    Public Sub Remove(ByRef mObj As DATA_FOExtraCharge_Details_Cls, ByRef KeyID As Boolean)
        Try
            mCol.Remove(mObj.ID)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the entry keyed ColCount; mObj is not used to find it.
    ''' </summary>
    Public Sub Remove(ByRef mObj As DATA_FOExtraCharge_Details_Cls, ByRef ColCount As Integer)
        Try
            mCol.Remove(ColCount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the entry with this exact key; a key that is not present is ignored.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub New()
        mCol = New SortedList
        Me.TableName = "DATA_FOExtraCharge_Details"
    End Sub
    ''' <summary>
    ''' The default table name is set first and then replaced by Table, which drives the "_Load_All"
    ''' and "_Load_ByNgayThang" procedure names.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mCol = New SortedList
        Me.TableName = "DATA_FOExtraCharge_Details"
        Me.TableName = Table
    End Sub
    ''' <summary>
    ''' The combo shows each item through the item's ToString unless the caller sets DisplayMember.
    ''' The list is cleared first, so it mirrors the collection exactly.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim pItem As DATA_FOExtraCharge_Details_Cls
        Try
            cbShow.Items.Clear()
            For Each pItem In mCol.Values
                cbShow.Items.Add(pItem)
                pItem = Nothing
            Next
            Return True
        Catch ex As Exception

            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' A linear scan in key order that returns the first item with a matching ID, or Nothing. It
    ''' works however the items were keyed.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As DATA_FOExtraCharge_Details_Cls
        FindByID = Nothing
        Try
            For Each pItem As DATA_FOExtraCharge_Details_Cls In Me
                If pItem.ID = ID Then
                    FindByID = pItem
                    Exit Function
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    'Save All Objects of Collections To Table In DataBase with IsAccess by user
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim pItem As DATA_FOExtraCharge_Details_Cls
            For Each pItem In Me
                pItem.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'Delete All Objects of Collections To Table In DataBase with IsAccess by User
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim pItem As DATA_FOExtraCharge_Details_Cls
            ' Iterates over a copy of the values because Me.Remove changes mCol, which would break
            ' a live enumerator. Me.Remove(pItem) removes by the item's Count, so items added
            ' under another kind of key are deleted in the database but stay in the collection.
            For Each pItem In New ArrayList(mCol.Values)
                pItem.Delete(IsAccess)
                Me.Remove(pItem)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
