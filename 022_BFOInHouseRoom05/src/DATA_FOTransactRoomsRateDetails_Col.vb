' Keeps a keyed, sorted collection of rate-detail objects and moves them between the database and
' the UI. Each Load method runs a stored procedure named from TableName plus a suffix, either on
' SQL Server through DBWork or through OLE DB on ACCWork. It buffers every returned row as an
' object array and closes the reader. Only then does it turn each row into an item with GetObject
' and store it through the single-argument Add. Save and Delete pass the work on to each item, and
' ToTVPDataTable, ShowToComboBox and the Find methods read the stored items in ascending key
' order.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Windows.Forms

Public Class DATA_FOTransactRoomsRateDetails_Col
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Items are held sorted by key, so every For Each over Me or mCol.Values returns them in
    ''' ascending key order, not insertion order. Keys must be comparable with each other, so mixing
    ''' Add overloads that supply keys of different types makes later adds throw.
    ''' </summary>
    Private mCol As SortedList = New SortedList

    Public Property ConnectStringPRIRELORServer As String = ""
    Public Property IsSaveInput As Boolean
    Public Property NguoiDung As BNH_SECURYTY05.BSNguoiDung
    ''' <summary>
    ''' When set, this is copied onto every item GetObject builds; when Nothing, each item keeps its
    ''' own value.
    ''' </summary>
    Public Property ReportFileName As String
    ''' <summary>
    ''' When set, this replaces the table name of each item's first user object before it loads;
    ''' TableNameNguoiDung2 does the same for the second.
    ''' </summary>
    Public Property TableNameNguoiDung As String
    Public Property TableNameNguoiDung2 As String

    ''' <summary>
    ''' Keys the item by its own Count property, the same key Remove(mObj) later uses. A duplicate
    ''' key makes SortedList throw, the error is shown in a message box and the item is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOTransactRoomsRateDetails_Cls)
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The key is the collection's size before the add, so starting empty, successive calls use
    ''' keys 0, 1, 2. After a removal the next size-based key can equal a key still in use, and that
    ''' add then fails with a message box.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOTransactRoomsRateDetails_Cls, ByRef ColCount As Integer)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The caller's key goes in as given; a Nothing key or one already present raises an error that
    ''' is shown rather than rethrown.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOTransactRoomsRateDetails_Cls, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys the item by its ID; the Boolean only selects this overload. Two items with the same ID,
    ''' such as two unsaved items with ID 0, cannot both be stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As DATA_FOTransactRoomsRateDetails_Cls, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Column order and types here must match what the consumer of this table expects, because rows
    ''' are added by position. Only eight item fields are written, and ID, Guid, Parent and the user
    ''' fields are left out.
    ''' </summary>
    Public Function ToTVPDataTable() As DataTable
        Dim m_Return As New DataTable()
        With m_Return
            .Columns.Add("NgayThang", GetType(Date))
            .Columns.Add("Rate", GetType(Double))
            .Columns.Add("RateNET", GetType(Double))
            .Columns.Add("PackageCode", GetType(String))
            .Columns.Add("GhiChu", GetType(String))
            .Columns.Add("NgayThu", GetType(Short))
            .Columns.Add("BKFCode", GetType(String))
            .Columns.Add("PKGCode2", GetType(String))
        End With
        ' Rows follow the sorted key order of mCol, not load order.
        For Each tmpCls As DATA_FOTransactRoomsRateDetails_Cls In mCol.Values
            With m_Return
                ' The sixth value (NgayThu) is written as 0 for every row, whatever the item
                ' holds.
                .Rows.Add(tmpCls.NgayThang, tmpCls.Rate, tmpCls.RateNET,
                          tmpCls.PackageCode, tmpCls.GhiChu, 0, tmpCls.BKFCode, tmpCls.PKGCode2)
            End With
        Next
        Return m_Return
    End Function

    ''' <summary>
    ''' Maps a 15-column OLE DB row to a new item by position: 0 ID, 1 Guid, 2 Parent, 3 ParentGuid,
    ''' 4 NgayThang, 5 Rate, 6 RateNET, 7 PackageCode, 8 GhiChu, 9 and 11 the two user IDs, 10 and
    ''' 12 their times, 13 CapDo, 14 FlagType. DBNull becomes 0, Guid.Empty, "" or BNH_MIN_DATE. On
    ''' error it shows a message and returns False, but mObj already points at the partly filled
    ''' item.
    ''' </summary>
    Private Function GetObject(ByRef mObj As DATA_FOTransactRoomsRateDetails_Cls, ByRef mRow As Object,
                               ByRef IsAccess As Boolean) As Boolean
        Try
            ' The new object is assigned to the caller's ByRef variable right away, so the caller
            ' has an object even when a later column read fails.
            mObj = New DATA_FOTransactRoomsRateDetails_Cls
            mObj.ACCWork = Me.ACCWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Guid = IIf(Not IsDBNull(mRow(1)), mRow(1), System.Guid.Empty)
            mObj.Parent = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.ParentGuid = IIf(Not IsDBNull(mRow(3)), mRow(3), System.Guid.Empty)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(4)), mRow(4), BNH_MIN_DATE)
            mObj.Rate = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.RateNET = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.PackageCode = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.GhiChu = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(10)), mRow(10), BNH_MIN_DATE)
            mObj.NguoiDung2.ID = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.TGTN2 = IIf(Not IsDBNull(mRow(12)), mRow(12), BNH_MIN_DATE)
            mObj.CapDo = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(14)), mRow(14), 0)
            With mObj.NguoiDung
                .ACCWork = Me.ACCWork
                .DataIOMethod = Me.DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then .TableName = TableNameNguoiDung
                ' Both user objects are loaded even when their ID fell back to 0, unlike the SQL
                ' overload below.
                .Load(True)
            End With
            With mObj.NguoiDung2
                .ACCWork = Me.ACCWork
                .DataIOMethod = Me.DataIOMethod
                If Not TableNameNguoiDung2 Is Nothing Then .TableName = TableNameNguoiDung2
                .Load(True)
            End With
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' SQL Server version of the mapping above: same column positions plus NgayThu at index 15, so
    ''' the procedure's result must have at least 16 columns or the read fails and the message box
    ''' shows. Items get DBWork instead of ACCWork.
    ''' </summary>
    Private Function GetObject(ByRef mObj As DATA_FOTransactRoomsRateDetails_Cls, ByRef mRow As Object) As Boolean
        Try
            mObj = New DATA_FOTransactRoomsRateDetails_Cls
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Guid = IIf(Not IsDBNull(mRow(1)), mRow(1), System.Guid.Empty)
            mObj.Parent = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.ParentGuid = IIf(Not IsDBNull(mRow(3)), mRow(3), System.Guid.Empty)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(4)), mRow(4), BNH_MIN_DATE)
            mObj.Rate = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.RateNET = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.PackageCode = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.GhiChu = IIf(Not IsDBNull(mRow(8)), mRow(8), "")
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(10)), mRow(10), BNH_MIN_DATE)
            mObj.NguoiDung2.ID = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.TGTN2 = IIf(Not IsDBNull(mRow(12)), mRow(12), BNH_MIN_DATE)
            mObj.CapDo = IIf(Not IsDBNull(mRow(13)), mRow(13), 0)
            mObj.FlagType = IIf(Not IsDBNull(mRow(14)), mRow(14), 0)
            mObj.NgayThu = IIf(Not IsDBNull(mRow(15)), mRow(15), 0)
            With mObj.NguoiDung
                .DBWork = Me.DBWork
                .DataIOMethod = Me.DataIOMethod
                If Not TableNameNguoiDung Is Nothing Then .TableName = TableNameNguoiDung
                ' Loads the user only for a positive ID, so a DBNull or 0 user column skips the
                ' lookup and the user object keeps just its ID.
                If .ID > 0 Then .Load()
            End With
            With mObj.NguoiDung2
                .DBWork = Me.DBWork
                .DataIOMethod = Me.DataIOMethod
                If Not TableNameNguoiDung2 Is Nothing Then .TableName = TableNameNguoiDung2
                If .ID > 0 Then .Load()
            End With
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends the rows of TableName_Load_All to the collection without clearing it first, so
    ''' calling it twice tries to add the same keys again. It returns True on success and False
    ''' after a shown error.
    ''' </summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim strSQL As String
            Dim cmdTmp As New SqlCommand
            Dim drTmp As SqlDataReader
            strSQL = Me.TableName & "_Load_All"
            cmdTmp.CommandText = strSQL
            cmdTmp.Connection = Me.DBWork
            cmdTmp.CommandType = CommandType.StoredProcedure
            'Thực thi thủ tục
            drTmp = cmdTmp.ExecuteReader
            'Gán kết quả trả về vào mCon Collection
            Dim mTmp As New ArrayList
            ' Every row is copied into its own array before any item is built, so the reader is
            ' closed before GetObject runs, including the user loads that receive the same DBWork
            ' connection.
            While drTmp.Read
                Dim mStr(drTmp.FieldCount - 1) As Object
                drTmp.GetValues(mStr)
                mTmp.Add(mStr)
                ' Clearing the variable makes the next pass allocate a new array instead of
                ' overwriting one already stored in mTmp.
                mStr = Nothing
            End While
            drTmp.Close()
            'Khởi động progressbar
            If Not prg Is Nothing Then
                ' prg is late-bound, so any object with settable Maximum and Value members works.
                ' With 40 rows, Maximum is 40 and Value climbs from 0 to 40, then resets to 0 at
                ' the end.
                prg.Maximum = mTmp.Count
                prg.Value = 0
            End If
            Dim mRow As Object
            Dim mObj As DATA_FOTransactRoomsRateDetails_Cls
            For Each mRow In mTmp
                ' GetObject's return value is not checked, so an item that failed mid-mapping is
                ' still added.
                GetObject(mObj, mRow)
                Add(mObj)
                'Cập nhật progressbar
                If Not prg Is Nothing Then prg.Value += 1
                mObj = Nothing
            Next
            'Tắt progressbar
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OLE DB version of LoadAll, on ACCWork with the 15-column mapping; it has no progress
    ''' reporting. The Boolean only selects the overload.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim strSQL As String
            Dim cmdTmp As New OleDbCommand
            Dim drTmp As OleDbDataReader
            strSQL = Me.TableName & "_Load_All"
            cmdTmp.CommandText = strSQL
            cmdTmp.Connection = Me.ACCWork
            cmdTmp.CommandType = CommandType.StoredProcedure
            'Thực thi thủ tục
            drTmp = cmdTmp.ExecuteReader
            'Gán kết quả trả về vào mCon Collection
            Dim mTmp As New ArrayList
            While drTmp.Read
                Dim mStr(drTmp.FieldCount - 1) As Object
                drTmp.GetValues(mStr)
                mTmp.Add(mStr)
                mStr = Nothing
            End While
            drTmp.Close()
            Dim mRow As Object
            Dim mObj As DATA_FOTransactRoomsRateDetails_Cls
            For Each mRow In mTmp
                GetObject(mObj, mRow, True)
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Passes both bounds to TableName_Load_ByNgayThang; which rows fall in the range, and whether
    ''' the ends are included, is decided by the procedure.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim strSQL As String
            Dim cmdTmp As New SqlCommand
            Dim drTmp As SqlDataReader
            strSQL = Me.TableName & "_Load_ByNgayThang"
            cmdTmp.CommandText = strSQL
            cmdTmp.Connection = Me.DBWork
            cmdTmp.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdTmp.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdTmp.CommandType = CommandType.StoredProcedure
            'Thực thi thủ tục
            drTmp = cmdTmp.ExecuteReader
            'Gán kết quả trả về vào mCon Collection
            Dim mTmp As New ArrayList
            While drTmp.Read
                Dim mStr(drTmp.FieldCount - 1) As Object
                drTmp.GetValues(mStr)
                mTmp.Add(mStr)
                mStr = Nothing
            End While
            drTmp.Close()
            'Khởi động progressbar
            If Not prg Is Nothing Then
                prg.Maximum = mTmp.Count
                prg.Value = 0
            End If
            Dim mRow As Object
            Dim mObj As DATA_FOTransactRoomsRateDetails_Cls
            For Each mRow In mTmp
                GetObject(mObj, mRow)
                Add(mObj)
                'Cập nhật progressbar
                If Not prg Is Nothing Then prg.Value += 1
                mObj = Nothing
            Next
            'Tắt progressbar
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Loads the children of one parent record by its integer ID through TableName_Load_ByParent,
    ''' appending to whatever is already held.
    ''' </summary>
    Public Function LoadByParent(ByRef nIDInHouse As Integer,
                                 Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim strSQL As String
            Dim cmdTmp As New SqlCommand
            Dim drTmp As SqlDataReader
            strSQL = TableName & "_Load_ByParent"
            cmdTmp.CommandText = strSQL
            cmdTmp.Connection = DBWork
            cmdTmp.Parameters.AddWithValue("@mvarParent", nIDInHouse)
            cmdTmp.CommandType = CommandType.StoredProcedure
            'Thực thi thủ tục
            drTmp = cmdTmp.ExecuteReader
            'Gán kết quả trả về vào mCon Collection
            Dim mTmp As New ArrayList
            While drTmp.Read
                Dim mStr(drTmp.FieldCount - 1) As Object
                drTmp.GetValues(mStr)
                mTmp.Add(mStr)
                mStr = Nothing
            End While
            drTmp.Close()
            'Khởi động progressbar
            If Not prg Is Nothing Then
                prg.Maximum = mTmp.Count
                prg.Value = 0
            End If
            Dim mRow As Object
            Dim mObj As DATA_FOTransactRoomsRateDetails_Cls
            For Each mRow In mTmp
                GetObject(mObj, mRow)
                Add(mObj)
                'Cập nhật progressbar
                If Not prg Is Nothing Then prg.Value += 1
                mObj = Nothing
            Next
            'Tắt progressbar
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The procedure name here is fixed, so a collection built with New(Table) still calls
    ''' DATA_FOTransactRoomsRateDetails_Load_ByParentGUID.
    ''' </summary>
    Public Function LoadByParentGUID(ByRef sGUID As Guid,
                                     Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim strSQL As String
            Dim cmdTmp As New SqlCommand
            Dim drTmp As SqlDataReader
            strSQL = "DATA_FOTransactRoomsRateDetails" & "_Load_ByParentGUID"
            cmdTmp.CommandText = strSQL
            cmdTmp.Connection = DBWork
            cmdTmp.Parameters.AddWithValue("@mvarParentGUID", sGUID)
            cmdTmp.CommandType = CommandType.StoredProcedure
            'Thực thi thủ tục
            drTmp = cmdTmp.ExecuteReader
            'Gán kết quả trả về vào mCon Collection
            Dim mTmp As New ArrayList
            While drTmp.Read
                Dim mStr(drTmp.FieldCount - 1) As Object
                drTmp.GetValues(mStr)
                mTmp.Add(mStr)
                mStr = Nothing
            End While
            drTmp.Close()
            'Khởi động progressbar
            If Not prg Is Nothing Then
                prg.Maximum = mTmp.Count
                prg.Value = 0
            End If
            Dim mRow As Object
            Dim mObj As DATA_FOTransactRoomsRateDetails_Cls
            For Each mRow In mTmp
                GetObject(mObj, mRow)
                Add(mObj)
                'Cập nhật progressbar
                If Not prg Is Nothing Then prg.Value += 1
                mObj = Nothing
            Next
            'Tắt progressbar
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Also uses a fixed procedure name and reports no progress; it passes the parent ID and one
    ''' date and appends every row returned.
    ''' </summary>
    Public Function LoadByParentNgayThang(ByVal nIDInHouse As Integer, ByVal dNgayThang As DateTime) As Boolean
        Try
            Dim strSQL As String
            Dim cmdTmp As New SqlCommand
            Dim drTmp As SqlDataReader
            strSQL = "DATA_FOTransactRoomsRateDetails" & "_Load_ByParent_NgayThang"
            cmdTmp.CommandText = strSQL
            cmdTmp.Connection = DBWork
            cmdTmp.Parameters.AddWithValue("@mvarParent", nIDInHouse)
            cmdTmp.Parameters.AddWithValue("@mvarNgayThang", dNgayThang)
            cmdTmp.CommandType = CommandType.StoredProcedure
            'Thực thi thủ tục
            drTmp = cmdTmp.ExecuteReader
            'Gán kết quả trả về vào mCon Collection
            Dim mTmp As New ArrayList
            While drTmp.Read
                Dim mStr(drTmp.FieldCount - 1) As Object
                drTmp.GetValues(mStr)
                mTmp.Add(mStr)
                mStr = Nothing
            End While
            drTmp.Close()
            Dim mRow As Object
            Dim mObj As DATA_FOTransactRoomsRateDetails_Cls
            For Each mRow In mTmp
                GetObject(mObj, mRow)
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OLE DB version of LoadByNgayThang, using ACCWork and the 15-column mapping.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Try
            Dim strSQL As String
            Dim cmdTmp As New OleDbCommand
            Dim drTmp As OleDbDataReader
            strSQL = Me.TableName & "_Load_ByNgayThang"
            cmdTmp.CommandText = strSQL
            cmdTmp.Connection = Me.ACCWork
            cmdTmp.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cmdTmp.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cmdTmp.CommandType = CommandType.StoredProcedure
            'Thực thi thủ tục
            drTmp = cmdTmp.ExecuteReader
            'Gán kết quả trả về vào mCon Collection
            Dim mTmp As New ArrayList
            While drTmp.Read
                Dim mStr(drTmp.FieldCount - 1) As Object
                drTmp.GetValues(mStr)
                mTmp.Add(mStr)
                mStr = Nothing
            End While
            drTmp.Close()
            Dim mRow As Object
            Dim mObj As DATA_FOTransactRoomsRateDetails_Cls
            For Each mRow In mTmp
                GetObject(mObj, mRow, True)
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Each item deletes itself by its own DataIOMethod: ACC uses Delete(True), SQL uses Delete(),
    ''' and any other value is skipped. The collection is cleared only after every item has gone
    ''' through; an exception stops the loop, leaves all items in memory and returns False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As DATA_FOTransactRoomsRateDetails_Cls
            Dim myEnum As IDictionaryEnumerator = mCol.GetEnumerator()
            While myEnum.MoveNext
                mObj = myEnum.Value
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.ACC Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQL Then
                    mObj.Delete()
                End If
            End While
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same per-item dispatch as Delete, but the items stay in the collection afterward.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As DATA_FOTransactRoomsRateDetails_Cls
            Dim myEnum As IDictionaryEnumerator = mCol.GetEnumerator()
            While myEnum.MoveNext
                mObj = myEnum.Value
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.ACC Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQL Then
                    mObj.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Lookup by key. SortedList returns Nothing for a missing key, while a Nothing key raises an
    ''' error that is shown in a message box. An Integer argument binds to the positional overload
    ''' below instead, so an integer key has to be passed typed as Object.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DATA_FOTransactRoomsRateDetails_Cls
        Get
            Try
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Position is counted in sorted key order. With keys 5, 2 and 9, Item(1) returns the item
    ''' keyed 5. The walk takes linear time, and an out-of-range position returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As DATA_FOTransactRoomsRateDetails_Cls
        Get
            Try
                Dim Pos As Integer
                For Each mClass As DATA_FOTransactRoomsRateDetails_Cls In Me
                    If Pos = nPos Then
                        Item = mClass
                        Exit Property
                    End If
                    Pos = Pos + 1
                Next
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

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Returns the values, not key/value pairs, so For Each over Me yields items directly in
        ' key order. Adding or removing during that loop makes the enumerator throw.
        Return mCol.Values.GetEnumerator
    End Function

    Public Sub Remove(ByRef mObj As DATA_FOTransactRoomsRateDetails_Cls)
        Try
            ' Removes by the item's Count value, the same key the single-argument Add used.
            ' SortedList ignores a key it does not hold, so an item stored under another key
            ' stays.
            mCol.Remove(mObj.Count)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Remove(ByRef mObj As DATA_FOTransactRoomsRateDetails_Cls, ByRef KeyID As Boolean)
        Try
            ' Counterpart of Add(mObj, KeyID): removes by the item's ID.
            mCol.Remove(mObj.ID)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Remove(ByRef mObj As DATA_FOTransactRoomsRateDetails_Cls, ByRef ColCount As Integer)
        Try
            ' Removes by the given number, which must match the key type used when adding; mObj
            ' only selects the overload.
            mCol.Remove(ColCount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Default table name, which the Load procedure names are built from.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOTransactRoomsRateDetails"
    End Sub

    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = "DATA_FOTransactRoomsRateDetails"
        ' The caller's name replaces the default, so procedure names become Table plus the suffix,
        ' except in the two loaders with fixed names.
        TableName = Table
    End Sub

    ''' <summary>
    ''' Puts the item objects themselves into the combo box in key order, so the selected item can
    ''' be cast back. The text shown comes from the combo box's display settings or each item's
    ''' ToString.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            Dim mTmp As DATA_FOTransactRoomsRateDetails_Cls
            cbShow.Items.Clear()
            For Each mTmp In mCol.Values
                cbShow.Items.Add(mTmp)
                mTmp = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Linear search in key order that returns the first item with that ID, or Nothing when none
    ''' matches.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As DATA_FOTransactRoomsRateDetails_Cls
        Try
            For Each mClass As DATA_FOTransactRoomsRateDetails_Cls In Me
                If mClass.ID = ID Then
                    Return mClass
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Compares only the date parts, so an item stamped at 14:30 matches a search for the same day
    ''' at midnight. When several items share the day, the one with the lowest key is returned.
    ''' </summary>
    Public Function FindByDate(ByVal dNgay As Date) As DATA_FOTransactRoomsRateDetails_Cls
        Try
            For Each mClass As DATA_FOTransactRoomsRateDetails_Cls In Me
                If mClass.NgayThang.Date = dNgay.Date Then
                    Return mClass
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Passes the caller's flag to every item and ignores each item's own DataIOMethod, unlike
    ''' Save().
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mClass As DATA_FOTransactRoomsRateDetails_Cls In Me
                mClass.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' Iterates over a copy of the values, because Remove changes mCol and would break a
            ' live enumerator. Each item is removed by its Count key right after it is deleted, so
            ' a failure partway through leaves only the items not yet handled.
            For Each mClass As DATA_FOTransactRoomsRateDetails_Cls In New ArrayList(mCol.Values)
                mClass.Delete(IsAccess)
                Remove(mClass)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
