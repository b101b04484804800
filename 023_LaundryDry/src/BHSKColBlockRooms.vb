' Holds a keyed, sorted set of BHSKBlockRooms records and fills it from stored procedures, either
' on a SQL Server connection (DBWork) or on an OLE DB connection (ACCWork), chosen by overload.
' Each loader runs one procedure and buffers all rows as object arrays. It then closes the reader
' and hands each row to GetObject, which builds a record by column position, loads its Room,
' TinhTrang and NguoiDung through the same connection, and stores it with Add. Each record built
' by GetObject takes the collection's connection, TableName, DataIOMethod and Title, so these must
' be set on the collection before any load. Save and Delete pass through to each record, and the
' shared UnblockBeforeNightAuditor releases blocks that end on a date and resets their rooms;
' errors are caught in each member and shown in a message box, after which functions return their
' default value.
Option Strict Off
Option Explicit On
Imports System.data.sqlclient
Imports BLFOPhong05

''' <summary>
''' Enumerating an instance yields the stored BHSKBlockRooms values in ascending key order, because
''' GetEnumerator hands out the SortedList's Values enumerator; every For Each over Me in this class
''' relies on that order.
''' </summary>
Public Class BHSKColBlockRooms
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    '--------------------------------------------------------------------------------------------------------------------------------------------
    'Date: 20/02/2006
    'Description: Lop chua tap hop cac Phong dang bao tri, so chua
    '--------------------------------------------------------------------------------------------------------------------------------------------
    'Cac thuoc tinh
    Private mCol As New SortedList
    Private mvarIsSaveInput As Boolean
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    ''' <summary>
    ''' Copied into each record GetObject builds, but only when set, so Nothing here leaves the
    ''' record's own report file name untouched.
    ''' </summary>
    Private mvarReportFileName As String
    ''' <summary>
    ''' Table names for the child Room, TinhTrang and NguoiDung objects; each is pushed to its child
    ''' before the child loads, and only when not Nothing, otherwise the child keeps whatever table
    ''' name it started with.
    ''' </summary>
    Private mvarTableNameRoom As String
    Private mvarTableNameTinhTrang As String
    Private mvarTableNameNguoiDung As String
    '-----------------------------------------------------------------
    'Thuoc tinh
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal value As Boolean)
            mvarIsSaveInput = value
        End Set
    End Property
    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Public Property TableNameRoom() As String
        Get
            Return mvarTableNameRoom
        End Get
        Set(ByVal value As String)
            mvarTableNameRoom = value
        End Set
    End Property
    Public Property TableNameTinhTrang() As String
        Get
            Return mvarTableNameTinhTrang
        End Get
        Set(ByVal value As String)
            mvarTableNameTinhTrang = value
        End Set
    End Property
    Public Property TableNameNguoiDung() As String
        Get
            Return mvarTableNameNguoiDung
        End Get
        Set(ByVal value As String)
            mvarTableNameNguoiDung = value
        End Set
    End Property
    '-----------------------------------------------------------------
    'Add A Object to Collection
    Public Overloads Sub Add(ByRef mObj As BHSKBlockRooms)
        ' Keys the record by its own Count value rather than by position. Every loader and
        ' FindAllChildrent use this overload, and Remove(mObj) removes by the same key.
        ' SortedList.Add throws on a key already present; that is caught here, so a second record
        ' with the same Count is reported and not stored, and the caller's loop goes on.
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' ColCount is not read: the key is the collection's size before the add, so adding to an empty
    ''' list gives keys 0, 1, 2 in turn. Keys in one SortedList must compare with each other, so
    ''' mixing these with keys of another type from other overloads makes the add fail.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BHSKBlockRooms, ByRef ColCount As Integer)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores under a caller-chosen key; a duplicate key, or one that cannot be compared with the
    ''' keys already present, raises inside SortedList.Add and ends in the message box.
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BHSKBlockRooms, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The KeyID flag only selects this overload; its value is ignored and the record is keyed by
    ''' its ID, which pairs with Remove(mObj, KeyID).
    ''' </summary>
    Public Overloads Sub Add(ByRef mObj As BHSKBlockRooms, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' OLE DB counterpart of the other GetObject: same column mapping, but it wires the record and
    ''' its children to ACCWork and loads the children with Load(True); IsAccess only selects the
    ''' overload. The new record comes back through the ByRef mObj. The result is True only when
    ''' every step finishes, and False after an error has been shown, which can leave mObj partly
    ''' filled.
    ''' </summary>
    Private Overloads Function GetObject(ByRef mObj As BHSKBlockRooms, ByRef mRow As Object, _
        ByRef IsAccess As Boolean) As Boolean
        Try
            ' A fresh record per row, so each pass of a loader's loop gets its own object and the
            ' earlier one already stored is not overwritten.
            mObj = New BHSKBlockRooms
            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
            ' DBNull becomes 0 for IDs and numbers, 1/1/1900 for dates, "" for Remark, Block for
            ' Status and False for OnlyReservation.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            ' Like the ID above, every field comes from a fixed column index from 0 to 13, so the
            ' procedure's column order must match this mapping exactly; a row with fewer than 14
            ' values raises an index error and the function returns False.
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            ' Only the child's ID is set from the row; its other fields are filled by the Load
            ' call further down.
            mObj.Room.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(3)), mRow(3), ZENLETEC_MIN_DATE)
            mObj.DateFrom = IIf(Not IsDBNull(mRow(4)), mRow(4), ZENLETEC_MIN_DATE)
            mObj.DateTo = IIf(Not IsDBNull(mRow(5)), mRow(5), ZENLETEC_MIN_DATE)
            mObj.TinhTrang.ID = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.Remark = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(10)), mRow(10), ZENLETEC_MIN_DATE)
            mObj.FlagType = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            ' IIf returns Object, and with Option Strict Off the value is converted only at
            ' assignment, so a column whose value the target type cannot take raises here.
            mObj.Status = IIf(Not IsDBNull(mRow(12)), mRow(12), BHSKBlockRooms.TypeStatus.Block)
            mObj.OnlyReservation = IIf(Not IsDBNull(mRow(13)), mRow(13), False)
            'Room
            mObj.Room.ACCWork = ACCWork
            mObj.Room.DataIOMethod = DataIOMethod
            If Not TableNameRoom Is Nothing Then mObj.Room.TableName = TableNameRoom
            mObj.Room.Load(True)
            'TinhTrang
            mObj.TinhTrang.ACCWork = ACCWork
            mObj.TinhTrang.DataIOMethod = DataIOMethod
            If Not TableNameTinhTrang Is Nothing Then mObj.TinhTrang.TableName = TableNameTinhTrang
            mObj.TinhTrang.Load(True)
            'Nguoi dung
            mObj.NguoiDung.ACCWork = ACCWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            If Not TableNameNguoiDung Is Nothing Then mObj.NguoiDung.TableName = TableNameNguoiDung
            mObj.NguoiDung.Load(True)

            ' Reached only when nothing above threw; otherwise the function keeps its default
            ' False.
            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' SQL Server path, used by every loader except the IsAccess ones: builds the record on DBWork
    ''' and loads its children with the parameterless Load.
    ''' </summary>
    Private Overloads Function GetObject(ByRef mObj As BHSKBlockRooms, ByRef mRow As Object) As Boolean
        Try
            mObj = New BHSKBlockRooms
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If Not ReportFileName Is Nothing Then mObj.ReportFileName = ReportFileName
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.Room.ID = IIf(Not IsDBNull(mRow(2)), mRow(2), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(3)), mRow(3), ZENLETEC_MIN_DATE)
            mObj.DateFrom = IIf(Not IsDBNull(mRow(4)), mRow(4), ZENLETEC_MIN_DATE)
            mObj.DateTo = IIf(Not IsDBNull(mRow(5)), mRow(5), ZENLETEC_MIN_DATE)
            mObj.TinhTrang.ID = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.Remark = IIf(Not IsDBNull(mRow(7)), mRow(7), "")
            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(8)), mRow(8), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(10)), mRow(10), ZENLETEC_MIN_DATE)
            mObj.FlagType = IIf(Not IsDBNull(mRow(11)), mRow(11), 0)
            mObj.Status = IIf(Not IsDBNull(mRow(12)), mRow(12), BHSKBlockRooms.TypeStatus.Block)
            mObj.OnlyReservation = IIf(Not IsDBNull(mRow(13)), mRow(13), False)
            'Room
            mObj.Room.DBWork = DBWork
            mObj.Room.DataIOMethod = DataIOMethod
            If Not TableNameRoom Is Nothing Then mObj.Room.TableName = TableNameRoom
            mObj.Room.Load()
            'TinhTrang
            mObj.TinhTrang.DBWork = DBWork
            mObj.TinhTrang.DataIOMethod = DataIOMethod
            If Not TableNameTinhTrang Is Nothing Then mObj.TinhTrang.TableName = TableNameTinhTrang
            mObj.TinhTrang.Load()
            'Nguoi dung
            mObj.NguoiDung.DBWork = DBWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            If Not TableNameNguoiDung Is Nothing Then mObj.NguoiDung.TableName = TableNameNguoiDung
            mObj.NguoiDung.Load()

            GetObject = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Runs the procedure named TableName plus _Load_All on DBWork and appends every row without
    ''' clearing what is already stored. prg is late bound and needs Maximum and Value members: it
    ''' is sized to the row count, stepped once per record and reset to 0 at the end. Returns True
    ''' when all rows were built, False if a row fails or anything throws.
    ''' </summary>
    Public Overloads Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader

        Try
            SQLString = TableName & "_Load_All"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ' ReDim makes a new array for every row, so each TempArr entry keeps its own
                ' values instead of sharing one buffer.
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = TempArr.Count
                prg.Value = 0
            End If
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                ' A failed row stops the load at once: records built from earlier rows stay in the
                ' collection and the progress bar is left part way.
                If Not GetObject(nObj, objTempt) Then Return False
                Add(nObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                nObj = Nothing
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            ' Closes the reader only if the error came before the normal Close, so the connection
            ' is free for the next command.
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OLE DB twin of LoadAll on ACCWork; IsAccess only selects the overload, and no progress
    ''' reporting is offered.
    ''' </summary>
    Public Overloads Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim SQLString As String
        Dim Cmd As New OleDb.OleDbCommand
        Dim mReader As OleDb.OleDbDataReader

        Try
            SQLString = TableName & "_Load_All"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = ACCWork
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt, True) Then Return False
                Add(nObj)
                nObj = Nothing
            Next
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Filters the records already in memory, with no database call. It returns a new collection
    ''' holding those whose Parent equals ParentID; for example, ParentID 7 picks every record read
    ''' with 7 in column 1, and no match gives an empty collection. The new collection has the
    ''' default table name and no connection. The same record objects are shared between both
    ''' collections, keyed through Add(nObj) by each record's Count.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BHSKColBlockRooms
        Try
            FindAllChildrent = New BHSKColBlockRooms
            Dim nObj As BHSKBlockRooms
            For Each nObj In mCol.Values
                If nObj.Parent = ParentID Then FindAllChildrent.Add(nObj)
            Next
            Return FindAllChildrent
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overloads Function LoadByParent(ByRef Parent As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader

        Try
            SQLString = TableName & "_Load_ByParent"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarParent", Parent)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = TempArr.Count
                prg.Value = 0
            End If
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt) Then Return False
                Add(nObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                nObj = Nothing
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OLE DB version of LoadByParent on ACCWork. The OLE DB provider binds stored procedure
    ''' parameters by position rather than by name, so the order in which parameters are added is
    ''' what counts.
    ''' </summary>
    Public Overloads Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim SQLString As String
        Dim Cmd As New OleDb.OleDbCommand
        Dim mReader As OleDb.OleDbDataReader

        Try
            SQLString = TableName & "_Load_ByParent"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = ACCWork
            Cmd.Parameters.Add("@mvarParent", Parent)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt, True) Then Return False
                Add(nObj)
                nObj = Nothing
            Next
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overloads Function LoadByNgayThang(ByRef dNgayThang As Date, ByVal nStatus As BHSKBlockRooms.TypeStatus) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader

        Try
            SQLString = "DATA_HSKBlockRooms_Load_ByNgayThangANDStatus"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarNgayThang", dNgayThang)
            Cmd.Parameters.Add("@mvarStatus", nStatus)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt) Then Return False
                Add(nObj)
                nObj = Nothing
            Next
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overloads Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader

        Try
            SQLString = TableName & "_Load_ByNgayThang"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            Cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = TempArr.Count
                prg.Value = 0
            End If
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt) Then Return False
                Add(nObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                nObj = Nothing
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    '16/12/2010, xu ly block room truoc khi night audiot
    Public Shared Function UnblockBeforeNightAuditor(ByVal DBW As SqlConnection, ByVal dNgayThang As Date, _
                                                     ByRef mObjUser As BNH_SECURYTY05.BSNguoiDung) As Boolean
        ' Shared, so it needs no instance. It builds its own collection on DBW and loads every
        ' record with the given DateTo and status Block. For each record it marks the block
        ' UnBlock under mObjUser's ID, sets the room to KhongKhach, passes 1 to
        ' UpdateTinhTrangPhong and marks the room Sach, all keyed by the trimmed room number. The
        ' updates run one after another with no transaction, so an error part way leaves the
        ' earlier rooms already released and returns False.
        Try
            Dim ColTemp As New BHSKColBlockRooms
            ' Only DBWork is set; TableName stays the default, and LoadByDateToAndStatus uses a
            ' fixed procedure name in any case.
            ColTemp.DBWork = DBW
            'Tim cac phong dang bi block
            If Not ColTemp.LoadByDateToAndStatus(dNgayThang, BHSKBlockRooms.TypeStatus.Block, Nothing) Then Return False
            ' Room.So is available here because GetObject loaded each record's Room before this
            ' loop runs.
            For Each mObj As BHSKBlockRooms In ColTemp
                BHSKBlockRooms.UpdateStatus(DBW, mObj.ID, BHSKBlockRooms.TypeStatus.UnBlock, mObjUser.ID)
                BLFOPhong05.BFOPhong.UpdateTrangThaiPhong(DBW, BLFOPhong05.BFOPhong.TypeTrangThaiCoKhongKhach.KhongKhach, mObj.Room.So.Trim)
                BLFOPhong05.BFOPhong.UpdateTinhTrangPhong(DBW, 1, mObj.Room.So.Trim, mObjUser.ID)
                BLFOPhong05.BFOPhong.UpdateTrangThaiPhongSachBan(DBW, BLFOPhong05.BFOPhong.TypePhongSachBan.Sach, mObj.Room.So.Trim)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Update Status Block Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByDateToAndStatus(ByRef dDateTo As Date, ByRef nStatus As BHSKBlockRooms.TypeStatus, Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader
        Try
            SQLString = "DATA_HSKBlockRooms_Load_ByDateToANDStatus"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarDateTo", dDateTo)
            Cmd.Parameters.Add("@mvarStatus", nStatus)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = TempArr.Count
                prg.Value = 0
            End If
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt) Then Return False
                Add(nObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                nObj = Nothing
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same as the date-range LoadByNgayThang except for the procedure suffix _Load_ByDateFrom.
    ''' Results are appended, so calling several range loaders on one collection merges their rows,
    ''' subject to the duplicate-key rule of Add.
    ''' </summary>
    Public Overloads Function LoadByDateFrom(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader

        Try
            SQLString = TableName & "_Load_ByDateFrom"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            Cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = TempArr.Count
                prg.Value = 0
            End If
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt) Then Return False
                Add(nObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                nObj = Nothing
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Counterpart of LoadByDateFrom, calling TableName_Load_ByDateTo with the same two range
    ''' parameters.
    ''' </summary>
    Public Overloads Function LoadByDateTo(ByRef NgayDau As Date, ByRef NgayCuoi As Date, Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader

        Try
            SQLString = TableName & "_Load_ByDateTo"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            Cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = TempArr.Count
                prg.Value = 0
            End If
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt) Then Return False
                Add(nObj)
                If Not prg Is Nothing Then
                    prg.Value += 1

                End If
                nObj = Nothing
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overloads Function LoadByTinhTrang(ByRef TinhTrang As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader

        Try
            SQLString = TableName & "_Load_ByTinhTrang"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarTinhTrang", TinhTrang)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = TempArr.Count
                prg.Value = 0
            End If
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt) Then Return False
                Add(nObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                nObj = Nothing
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overloads Function LoadByStatus(ByRef Status As BHSKBlockRooms.TypeStatus, Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader

        Try
            SQLString = TableName & "_Load_ByStatus"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarStatus", Status)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = TempArr.Count
                prg.Value = 0
            End If
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt) Then Return False
                Add(nObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                nObj = Nothing
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overloads Function LoadByRoom(ByRef sSoPhong As String, Optional ByRef Status As BHSKBlockRooms.TypeStatus = -1, Optional ByRef prg As Object = Nothing) As Boolean
        Dim SQLString As String
        Dim Cmd As New SqlCommand
        Dim mReader As SqlDataReader

        Try
            SQLString = "DATA_HSKBlockRooms_LoadBySoPhong"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarSoPhong", sSoPhong)
            Cmd.Parameters.Add("@mvarStatus", Status)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            If Not prg Is Nothing Then
                prg.Maximum = TempArr.Count
                prg.Value = 0
            End If
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt) Then Return False
                Add(nObj)
                If Not prg Is Nothing Then
                    prg.Value += 1
                End If
                nObj = Nothing
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OLE DB version of the date-range LoadByNgayThang on ACCWork, with no progress object; the
    ''' two dates are bound in the order they are added.
    ''' </summary>
    Public Overloads Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim SQLString As String
        Dim Cmd As New OleDb.OleDbCommand
        Dim mReader As OleDb.OleDbDataReader

        Try
            SQLString = TableName & "_Load_ByNgayThang"
            '.....................................................
            'Khai bao tham so noi vao trong Store
            Cmd.CommandText = SQLString
            Cmd.Connection = ACCWork
            Cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            Cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            Cmd.CommandType = CommandType.StoredProcedure
            '.....................................................
            'Tao tap tin
            mReader = Cmd.ExecuteReader
            Dim TempArr As New ArrayList
            Dim objTempt As Object
            Dim TempObjArr() As Object
            Do While mReader.Read()
                ReDim TempObjArr(mReader.FieldCount - 1)
                mReader.GetValues(TempObjArr)
                TempArr.Add(TempObjArr)
                TempObjArr = Nothing
            Loop
            mReader.Close()
            Dim nObj As BHSKBlockRooms

            For Each objTempt In TempArr
                If Not GetObject(nObj, objTempt, True) Then Return False
                Add(nObj)
                nObj = Nothing
            Next
            Return True
        Catch ex As Exception
            If Not mReader Is Nothing AndAlso Not mReader.IsClosed Then mReader.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes each record through the call that matches its own DataIOMethod, Delete(True) for
    ''' ADODataBase and Delete() for SQLDatabase, and skips records with any other method. The list
    ''' is not changed while the enumerator runs and is emptied by RemoveAll only after the loop. If
    ''' one delete throws, the loop stops, nothing is removed from memory and the result is False.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim nObj As BHSKBlockRooms
            Dim mEnum As System.Collections.IDictionaryEnumerator
            mEnum = mCol.GetEnumerator
            Do While mEnum.MoveNext
                nObj = mEnum.Value
                If nObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.ADODataBase Then
                    nObj.Delete(True)
                ElseIf nObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLDatabase Then
                    nObj.Delete()
                End If
            Loop
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same dispatch on DataIOMethod as Delete, but calling Save; all records stay in the
    ''' collection afterwards. A throw from one record stops the loop, leaving the rest unsaved and
    ''' returning False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim nObj As BHSKBlockRooms
            Dim mEnum As System.Collections.IDictionaryEnumerator
            mEnum = mCol.GetEnumerator
            Do While mEnum.MoveNext
                nObj = mEnum.Value
                If nObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.ADODataBase Then
                    nObj.Save(True)
                ElseIf nObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLDatabase Then
                    nObj.Save()
                End If
            Loop
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Default table DATA_HSKBlockRooms, on which the TableName-based procedure names are built,
    ''' for example DATA_HSKBlockRooms_Load_All.
    ''' </summary>
    Public Sub New()
        MyBase.TableName = "DATA_HSKBlockRooms"
    End Sub
    ''' <summary>
    ''' The default is set first and then replaced by Table, so every TableName-based loader then
    ''' calls Table plus its suffix.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.TableName = "DATA_HSKBlockRooms"
        MyBase.TableName = Table
    End Sub

    ''' <summary>
    ''' Opens frmBlockRooms modally to enter a block. The form receives this collection, the room
    ''' and status lists, and a fresh record on the collection's connection and IO method. The
    ''' form's InputData flag is set True before showing and forced True again on OK, so the result
    ''' is whatever the form leaves in that flag. frmCaption replaces the title only when it is not
    ''' blank, and mObjLogin is passed only when given. The form is disposed after it closes, and
    ''' any error shows a message and returns False.
    ''' </summary>
    Public Overridable Overloads Function InputData(ByRef mColRoom As BLFOPhong05.BFOColPhong, ByRef mColTinhTrang As BLData60.BLColIndex, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True, Optional ByRef mObjLogin As BNH_SECURYTY05.BSNguoiDung = Nothing) As Boolean
        Dim nfrmInput As New frmBlockRooms
        Try
            With nfrmInput
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .ColPhong = mColRoom
                .ColTinhTrang = mColTinhTrang
                If Not mObjLogin Is Nothing Then .UserLogin = mObjLogin
                ' The new record takes this collection's TableName, so a collection made with
                ' New(Table) hands the same table to the form's record.
                .mObject = New BHSKBlockRooms(TableName)
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                If Not Trim(frmCaption) = "" Then .Text = frmCaption
                ' The form is prepared, filled from mObject and given its control states before
                ' ShowDialog, so it opens already populated.
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = DialogResult.OK Then .InputData = True
            End With
            InputData = nfrmInput.InputData
            nfrmInput.Dispose()
            nfrmInput = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends rows to Lv without clearing it, so callers clear it first when refilling. The sorter
    ''' is removed first so rows keep the order they are added in, which is key order from mCol.
    ''' With AddItem, the first row is a bold Add New... entry tagged BNH_ADDNEW that callers can
    ''' tell apart by its Tag. Each record adds its own row through its ShowToListView. Nothing here
    ''' catches errors, so the result is True unless a call throws.
    ''' </summary>
    Public Overridable Function ShowToListView(ByRef Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing
        Dim nObj As BHSKBlockRooms
        Dim lvItem As ListViewItem
        Dim i As Integer
        If AddItem Then
            lvItem = New ListViewItem
            lvItem.Text = "Add New..."
            lvItem.Tag = "BNH_ADDNEW" 'Control Add New
            Lv.Items.Add(lvItem)
            ' One empty subitem per column is added on top of the item's text; for example, 4
            ' columns give the item 5 subitems in all.
            For i = 1 To Lv.Columns.Count
                lvItem.SubItems.Add("")
            Next
            lvItem.Font = New Font(lvItem.Font, lvItem.Font.Style Or FontStyle.Bold)
        End If
        For Each nObj In mCol.Values
            nObj.ShowToListView(Lv)
            nObj = Nothing
        Next
        Return True
    End Function

    ''' <summary>
    ''' Clears cbShow and adds the record objects themselves, so the combo shows each one's ToString
    ''' text unless DisplayMember is set, and SelectedItem returns the record.
    ''' </summary>
    Public Overridable Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Dim nObj As BHSKBlockRooms
        Try
            cbShow.Items.Clear()
            For Each nObj In mCol.Values
                cbShow.Items.Add(nObj)
                nObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Linear scan in key order that returns the first record with a matching ID, or Nothing when
    ''' none matches. It works whichever Add overload stored the records, since it compares ID and
    ''' not the key.
    ''' </summary>
    Public Function FindByID(ByRef ID As Integer) As BHSKBlockRooms
        Dim mObj As BHSKBlockRooms
        Try
            For Each mObj In Me
                If mObj.ID = ID Then
                    FindByID = mObj
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Compares trimmed, upper-cased room numbers, so " 101a " and "101A" match, and returns the
    ''' first match in key order or Nothing. Each record's Room must already be loaded, which
    ''' GetObject does.
    ''' </summary>
    Public Function FindByRoomNo(ByRef sRooom As String) As BHSKBlockRooms
        Dim mObj As BHSKBlockRooms
        Try
            For Each mObj In Me
                If mObj.Room.So.Trim.ToUpper = sRooom.Trim.ToUpper Then
                    FindByRoomNo = mObj
                    Exit For
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Only empties the in-memory list; no database row is touched.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Passes IsAccess straight to every record's Save instead of choosing by DataIOMethod, so the
    ''' caller picks the path for all records at once; iterating Me directly is fine because the
    ''' list is not changed.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim nObj As BHSKBlockRooms
            For Each nObj In Me
                nObj.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Works on a copy of the values because Remove changes mCol, and changing a SortedList during
    ''' its own enumeration throws. Remove(nObj) binds to the record overload, which removes by the
    ''' record's Count, so only entries stored under that key leave the list; others are deleted in
    ''' the database but stay listed.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim nObj As BHSKBlockRooms
            For Each nObj In New ArrayList(mCol.Values)
                nObj.Delete(IsAccess)
                Remove(nObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    'Dinh nghia cac thuoc tinh lien quan den button add, remove, ... 
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BHSKBlockRooms
        Get
            Try
                ' The SortedList indexer returns Nothing for a key that is not present rather than
                ' throwing.
                Item = mCol(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' An Integer argument binds to this overload instead of the key one, so Item(0) means the
    ''' first record in key order, not the record under key 0. Each call walks from the start, so
    ''' reading every position this way costs n squared steps, and an out-of-range nPos gives
    ''' Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BHSKBlockRooms
        Get
            Dim pos As Integer
            Dim objTempt As BHSKBlockRooms
            Try
                For Each objTempt In Me
                    If pos = nPos Then
                        Item = objTempt
                        Exit For
                    End If
                    pos += 1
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
    ''' The Values enumerator becomes invalid if the list changes during a For Each, which is why
    ''' Delete(IsAccess) iterates over a copy.
    ''' </summary>
    Public Function GetEnumerator() As Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function

    '...........................................................
    'Remove A Object from Collection
    Public Overloads Sub Remove(ByRef mObj As BHSKBlockRooms)
        ' Removes by the record's Count, the key Add(mObj) used, not by reference; a key that is
        ' not present is ignored by SortedList.Remove.
        Try
            mCol.Remove(mObj.Count)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Pairs with Add(mObj, KeyID) and removes the entry keyed by the record's ID; the flag's value
    ''' is not read.
    ''' </summary>
    Public Overloads Sub Remove(ByRef mObj As BHSKBlockRooms, ByRef KeyID As Boolean)
        Try
            mCol.Remove(mObj.ID)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes whatever is stored under the key ColCount, and mObj is not read. For example,
    ''' ColCount 2 removes the third record added through Add(mObj, ColCount) to an empty list when
    ''' nothing was removed in between.
    ''' </summary>
    Public Overloads Sub Remove(ByRef mObj As BHSKBlockRooms, ByRef ColCount As Integer)
        Try
            mCol.Remove(ColCount)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Removes by any key; a missing key leaves the list unchanged.
    ''' </summary>
    Public Overloads Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


End Class
