'REMARK FOR USE
Public Class BFOColFolio
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    'SERVICES ROUTINES '''''''''''''''''''''''''''''''
    Dim mCol As New SortedList
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Report file names for the draft and the folio. GetObject copies each one to every loaded
    ''' item only when it is not Nothing, and ReIndex copies both to the collection it builds.
    ''' </summary>
    Private mvarReportFileNameDraft As String
    Private mvarReportFileNameFolio As String
    Private mvarObjectParent As Object
    Private mvarTableNameInHouse As String
    Private mvarTableNameInHouseFrom As String
    ''' <summary>
    ''' Table name given to each loaded item's NguoiDung before its Load call. When it is Nothing,
    ''' that object keeps its own table name. NguoiDung2 never receives this value.
    ''' </summary>
    Private mvarTableNameNguoiDung As String

    Public Property ObjectParent() As Object
        Get
            Return mvarObjectParent
        End Get
        Set(ByVal value As Object)
            mvarObjectParent = value
        End Set
    End Property
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property
    Public Property ReportFileNameDraft() As String
        Get
            Return mvarReportFileNameDraft
        End Get
        Set(ByVal Value As String)
            mvarReportFileNameDraft = Value
        End Set
    End Property
    Public Property ReportFileNameFolio() As String
        Get
            Return mvarReportFileNameFolio
        End Get
        Set(ByVal Value As String)
            mvarReportFileNameFolio = Value
        End Set
    End Property
    Public Property TableNameInHouse() As String
        Get
            TableNameInHouse = mvarTableNameInHouse
        End Get
        Set(ByVal Value As String)
            mvarTableNameInHouse = Value
        End Set
    End Property
    Public Property TableNameInHouseFrom() As String
        Get
            TableNameInHouseFrom = mvarTableNameInHouseFrom
        End Get
        Set(ByVal Value As String)
            mvarTableNameInHouseFrom = Value
        End Set
    End Property
    Public Property TableNameNguoiDung() As String
        Get
            TableNameNguoiDung = mvarTableNameNguoiDung
        End Get
        Set(ByVal Value As String)
            mvarTableNameNguoiDung = Value
        End Set
    End Property
    'ADD NEW'

    Public Sub Add(ByRef mObj As BFOFolio)
        ' Keys from this overload are Integers compared by SortedList's default comparer. If the
        ' list already holds keys of another type from the keyed overloads, the comparison or the
        ' CInt conversion throws. The message box then shows the error and the object is not
        ' stored.
        Try
            ' The key is one more than the largest key present (0 when empty), so keys run 0, 1,
            ' 2 in insertion order and never reuse a key still held.
            mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'ADD NEW DUY NHAT COO KHOA'
    Public Sub Add(ByRef mObj As BFOFolio, ByRef Key As Object)
        ' The caller's key decides where the object falls in enumeration order, because values
        ' come back sorted by key. A duplicate key, a Nothing key, or a key that cannot be
        ' compared with the keys already held makes SortedList throw. The error is shown and the
        ' object is left out. Passing a Boolean picks the next overload instead of this one.
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'ADD NEW DUY NHAT COO KHOA LA ID'
    Public Sub Add(ByRef mObj As BFOFolio, ByRef KeyID As Boolean)
        ' The Boolean only selects this overload and its value is never read. The object's ID
        ' becomes the key, so a second object with the same ID raises ArgumentException, which is
        ' shown, and that object is dropped. A later keyless Add continues from the largest ID
        ' plus one: with IDs 15 and 40 held, the next key is 41.
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    'LAY OBJECT TU DATA TRONG DATABASE'
    Private Function GetObject(ByRef mObj As BFOFolio, ByRef mRow As Object) As Boolean
        ' Builds a new BFOFolio from one buffered row, reading columns by position, so the stored
        ' procedure's column order must match these indexes. The object takes this collection's
        ' connection, table name, IO method and title. A DBNull becomes 0, an empty string, False
        ' or Guid.Empty depending on the field. IIf evaluates both branches, so every index from 0
        ' to 42 is read in any case and a shorter row sends control to the outer catch.
        Try
            mObj = New BFOFolio
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            ' Copying only non-Nothing names lets a collection without report settings leave each
            ' new object's own values in place.
            If ReportFileNameDraft IsNot Nothing Then mObj.ReportFileNameDraft = ReportFileNameDraft
            If ReportFileNameFolio IsNot Nothing Then mObj.ReportFileNameFolio = ReportFileNameFolio
            ' Column 0 becomes ID, the value that the ID-keyed Add and Remove(mObj, True) use as
            ' the key.
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.NgayThang = IIf(IsDBNull(mRow(2)) = False, mRow(2), 0)
            mObj.InHouse = IIf(IsDBNull(mRow(3)) = False, mRow(3), 0)
            mObj.InHouseFrom = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)
            mObj.ParentRoot = IIf(IsDBNull(mRow(5)) = False, mRow(5), 0)
            mObj.FlagParent = IIf(IsDBNull(mRow(6)) = False, mRow(6), 0)
            mObj.Audited = IIf(IsDBNull(mRow(7)) = False, mRow(7), 0)
            mObj.DateCreate = IIf(IsDBNull(mRow(8)) = False, mRow(8), 0)
            mObj.Ma = IIf(IsDBNull(mRow(9)) = False, mRow(9), "")
            mObj.DienGiai = IIf(IsDBNull(mRow(10)) = False, mRow(10), "")
            mObj.DonVi = IIf(IsDBNull(mRow(11)) = False, mRow(11), "")
            mObj.DonGia = IIf(IsDBNull(mRow(12)) = False, mRow(12), 0)
            mObj.SoLuong = IIf(IsDBNull(mRow(13)) = False, mRow(13), 0)
            mObj.ThanhTien = IIf(IsDBNull(mRow(14)) = False, mRow(14), 0)
            mObj.Status = IIf(IsDBNull(mRow(15)) = False, mRow(15), 0)
            ' NguoiDung is read through its property and its ID is set in place, so the new
            ' BFOFolio must already hold a NguoiDung object. Otherwise the outer catch fires. The
            ' same holds for NguoiDung2 at column 33.
            mObj.NguoiDung.ID = IIf(IsDBNull(mRow(16)) = False, mRow(16), 0)
            mObj.TGTN = IIf(IsDBNull(mRow(17)) = False, mRow(17), 0)
            mObj.CapDo = IIf(IsDBNull(mRow(18)) = False, mRow(18), 0)
            mObj.Tag = IIf(IsDBNull(mRow(19)) = False, mRow(19), 0)
            mObj.FlagType = IIf(IsDBNull(mRow(20)) = False, mRow(20), 0)
            mObj.ParentMe = IIf(IsDBNull(mRow(21)) = False, mRow(21), 0)
            mObj.Guest = IIf(IsDBNull(mRow(22)) = False, mRow(22), 0)
            mObj.SoPhong = IIf(IsDBNull(mRow(23)) = False, mRow(23), "")
            mObj.Location = IIf(IsDBNull(mRow(24)) = False, mRow(24), 0)
            mObj.Rebate = IIf(IsDBNull(mRow(25)) = False, mRow(25), 0)
            mObj.MaTK = IIf(IsDBNull(mRow(26)) = False, mRow(26), "")
            mObj.ThanhTien1 = IIf(IsDBNull(mRow(27)) = False, mRow(27), 0)
            mObj.IDChild = IIf(IsDBNull(mRow(28)) = False, mRow(28), 0)
            mObj.Condense = IIf(IsDBNull(mRow(29)) = False, mRow(29), 0)
            mObj.Suplement = IIf(IsDBNull(mRow(30)) = False, mRow(30), "")
            mObj.Adjustment = IIf(IsDBNull(mRow(31)) = False, mRow(31), "")
            mObj.TransferToAR = IIf(IsDBNull(mRow(32)) = False, mRow(32), False)
            mObj.NguoiDung2.ID = IIf(IsDBNull(mRow(33)) = False, mRow(33), 0)
            mObj.Debitor = IIf(IsDBNull(mRow(34)) = False, mRow(34), 0)
            mObj.TransferToAC = IIf(IsDBNull(mRow(35)) = False, mRow(35), False)
            mObj.InHouseOrigin = IIf(IsDBNull(mRow(36)) = False, mRow(36), 0)
            mObj.ThanhTienVND = IIf(IsDBNull(mRow(37)) = False, mRow(37), 0)
            mObj.ThanhTien1VND = IIf(IsDBNull(mRow(38)) = False, mRow(38), 0)
            mObj.TyGia = IIf(IsDBNull(mRow(39)) = False, mRow(39), 0)
            mObj.RecID_PH11 = IIf(IsDBNull(mRow(40)) = False, mRow(40), 0)
            mObj.RecID_PH15 = IIf(IsDBNull(mRow(41)) = False, mRow(41), 0)
            mObj.FlagType2 = IIf(IsDBNull(mRow(42)) = False, mRow(42), 0)
            ' Columns 43 to 53 are read inside their own Try. With a shorter row, assignment stops
            ' at the first missing column: fields before it keep the row's values, later fields
            ' keep what the new object already held, and the method still goes on to load the
            ' users.
            Try
                mObj.GUID = IIf(IsDBNull(mRow(43)) = False, mRow(43), System.Guid.Empty)
                mObj.ParentGUID = IIf(IsDBNull(mRow(44)) = False, mRow(44), System.Guid.Empty)
                mObj.InHouseOriginGUID = IIf(IsDBNull(mRow(45)) = False, mRow(45), System.Guid.Empty)
                mObj.InHouseGUID = IIf(IsDBNull(mRow(46)) = False, mRow(46), System.Guid.Empty)
                mObj.InHouseFromGUID = IIf(IsDBNull(mRow(47)) = False, mRow(47), System.Guid.Empty)
                mObj.ParentRootGUID = IIf(IsDBNull(mRow(48)) = False, mRow(48), System.Guid.Empty)
                mObj.HotelID = IIf(IsDBNull(mRow(49)) = False, mRow(49), 0)
                mObj.HotelGUID = IIf(IsDBNull(mRow(50)) = False, mRow(50), System.Guid.Empty)
                mObj.OutletCode = IIf(IsDBNull(mRow(51)) = False, mRow(51), "")
                mObj.DockGUID = IIf(IsDBNull(mRow(52)) = False, mRow(52), System.Guid.Empty)
                mObj.PackageCode = IIf(IsDBNull(mRow(53)) = False, mRow(53), "")
            Catch ex As Exception

            End Try
            'Old version
            Try
                ' Any failure here is ignored and leaves HotelGUID as set above. When it succeeds,
                ' a column 51 value replaces the column 50 value; a null there keeps it.
                mObj.HotelGUID = IIf(IsDBNull(mRow(51)) = False, mRow(51), mObj.HotelGUID)
            Catch ex As Exception

            End Try
            ' The first user is loaded even when its ID came from a null column as 0. It receives
            ' the same connection the calling loader read its rows from. This is why every loader
            ' closes its reader before any object is built.
            mObj.NguoiDung.DBWork = Me.DBWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If TableNameNguoiDung IsNot Nothing Then mObj.NguoiDung.TableName = TableNameNguoiDung
            mObj.NguoiDung.Load()
            ' The second user is loaded only for a positive ID. It is not given
            ' TableNameNguoiDung, so it loads from its own default table name.
            If mObj.NguoiDung2.ID > 0 Then
                mObj.NguoiDung2.DBWork = Me.DBWork
                mObj.NguoiDung2.DataIOMethod = Me.DataIOMethod
                mObj.NguoiDung2.Load()
            End If
            ' True is returned only when every step above, including both user loads, completed.
            ' On any failure the message is shown and False is returned, but mObj already refers
            ' to the partly filled object. The loaders do not check this result and add that
            ' object anyway.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Maps a shorter row layout. Columns 0 to 36 map as in the first overload. The GUID block then
    ''' starts at column 37, column 39 is skipped, and ThanhTienVND, ThanhTien1VND, TyGia,
    ''' RecID_PH11, RecID_PH15, FlagType2, DockGUID and PackageCode are not set at all. After the
    ''' row is read, the caller's mObjInHouse is written into InHouseFrom.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOFolio, ByRef mRow As Object, ByRef mObjInHouse As Integer) As Boolean
        Try
            mObj = New BFOFolio
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If ReportFileNameDraft IsNot Nothing Then mObj.ReportFileNameDraft = ReportFileNameDraft
            If ReportFileNameFolio IsNot Nothing Then mObj.ReportFileNameFolio = ReportFileNameFolio
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.NgayThang = IIf(IsDBNull(mRow(2)) = False, mRow(2), 0)
            mObj.InHouse = IIf(IsDBNull(mRow(3)) = False, mRow(3), 0)
            mObj.InHouseFrom = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)
            mObj.ParentRoot = IIf(IsDBNull(mRow(5)) = False, mRow(5), 0)
            mObj.FlagParent = IIf(IsDBNull(mRow(6)) = False, mRow(6), 0)
            mObj.Audited = IIf(IsDBNull(mRow(7)) = False, mRow(7), 0)
            mObj.DateCreate = IIf(IsDBNull(mRow(8)) = False, mRow(8), 0)
            mObj.Ma = IIf(IsDBNull(mRow(9)) = False, mRow(9), "")
            mObj.DienGiai = IIf(IsDBNull(mRow(10)) = False, mRow(10), "")
            mObj.DonVi = IIf(IsDBNull(mRow(11)) = False, mRow(11), "")
            mObj.DonGia = IIf(IsDBNull(mRow(12)) = False, mRow(12), 0)
            mObj.SoLuong = IIf(IsDBNull(mRow(13)) = False, mRow(13), 0)
            mObj.ThanhTien = IIf(IsDBNull(mRow(14)) = False, mRow(14), 0)
            mObj.Status = IIf(IsDBNull(mRow(15)) = False, mRow(15), 0)
            mObj.NguoiDung.ID = IIf(IsDBNull(mRow(16)) = False, mRow(16), 0)
            mObj.TGTN = IIf(IsDBNull(mRow(17)) = False, mRow(17), 0)
            mObj.CapDo = IIf(IsDBNull(mRow(18)) = False, mRow(18), 0)
            mObj.Tag = IIf(IsDBNull(mRow(19)) = False, mRow(19), 0)
            mObj.FlagType = IIf(IsDBNull(mRow(20)) = False, mRow(20), 0)
            mObj.ParentMe = IIf(IsDBNull(mRow(21)) = False, mRow(21), 0)
            mObj.Guest = IIf(IsDBNull(mRow(22)) = False, mRow(22), 0)
            mObj.SoPhong = IIf(IsDBNull(mRow(23)) = False, mRow(23), "")
            mObj.Location = IIf(IsDBNull(mRow(24)) = False, mRow(24), 0)
            mObj.Rebate = IIf(IsDBNull(mRow(25)) = False, mRow(25), 0)
            mObj.MaTK = IIf(IsDBNull(mRow(26)) = False, mRow(26), "")
            mObj.ThanhTien1 = IIf(IsDBNull(mRow(27)) = False, mRow(27), 0)
            mObj.IDChild = IIf(IsDBNull(mRow(28)) = False, mRow(28), 0)
            mObj.Condense = IIf(IsDBNull(mRow(29)) = False, mRow(29), 0)
            mObj.Suplement = IIf(IsDBNull(mRow(30)) = False, mRow(30), "")
            mObj.Adjustment = IIf(IsDBNull(mRow(31)) = False, mRow(31), "")
            mObj.TransferToAR = IIf(IsDBNull(mRow(32)) = False, mRow(32), False)
            mObj.NguoiDung2.ID = IIf(IsDBNull(mRow(33)) = False, mRow(33), 0)
            mObj.Debitor = IIf(IsDBNull(mRow(34)) = False, mRow(34), 0)
            mObj.TransferToAC = IIf(IsDBNull(mRow(35)) = False, mRow(35), False)
            mObj.InHouseOrigin = IIf(IsDBNull(mRow(36)) = False, mRow(36), 0)
            ' Columns 37 to 46 are optional. A short row ends this block at the first missing
            ' column without failing the method, and there is no second HotelGUID read as in the
            ' first overload.
            Try
                mObj.GUID = IIf(IsDBNull(mRow(37)) = False, mRow(37), System.Guid.Empty)
                mObj.ParentGUID = IIf(IsDBNull(mRow(38)) = False, mRow(38), System.Guid.Empty)
                mObj.InHouseOriginGUID = IIf(IsDBNull(mRow(40)) = False, mRow(40), System.Guid.Empty)
                mObj.InHouseGUID = IIf(IsDBNull(mRow(41)) = False, mRow(41), System.Guid.Empty)
                mObj.InHouseFromGUID = IIf(IsDBNull(mRow(42)) = False, mRow(42), System.Guid.Empty)
                mObj.ParentRootGUID = IIf(IsDBNull(mRow(43)) = False, mRow(43), System.Guid.Empty)
                mObj.HotelID = IIf(IsDBNull(mRow(44)) = False, mRow(44), 0)
                mObj.HotelGUID = IIf(IsDBNull(mRow(45)) = False, mRow(45), System.Guid.Empty)
                mObj.OutletCode = IIf(IsDBNull(mRow(46)) = False, mRow(46), "")
            Catch ex As Exception

            End Try
            ' Replaces the column 4 value. The Access loaders pass -1, so every object they build
            ' has InHouseFrom = -1. LoadByInHouse passes the in-house number it queried, so its
            ' objects carry that number here.
            mObj.InHouseFrom = mObjInHouse
            mObj.NguoiDung.DBWork = Me.DBWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If TableNameNguoiDung IsNot Nothing Then mObj.NguoiDung.TableName = TableNameNguoiDung
            ' Users are loaded by the same rule as the other overload: NguoiDung always,
            ' NguoiDung2 only when its ID is above 0.
            mObj.NguoiDung.Load()
            If mObj.NguoiDung2.ID > 0 Then
                mObj.NguoiDung2.DBWork = Me.DBWork
                mObj.NguoiDung2.DataIOMethod = Me.DataIOMethod
                mObj.NguoiDung2.Load()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    'PUBLIC'
    Public Function LoadAll() As Boolean
        ' Runs the stored procedure TableName_Load_All on DBWork, which must already be open for
        ' ExecuteReader. Every row is appended without clearing the collection first, so a second
        ' call holds each line twice under new keys. Returns True on success. If the query fails,
        ' the message is shown and the function keeps its default False, keeping any items already
        ' held.
        Dim SqlCmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object

        Try
            'LOAD DINH DANG '''''''''
            mStore = TableName & "_Load_All"
            ' The procedure name is built from TableName, so a collection made with New(Table)
            ' calls that table's procedures. For example, Table = Archive gives Archive_Load_All.
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.DBWork
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            ' All rows are copied out and the reader is closed before any object is built.
            ' GetObject loads users over this same connection, and a connection without multiple
            ' active result sets cannot run another command while this reader is open.
            While reader.Read
                ' A fresh array is needed for each row because ArrayList stores the reference.
                ' Reusing one array would leave every entry holding the last row's values.
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                ' The Boolean from GetObject is not checked, so a line that failed partway is
                ' still added with whatever fields were filled.
                Call GetObject(mObj, itm)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Follows the same flow as LoadAll over ACCWork with OleDb, calling a procedure of the same
    ''' name. The value of IsAccess is never read; it only selects this overload. Objects are built
    ''' with the shorter column layout, and InHouseFrom is set to -1.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim SqlCmd As New OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object
        Dim mObjInHouse As Integer

        Try
            'LOAD DINH DANG '''''''''
            mStore = TableName & "_Load_All"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.ACCWork
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                ' Reset on each pass because GetObject takes it ByRef. The -1 is the value that
                ' ends up in each object's InHouseFrom.
                mObjInHouse = -1
                Call GetObject(mObj, itm, mObjInHouse)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Returns a new collection of the same BFOFolio objects, not copies, whose Parent equals
    ''' ParentID. They are keyed again 0, 1, 2 in this collection's key order. The result has the
    ''' default table name and none of this collection's connection, IO method or report settings,
    ''' so those must be set before loading or saving through it. When nothing matches, the result
    ''' is an empty collection.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BFOColFolio
        Dim mObj As BFOFolio
        ' This local shadows the field of the same name, so Me.mCol is written below to read this
        ' collection's own items.
        Dim mCol As BFOColFolio
        Try
            mCol = New BFOColFolio
            For Each mObj In Me.mCol.Values
                If mObj.Parent = ParentID Then
                    mCol.Add(mObj)
                End If
            Next
            Return mCol
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    'LOAD'
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        ' Sends Parent as @mvarParent to TableName_Load_ByParent and appends the matching lines
        ' with the full column layout. Otherwise it follows LoadAll, including buffering all rows
        ' before building objects.
        Dim SqlCmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_ByParent"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.DBWork
            SqlCmd.Parameters.AddWithValue("@mvarParent", Parent)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                Call GetObject(mObj, itm)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Access form of LoadByParent over ACCWork. IsAccess only selects the overload, and the
    ''' objects get the short layout with InHouseFrom = -1.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim SqlCmd As New OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object
        Dim mObjInHouse As Integer

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_ByParent"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.ACCWork
            SqlCmd.Parameters.AddWithValue("@mvarParent", Parent)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                mObjInHouse = -1
                Call GetObject(mObj, itm, mObjInHouse)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadByParent = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    Public Function LoadByMa(ByRef Ma As String) As Boolean
        Dim SqlCmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_ByMa"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.DBWork
            SqlCmd.Parameters.AddWithValue("@mvarMa", Ma)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                Call GetObject(mObj, itm)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadByMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Access form of LoadByMa over ACCWork with the same parameter name. It builds objects with
    ''' the short layout and InHouseFrom = -1.
    ''' </summary>
    Public Function LoadByMa(ByRef Ma As String, ByRef IsAccess As Boolean) As Boolean
        Dim SqlCmd As New OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object
        Dim mObjInHouse As Integer

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_ByMa"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.ACCWork
            SqlCmd.Parameters.AddWithValue("@mvarMa", Ma)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                mObjInHouse = -1
                Call GetObject(mObj, itm, mObjInHouse)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadByMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Works like LoadByMa but calls TableName_Load_LikeMa. How Ma is matched is decided inside
    ''' that procedure, not here.
    ''' </summary>
    Public Function LoadLikeMa(ByRef Ma As String) As Boolean
        Dim SqlCmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_LikeMa"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.DBWork
            SqlCmd.Parameters.AddWithValue("@mvarMa", Ma)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                Call GetObject(mObj, itm)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadLikeMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Access form of LoadLikeMa. The Boolean only selects the overload, and objects use the short
    ''' column layout.
    ''' </summary>
    Public Function LoadLikeMa(ByRef Ma As String, ByRef IsAccess As Boolean) As Boolean
        Dim SqlCmd As New OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object
        Dim mObjInHouse As Integer

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_LikeMa"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.ACCWork
            SqlCmd.Parameters.AddWithValue("@mvarMa", Ma)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                mObjInHouse = -1
                Call GetObject(mObj, itm, mObjInHouse)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadLikeMa = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim SqlCmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_ByNgayThang"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.DBWork
            SqlCmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            SqlCmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                Call GetObject(mObj, itm)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadByNgayThang = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Uses the same two date parameters as LoadByNgayThang but calls
    ''' TableName_Load_ByNgayThangParentMe. Objects are built with the full column layout.
    ''' </summary>
    Public Function LoadByNgayThangParentMe(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim SqlCmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_ByNgayThangParentMe"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.DBWork
            SqlCmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            SqlCmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                Call GetObject(mObj, itm)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadByNgayThangParentMe = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Access form of the date-range load over ACCWork. The extra Boolean is only an overload
    ''' selector, and every object gets InHouseFrom = -1.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim SqlCmd As New OleDb.OleDbCommand
        Dim reader As OleDb.OleDbDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object
        Dim mObjInHouse As Integer

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_ByNgayThang"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.ACCWork
            SqlCmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            SqlCmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                mObjInHouse = -1
                Call GetObject(mObj, itm, mObjInHouse)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadByNgayThang = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    'XOAXOA'
    Public Overrides Function Delete() As Boolean
        Dim mObj As BFOFolio
        Dim mEnum As IDictionaryEnumerator

        Try
            mEnum = mCol.GetEnumerator
            While mEnum.MoveNext
                mObj = mEnum.Value
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHSaveWithDataTabe Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHSaveWithSQLCMD Then
                    mObj.Delete()
                End If
            End While
            Call RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    'LUU'
    Public Overrides Function Save() As Boolean
        ' Saves every line with the same IO-method dispatch as Delete: Save(True) for the
        ' DataTable method, Save() for the SQL command method, and skipped otherwise. Lines stay
        ' in the collection. A failure stops the loop, so earlier lines are saved and later ones
        ' are not, and False is returned.
        Dim mObj As BFOFolio
        Dim mEnum As IDictionaryEnumerator

        Try
            mEnum = mCol.GetEnumerator
            While mEnum.MoveNext
                mObj = mEnum.Value
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHSaveWithDataTabe Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHSaveWithSQLCMD Then
                    mObj.Save()
                End If
            End While
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Looks up by key, not by position. An absent key returns Nothing without an error. A Nothing
    ''' key, or one whose type cannot be compared with the stored keys, such as a String against
    ''' Integer keys, throws. That error is shown here and the property also yields Nothing. Integer
    ''' arguments bind to the next overload instead.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFOFolio
        Get
            Try
                Item = CType(mCol.Item(vntIndexKey), BFOFolio)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property
    ''' <summary>
    ''' nPos goes to SortedList's key lookup, so this finds the line whose key equals nPos. After
    ''' keyless Adds with no removals, key and position agree: Item(2) is the third line added.
    ''' After Remove(0) on keys 0, 1, 2, Item(0) returns Nothing and the first line is Item(1).
    ''' ReIndex makes them agree again.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOFolio
        Get
            Try
                Item = CType(mCol.Item(nPos), BFOFolio)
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
    ''' Yields the values in ascending key order. Every For Each over Me in the totals,
    ''' TachRiengChiPhi, ReIndex and Save(IsAccess) runs through this, so adding or removing lines
    ''' during such a loop makes the next step throw.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
    ''' <summary>
    ''' IndexOfValue finds the entry through Equals, which is reference equality unless BFOFolio
    ''' overrides it, and that entry is removed whatever its key is. When the object is not held,
    ''' its Count value is tried as a key instead. SortedList ignores a key it does not hold.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOFolio)
        Dim idx As Integer = mCol.IndexOfValue(mObj)
        If idx >= 0 Then
            mCol.RemoveAt(idx)
        Else
            mCol.Remove(mObj.Count)
        End If
    End Sub
    ''' <summary>
    ''' Removes by the object's ID, which matches lines stored with the ID-keyed Add. The Boolean is
    ''' not read. A line added by the keyless Add, keyed 0, 1, 2 and so on, is removed here only
    ''' when some line's ID equals that key. A missing key is ignored.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOFolio, ByRef KeyID As Boolean)
        mCol.Remove(mObj.ID)
    End Sub
    ''' <summary>
    ''' An Integer argument binds here rather than to the Object overload, so errors get no message
    ''' box. Keys are not renumbered after removal, and the next keyless Add still uses the largest
    ''' remaining key plus one.
    ''' </summary>
    Public Sub Remove(ByRef ColCount As Integer)
        mCol.Remove(ColCount)
    End Sub
    ''' <summary>
    ''' A key that is not held is ignored by SortedList without an error. Only a Nothing key or one
    ''' that cannot be compared with the stored keys reaches the message box.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' DATA_FOFolio becomes the prefix of every stored procedure name the load methods call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.TableName = "DATA_FOFolio"
    End Sub
    ''' <summary>
    ''' Table replaces the default right away, so every procedure name becomes Table followed by the
    ''' suffix, for example Table_Load_ByInHouse.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        Me.TableName = "DATA_FOFolio"
        Me.TableName = Table
    End Sub
    ''' <summary>
    ''' Opens frmFolio modally to enter a new folio line. The form receives this collection as Col
    ''' and a blank BFOFolio made with this collection's table name. PrepareControls, ShowObject and
    ''' SetStatusControls run in that order before ShowDialog. The result is the form's InputData
    ''' after it closes; it starts True and an OK result sets it True again, so only the form itself
    ''' can turn it False. An exception returns False.
    ''' </summary>
    Public Overridable Function InputData(Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frmInput As New frmFolio
        Try
            With frmInput
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BFOFolio(Me.TableName)
                ' Trim makes a caption of only spaces count as empty, so the form keeps its own
                ' title in that case.
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                End If
            End With
            InputData = frmInput.InputData
            ' The form is disposed only after its InputData has been read into the result.
            frmInput.Dispose()
            frmInput = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function
    'SHOW RA FORM LIST VIEW'
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        ' Appends rows to Lv without clearing it, and each line writes its own row through
        ' BFOFolio.ShowToListView. There is no Try, so errors reach the caller. True is returned
        ' whenever the method completes.
        Dim mObj As BFOFolio
        Dim nItem As ListViewItem
        Dim i As Integer
        Dim n As Integer
        ' With the sorter removed, rows stay in the order they are added, which is key order. Only
        ' this step checks Lv for Nothing; the later steps use it directly.
        If Lv IsNot Nothing Then
            Lv.ListViewItemSorter = Nothing
        End If
        ' The optional first row is a marker tagged BNH_ADDNEW, so a caller can tell it apart from
        ' data rows by its Tag. It gets one blank subitem per column after its text: 5 columns
        ' give the text plus 5 blank subitems.
        If AddItem Then
            nItem = New ListViewItem
            nItem.Text = "Add New..."
            nItem.Tag = "BNH_ADDNEW"
            Lv.Items.Add(nItem)
            n = Lv.Columns.Count
            For i = 1 To n
                nItem.SubItems.Add("")
            Next
            ' Bold is combined with the item's current style, so any style it already had is kept.
            nItem.Font = New System.Drawing.Font(nItem.Font, nItem.Font.Style Or FontStyle.Bold)
        End If
        For Each mObj In mCol.Values
            Call mObj.ShowToListView(Lv)
        Next
        Return True
    End Function
    'SHOW RA COMBOBOX DANH GIA '''''''''''''''''
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        ' Replaces the combo's entries with the BFOFolio objects themselves in key order, so
        ' SelectedItem is the line object. Unless the caller sets DisplayMember, the visible text
        ' is each object's ToString. An error shows the full exception text and returns False.
        Dim mObj As BFOFolio
        Try
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    'XOA TAT CA TRONG MANG'
    Public Sub RemoveAll()
        ' Clears memory only and makes no database call. With no keys left, the next keyless Add
        ' starts again at key 0.
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Unlike Save(), this passes the flag straight to each line's Save(IsAccess) whatever its
    ''' DataIOMethod is. A failing line stops the loop, and the full exception text is shown.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mObj As BFOFolio
        Try
            For Each mObj In Me
                Call mObj.Save(IsAccess)
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mObj As BFOFolio
        Try
            ' The values are copied first because Remove changes the SortedList, and enumerating
            ' it directly while removing would throw. Each line is removed right after its own
            ' delete. If one delete throws, the lines already deleted are gone from the collection
            ' and the rest remain.
            For Each mObj In New ArrayList(mCol.Values)
                Call mObj.Delete(IsAccess)
                Call Remove(mObj)
            Next
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    'LOAD BY DATE CREATE  '
    Public Function LoadByDateCreate(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        ' Loads lines whose creation date falls in the range through TableName_Load_ByDateCreate
        ' over DBWork, using the full column layout. There is no Access overload of this method.
        Dim SqlCmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_ByDateCreate"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.DBWork
            SqlCmd.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            SqlCmd.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                Call GetObject(mObj, itm)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadByDateCreate = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Sums ThanhTien over lines whose FlagParent is Laundry, eMiniBar, PhoneFax, Restaurant,
    ''' eReceipt, eDraft or Rebate; Payment and all other flags are left out. Example: MiniBar
    ''' 120.50, Restaurant 300, Rebate 20 and Payment 400 give 440.50. Rebates are added here while
    ''' TongSoChuaThanhToan subtracts them. On an error, the running sum reached so far is returned.
    ''' </summary>
    Public Function TongChiPhi() As Double
        Dim mObj As BFOFolio
        Try
            TongChiPhi = 0
            For Each mObj In Me
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Laundry Or _
                    mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eMiniBar Or _
                    mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.PhoneFax Or _
                    mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Restaurant Or _
                    mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eReceipt Or _
                    mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eDraft Or _
                    mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Rebate Then
                    TongChiPhi += mObj.ThanhTien
                End If
            Next
            ' Math.Round with two digits uses round-half-to-even by default, so an exact midpoint
            ' goes to the even cent.
            TongChiPhi = Math.Round(TongChiPhi, 2)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Sums ThanhTien over every line with no flag filter, payments and rebates included, so the
    ''' result depends on the signs stored. Charges of 500 with a payment stored as -200 give 300.
    ''' The same payment stored as 200 gives 700. The sum is rounded to two decimals.
    ''' </summary>
    Public Function Balance() As Double
        Dim mObj As BFOFolio
        Try
            Balance = 0
            For Each mObj In Me
                Balance += mObj.ThanhTien
            Next
            Balance = Math.Round(Balance, 2)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Computes the open amount as charges minus payments minus rebates. Charges use the flags of
    ''' TongChiPhi without Rebate, and lines with any other flag are ignored. Example: Laundry 50
    ''' and Restaurant 250 make debit 300; with Payment 200 and Rebate 20 the result is 300 - 200 -
    ''' 20 = 80.
    ''' </summary>
    Public Function TongSoChuaThanhToan() As Double
        Dim mObj As BFOFolio
        Dim tmpCredit As Double    'TIEN DA THANH TOAN (CREDIT = 0)
        Dim tmpDebit As Double
        Dim tmpRebate As Double
        Try
            TongSoChuaThanhToan = 0
            tmpCredit = 0
            tmpDebit = 0
            tmpRebate = 0
            For Each mObj In Me
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Laundry Or _
                        mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eMiniBar Or _
                        mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.PhoneFax Or _
                        mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Restaurant Or _
                        mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eReceipt Or _
                        mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eDraft Then
                    tmpDebit += mObj.ThanhTien
                End If
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Payment Then
                    tmpCredit += mObj.ThanhTien
                End If
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Rebate Then
                    tmpRebate += mObj.ThanhTien
                End If
            Next
            ' Payments and rebates are subtracted exactly as stored, so a line stored with a
            ' negative amount raises the result instead of lowering it.
            TongSoChuaThanhToan = tmpDebit - tmpCredit - tmpRebate
            TongSoChuaThanhToan = Math.Round(TongSoChuaThanhToan, 2)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Sums ThanhTien over Payment lines only, rounded to two decimals. It equals the credit part
    ''' that TongSoChuaThanhToan subtracts.
    ''' </summary>
    Public Function TongSoDaThanhToan() As Double
        Dim mObj As BFOFolio
        Try
            TongSoDaThanhToan = 0
            For Each mObj In Me
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Payment Then
                    TongSoDaThanhToan += mObj.ThanhTien
                End If
            Next
            TongSoDaThanhToan = Math.Round(TongSoDaThanhToan, 2)
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Adds into the caller's variables and never zeroes them, so they must start at 0 unless
    ''' totals across several collections are wanted. eReceipt lines are split by Tag into service
    ''' charge, room and VAT sums. Only room lines are counted, and receipts with other Tags are
    ''' skipped. Example: eRoom receipts of 100 and 100 plus a VAT receipt of 10 raise nRC by 200,
    ''' cntRoom by 2 and nVAT by 10. Rebate status is not checked.
    ''' </summary>
    Public Function PhanTichDoanhThu(ByRef nSC As Double, ByRef nVAT As Double, ByRef nRC As Double, ByRef nMiniBar As Double, ByRef nLaundry As Double, ByRef cntRoom As Integer, ByRef cntMiniBar As Integer, ByRef cntLaundry As Integer) As Boolean
        Dim mObj As BFOFolio

        Try
            For Each mObj In Me
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eReceipt Then
                    Select Case mObj.Tag
                        Case IxdaLio.BHMDefineTypeObject.TypeTagDetailsObject.SC
                            nSC += mObj.ThanhTien
                        Case IxdaLio.BHMDefineTypeObject.TypeTagDetailsObject.eRoom
                            nRC += mObj.ThanhTien
                            cntRoom += 1
                        Case IxdaLio.BHMDefineTypeObject.TypeTagDetailsObject.VAT
                            nVAT += mObj.ThanhTien
                    End Select
                End If
                ' MiniBar and Laundry lines are both counted and summed whatever their Tag is.
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eMiniBar Then
                    cntMiniBar += 1
                    nMiniBar += mObj.ThanhTien
                End If
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Laundry Then
                    cntLaundry += 1
                    nLaundry += mObj.ThanhTien
                End If
            Next
            PhanTichDoanhThu = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Sorts lines into the caller's collections, which must all exist. Each target re-keys what it
    ''' receives from its own largest key through the keyless Add, and holds the same objects rather
    ''' than copies. A line with Rebate status goes to mColRebate and is kept out of every charge
    ''' group. A Payment line with that status also lands in mColPayment. eDraft lines, Rebate-flag
    ''' lines without Rebate status, and receipts with other Tags go nowhere.
    ''' </summary>
    Public Function TachRiengChiPhi(ByRef mColSC As BFOColFolio, ByRef mColVAT As BFOColFolio, ByRef mColRC As BFOColFolio, _
                                    ByRef mColMiniBar As BFOColFolio, ByRef mColLaundry As BFOColFolio, _
                                    ByRef mColRest As BFOColFolio, _
                                    ByRef mColOther As BFOColFolio, _
                                    ByRef mColPayment As BFOColFolio, ByRef mColRebate As BFOColFolio) As Boolean
        Dim mObj As BFOFolio

        Try
            For Each mObj In Me
                If mObj.Status = IxdaLio.BHMDefineTypeObject.TypeStatus.Rebate Then
                    mColRebate.Add(mObj)
                End If
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Payment Then
                    mColPayment.Add(mObj)
                End If
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eReceipt And mObj.Status <> IxdaLio.BHMDefineTypeObject.TypeStatus.Rebate Then
                    Select Case mObj.Tag
                        Case IxdaLio.BHMDefineTypeObject.TypeTagDetailsObject.SC
                            mColSC.Add(mObj)
                        Case IxdaLio.BHMDefineTypeObject.TypeTagDetailsObject.eRoom
                            mColRC.Add(mObj)
                        Case IxdaLio.BHMDefineTypeObject.TypeTagDetailsObject.VAT
                            mColVAT.Add(mObj)
                    End Select
                End If
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eMiniBar And mObj.Status <> IxdaLio.BHMDefineTypeObject.TypeStatus.Rebate Then
                    mColMiniBar.Add(mObj)
                End If
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Laundry And mObj.Status <> IxdaLio.BHMDefineTypeObject.TypeStatus.Rebate Then
                    mColLaundry.Add(mObj)
                End If
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.Restaurant And mObj.Status <> IxdaLio.BHMDefineTypeObject.TypeStatus.Rebate Then
                    mColRest.Add(mObj)
                End If
                ' PhoneFax is the only flag that fills mColOther.
                If mObj.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.PhoneFax And mObj.Status <> IxdaLio.BHMDefineTypeObject.TypeStatus.Rebate Then
                    mColOther.Add(mObj)
                End If
            Next
            TachRiengChiPhi = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Returns the unrounded sum of ThanhTien for one FlagParent and adds the number of such lines
    ''' to cnt, which is not reset. Example: with cnt = 3 on entry, two Laundry lines of 40 and 60
    ''' return 100 and leave cnt = 5. On an error, the partial sum is returned.
    ''' </summary>
    Public Function PhanTichDoanhThu(ByRef nFlag As IxdaLio.BHMDefineTypeObject.TypeFlagParent, ByRef cnt As Integer) As Double
        Dim mObj As BFOFolio
        Try
            PhanTichDoanhThu = 0
            For Each mObj In Me
                If mObj.FlagParent = nFlag Then
                    cnt += 1
                    PhanTichDoanhThu += mObj.ThanhTien
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Works like the previous overload but counts a line only when CapDo also equals nID. nID is
    ''' passed ByVal and only cnt changes for the caller.
    ''' </summary>
    Public Function PhanTichDoanhThu(ByRef nFlag As IxdaLio.BHMDefineTypeObject.TypeFlagParent, ByVal nID As Integer, ByRef cnt As Integer) As Double
        Dim mObj As BFOFolio
        Try
            PhanTichDoanhThu = 0
            For Each mObj In Me
                If mObj.FlagParent = nFlag Then
                    If mObj.CapDo = nID Then
                        cnt += 1
                        PhanTichDoanhThu += mObj.ThanhTien
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds a new collection holding the same objects in the current key order, keyed again from
    ''' 0 to Count - 1. For example, keys 0, 3 and 7 left after removals become 0, 1 and 2, so
    ''' Item(Integer) matches position again. Connection, IO method and report file names are
    ''' copied, but TableName is not, so the copy uses DATA_FOFolio. This collection is left
    ''' unchanged, and lines keyed by ID lose those keys in the copy.
    ''' </summary>
    Public Function ReIndex() As BFOColFolio
        Dim mObj As BFOFolio
        Dim newColFolio As BFOColFolio
        Try
            newColFolio = New BFOColFolio
            newColFolio.DBWork = Me.DBWork
            newColFolio.DataIOMethod = Me.DataIOMethod
            newColFolio.ReportFileNameDraft = Me.ReportFileNameDraft
            newColFolio.ReportFileNameFolio = Me.ReportFileNameFolio
            For Each mObj In Me
                newColFolio.Add(mObj)
            Next
            ReIndex = newColFolio
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Loads the lines for one in-house number through TableName_Load_ByInHouse on the SQL
    ''' connection, but builds them with the shorter column overload. The procedure must therefore
    ''' return that layout, with GUID columns starting at 37. Every line's InHouseFrom is set to
    ''' mObjInHouse, replacing column 4, and the variable is passed ByRef to GetObject, which does
    ''' not change it.
    ''' </summary>
    Public Function LoadByInHouse(ByRef mObjInHouse As Integer) As Boolean
        Dim SqlCmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim arrList As ArrayList
        Dim arrField() As Object
        Dim mStore As String
        Dim mObj As BFOFolio
        Dim itm As Object

        Try
            'LOAD DINH DANG ''''''''''
            mStore = TableName & "_Load_ByInHouse"
            SqlCmd.CommandText = mStore
            SqlCmd.Connection = Me.DBWork
            SqlCmd.Parameters.AddWithValue("@mvarInHouse", mObjInHouse)
            SqlCmd.CommandType = CommandType.StoredProcedure
            reader = SqlCmd.ExecuteReader
            arrList = New ArrayList
            While reader.Read
                ReDim arrField(reader.FieldCount - 1)
                reader.GetValues(arrField)
                arrList.Add(arrField)
                arrField = Nothing
            End While
            reader.Close()
            For Each itm In arrList
                Call GetObject(mObj, itm, mObjInHouse)

                Call Add(mObj)
                mObj = Nothing
            Next
            LoadByInHouse = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

End Class
