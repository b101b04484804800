' Keeps a set of BHSKRoomStatus records in a SortedList and moves them between that list, the
' database and the screen. Each loader calls a stored procedure named from TableName plus a
' suffix. It runs on the SQL Server connection DBWork or, in the overloads that take an IsAccess
' flag, on the OleDb connection ACCWork. The loader buffers every row, closes the reader, then
' turns each row into a record with GetObject, which also loads the record's Room and NguoiDung
' over the same connection. CreateRoomStatus instead derives and saves a new record per room for
' one date from the room's live state, its in-house stays, pending arrivals and block status.
' Loaders and CreateRoomStatus append to whatever the list already holds, so RemoveAll must come
' first when a fresh set is wanted.
Imports BNH_SECURYTY05.BSSercurity05
Imports BNH_SECURYTY05.BNHCausion
Imports BSHotelSercurity.BSHSubFunctions
Imports BLData60.BNHBaseDataClass
Imports BLData60.BNHEnumData
Imports Xceed.Grid
Imports BLData60.BNHBaseGUIClass
Imports BLFOPhong05
Imports BFOInHouseRoom05
''' <summary>
''' Most methods catch their own errors and report them in a message box captioned with Title
''' instead of throwing. A failed Boolean method therefore returns its default False, and a failed
''' method returning an object returns Nothing.
''' </summary>
Public Class BHSKColRoomStatus
    Inherits BNHBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' SortedList keeps the records in ascending key order, and that is the order seen by For Each,
    ''' the positional Item, FindByRoom and every display method. Keys must be comparable with one
    ''' another, so a list filled through Add(mObj) with Count keys should not also receive keys of
    ''' another type.
    ''' </summary>
    Private mCol As New SortedList
    Private mvarIsSaveInput As Boolean
    Private mvarReportFileName As String
    ''' <summary>
    ''' Assigned to every record that CreateRoomStatus builds; the loaders do not use it.
    ''' </summary>
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    ''' <summary>
    ''' When set, replaces the table name of each record's Room before GetObject loads it; left
    ''' Nothing, Room keeps its own table name.
    ''' </summary>
    Private mvarTableNameRoom As String
    ''' <summary>
    ''' When set, replaces the table name of each record's NguoiDung before GetObject loads it; left
    ''' Nothing, NguoiDung keeps its own.
    ''' </summary>
    Private mvarTableNameNguoiDung As String


    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal value As BNH_SECURYTY05.BSNguoiDung)
            mvarNguoiDung = value
        End Set
    End Property
    Public Property IsSaveInput() As Boolean
        Get
            Return mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            Me.mvarIsSaveInput = Value
        End Set
    End Property
    ''' <summary>
    ''' When not Nothing, copied onto every record that GetObject builds.
    ''' </summary>
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            Me.mvarReportFileName = Value
        End Set
    End Property

    Public Property TableNameRoom() As String
        Get
            Return mvarTableNameRoom
        End Get
        Set(ByVal Value As String)
            Me.mvarTableNameRoom = Value
        End Set
    End Property
    Public Property TableNameNguoiDung() As String
        Get
            Return mvarTableNameNguoiDung
        End Get
        Set(ByVal Value As String)
            Me.mvarTableNameNguoiDung = Value
        End Set
    End Property

    ''' <summary>
    ''' Keys the record by its own Count value, the same key Remove(mObj) uses. A duplicate key
    ''' makes SortedList.Add throw; the message is shown and the record is left out while the caller
    ''' carries on, which is how the loaders skip a clashing row.
    ''' </summary>
    Public Sub Add(ByRef mObj As BHSKRoomStatus)
        'add the properties of the object to the collection
        Try
            mCol.Add(mObj.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the record under a caller-chosen key; Item(Object) and Remove(Key) must later be
    ''' given that same key to reach it.
    ''' </summary>
    Public Sub Add(ByRef mObj As BHSKRoomStatus, ByRef Key As Object)
        'add the properties of the object to the collection
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Choosing this overload keys the record by its ID instead of its Count, so Remove(mObj)
    ''' reaches it only when its Count equals its ID.
    ''' </summary>
    Public Sub Add(ByRef mObj As BHSKRoomStatus, ByRef KeyID As Boolean)
        'add the properties of the object to the collection
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one record from a row read through the Access connection. The column positions 0 to
    ''' 20 must match the result set of the stored procedures; a DBNull becomes 0, "", False or
    ''' 1/1/1900.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BHSKRoomStatus, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            ' The record is returned through the ByRef parameter and takes this collection's OleDb
            ' connection, table, IO method and title, so its own Save and Delete work against the
            ' same store.
            mObj = New BHSKRoomStatus
            mObj.ACCWork = Me.ACCWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If Not Me.ReportFileName Is Nothing Then mObj.ReportFileName = Me.ReportFileName
            mObj.ID = IIf(IsDBNull(mRow(0)), 0, mRow(0))
            mObj.Parent = IIf(IsDBNull(mRow(1)), 0, mRow(1))
            mObj.NgayThang = CType(IIf(IsDBNull(mRow(2)), ZENLETEC_MIN_DATE, mRow(2)), Date)
            mObj.Room.ID = IIf(IsDBNull(mRow(3)), 0, mRow(3))
            mObj.SO = IIf(IsDBNull(mRow(4)), 0, mRow(4))
            mObj.LB = IIf(IsDBNull(mRow(5)), 0, mRow(5))
            mObj.NB = IIf(IsDBNull(mRow(6)), 0, mRow(6))
            mObj.XB = IIf(IsDBNull(mRow(7)), 0, mRow(7))
            mObj.OCC = IIf(IsDBNull(mRow(8)), 0, mRow(8))
            mObj.GhiChu = IIf(IsDBNull(mRow(9)), "", mRow(9))
            ' Only the IDs of NguoiDung and Room are set from the row; the rest of each is filled
            ' by the Load calls below once they have a connection. Both sub-objects must already
            ' exist on a new record, or this assignment throws and the function returns False.
            mObj.NguoiDung.ID = (IIf(IsDBNull(mRow(10)), 0, mRow(10)))
            mObj.CapDo = (IIf(IsDBNull(mRow(11)), 0, mRow(11)))
            mObj.TGTN = CType(IIf(IsDBNull(mRow(12)), ZENLETEC_MIN_DATE, mRow(12)), Date)
            mObj.RoomNo = IIf(IsDBNull(mRow(13)), "", mRow(13))
            mObj.OOO = IIf(IsDBNull(mRow(14)), False, mRow(14))
            mObj.OOS = IIf(IsDBNull(mRow(15)), False, mRow(15))
            mObj.VC = IIf(IsDBNull(mRow(16)), False, mRow(16))
            mObj.VD = IIf(IsDBNull(mRow(17)), False, mRow(17))
            mObj.Supervisor = IIf(IsDBNull(mRow(18)), "", mRow(18))
            mObj.EA = IIf(IsDBNull(mRow(19)), False, mRow(19))
            mObj.ED = (IIf(IsDBNull(mRow(20)), False, mRow(20)))

            'Ngoai
            mObj.Room.ACCWork = Me.ACCWork
            ' Room.ID came from column 3 above, so Load(True) reads that room over ACCWork.
            mObj.Room.DataIOMethod = Me.DataIOMethod
            If Not Me.TableNameRoom Is Nothing Then mObj.Room.TableName = Me.TableNameRoom
            mObj.Room.Load(True)


            'Ngoai
            mObj.NguoiDung.ACCWork = Me.ACCWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Not Me.TableNameNguoiDung Is Nothing Then mObj.NguoiDung.TableName = Me.TableNameNguoiDung
            mObj.NguoiDung.Load(True)

            Return True

        Catch ex As Exception
            ' After any failure, including one inside the Room or NguoiDung load, the function
            ' falls through to its default False, and the calling loader returns False at once.
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Scans in key order and returns the first record whose Room.ID equals nRoomID, or Nothing
    ''' when none matches. When two records hold the same room, the one under the lower key wins.
    ''' </summary>
    Public Function FindByRoom(ByVal nRoomID As Integer) As BHSKRoomStatus
        Try
            For Each cls As BHSKRoomStatus In Me
                If cls.Room.ID = nRoomID Then Return cls
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    Private Function GetObject(ByRef mObj As BHSKRoomStatus, ByRef mRow As Object) As Boolean
        Try
            ' Uses the same column layout and DBNull defaults as the OleDb overload. The record,
            ' its Room and its NguoiDung instead receive DBWork and are loaded with the
            ' parameterless Load.
            mObj = New BHSKRoomStatus
            mObj.DBWork = Me.DBWork
            mObj.TableName = Me.TableName
            mObj.DataIOMethod = Me.DataIOMethod
            mObj.Title = Me.Title
            If Not Me.ReportFileName Is Nothing Then mObj.ReportFileName = Me.ReportFileName
            mObj.ID = IIf(IsDBNull(mRow(0)), 0, mRow(0))
            mObj.Parent = IIf(IsDBNull(mRow(1)), 0, mRow(1))
            mObj.NgayThang = CType(IIf(IsDBNull(mRow(2)), ZENLETEC_MIN_DATE, mRow(2)), Date)
            mObj.Room.ID = IIf(IsDBNull(mRow(3)), 0, mRow(3))
            mObj.SO = IIf(IsDBNull(mRow(4)), 0, mRow(4))
            mObj.LB = IIf(IsDBNull(mRow(5)), 0, mRow(5))
            mObj.NB = IIf(IsDBNull(mRow(6)), 0, mRow(6))
            mObj.XB = IIf(IsDBNull(mRow(7)), 0, mRow(7))
            mObj.OCC = IIf(IsDBNull(mRow(8)), 0, mRow(8))
            mObj.GhiChu = IIf(IsDBNull(mRow(9)), "", mRow(9))
            mObj.NguoiDung.ID = (IIf(IsDBNull(mRow(10)), 0, mRow(10)))
            mObj.CapDo = (IIf(IsDBNull(mRow(11)), 0, mRow(11)))
            mObj.TGTN = CType(IIf(IsDBNull(mRow(12)), ZENLETEC_MIN_DATE, mRow(12)), Date)
            mObj.RoomNo = IIf(IsDBNull(mRow(13)), "", mRow(13))
            mObj.OOO = IIf(IsDBNull(mRow(14)), False, mRow(14))
            mObj.OOS = IIf(IsDBNull(mRow(15)), False, mRow(15))
            mObj.VC = IIf(IsDBNull(mRow(16)), False, mRow(16))
            mObj.VD = IIf(IsDBNull(mRow(17)), False, mRow(17))
            mObj.Supervisor = IIf(IsDBNull(mRow(18)), "", mRow(18))
            mObj.EA = IIf(IsDBNull(mRow(19)), False, mRow(19))
            mObj.ED = (IIf(IsDBNull(mRow(20)), False, mRow(20)))

            'Ngoai
            mObj.Room.DBWork = Me.DBWork
            mObj.Room.DataIOMethod = Me.DataIOMethod
            If Not Me.TableNameRoom Is Nothing Then mObj.Room.TableName = Me.TableNameRoom
            mObj.Room.Load()

            'Ngoai
            mObj.NguoiDung.DBWork = Me.DBWork
            mObj.NguoiDung.DataIOMethod = Me.DataIOMethod
            If Not Me.TableNameNguoiDung Is Nothing Then mObj.NguoiDung.TableName = Me.TableNameNguoiDung
            mObj.NguoiDung.Load()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs TableName &amp; "_Load_All" on DBWork, which must already be open, and appends one
    ''' record per row. Nothing is cleared first, so a second call adds every row again, and rows
    ''' whose Count key clashes with one already present are reported by Add and skipped.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim sSQL As String
        Dim mCommand As New SqlClient.SqlCommand
        Dim mDataReader As SqlClient.SqlDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            ' With TableName "T" the command text becomes "T_Load_All"; every loader but
            ' LoadByNgayThangAndFloor builds its name this way.
            sSQL = Me.TableName & "_Load_All"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.DBWork
            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ' A new array is needed for each row because the ArrayList keeps references;
                ' refilling a single array would leave every entry holding the last row's values.
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            ' The reader is closed before any GetObject call. GetObject loads Room and NguoiDung
            ' over this same connection, and a SqlConnection serves only one open reader at a time
            ' unless multiple active result sets are enabled.
            mDataReader.Close()

            For Each mRow In colDumy
                ' Stops at the first row that fails to convert and returns False; records already
                ' added for earlier rows stay in the list.
                If Not GetObject(cls, mRow) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            ' mDataReader is still Nothing if ExecuteReader itself threw, hence the check before
            ' closing; the function then returns its default False.
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb twin of LoadAll, selected by passing IsAccess. It runs the same procedure name on
    ''' ACCWork and converts rows with the OleDb GetObject overload.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim sSQL As String
        Dim mCommand As New System.Data.OleDb.OleDbCommand
        Dim mDataReader As System.Data.OleDb.OleDbDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            sSQL = Me.TableName & "_Load_All"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.ACCWork
            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            mDataReader.Close()

            For Each mRow In colDumy
                If Not GetObject(cls, mRow, True) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Builds a new collection of the records whose Parent equals ParentID, keyed by their Count
    ''' values. The new collection comes from the default constructor, so it has the default table
    ''' name and no connections or NguoiDung from this one. On error it returns Nothing.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BHSKColRoomStatus
        Dim nwCol As BHSKColRoomStatus

        Try
            nwCol = New BHSKColRoomStatus
            For Each cls As BHSKRoomStatus In Me.mCol.Values
                If cls.Parent = ParentID Then nwCol.Add(cls)
            Next
            Return nwCol

        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim sSQL As String
        Dim mCommand As New SqlClient.SqlCommand
        Dim mDataReader As SqlClient.SqlDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            sSQL = Me.TableName & "_Load_ByParent"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.Add("@mvarParent", Parent)
            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            mDataReader.Close()

            For Each mRow In colDumy
                If Not GetObject(cls, mRow) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadByParent, running the same procedure on ACCWork.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim sSQL As String
        Dim mCommand As New System.Data.OleDb.OleDbCommand
        Dim mDataReader As System.Data.OleDb.OleDbDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            sSQL = Me.TableName & "_Load_ByParent"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.ACCWork
            mCommand.Parameters.Add("@mvarParent", Parent)
            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            mDataReader.Close()

            For Each mRow In colDumy
                If Not GetObject(cls, mRow, True) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadBySo(ByRef So As String) As Boolean
        Dim sSQL As String
        Dim mCommand As New SqlClient.SqlCommand
        Dim mDataReader As SqlClient.SqlDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            sSQL = Me.TableName & "_Load_BySo"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.Add("@mvarSo", So)
            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            mDataReader.Close()

            For Each mRow In colDumy
                If Not GetObject(cls, mRow) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadBySo, running the same procedure on ACCWork.
    ''' </summary>
    Public Function LoadBySo(ByRef So As String, ByRef IsAccess As Boolean) As Boolean
        Dim sSQL As String
        Dim mCommand As New System.Data.OleDb.OleDbCommand
        Dim mDataReader As System.Data.OleDb.OleDbDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            sSQL = Me.TableName & "_Load_BySo"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.ACCWork
            mCommand.Parameters.Add("@mvarSo", So)
            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            mDataReader.Close()

            For Each mRow In colDumy
                If Not GetObject(cls, mRow, True) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    Public Function LoadLikeSo(ByRef So As String) As Boolean
        Dim sSQL As String
        Dim mCommand As New SqlClient.SqlCommand
        Dim mDataReader As SqlClient.SqlDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            sSQL = Me.TableName & "_Load_LikeSo"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.Add("@mvarSo", So)
            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            mDataReader.Close()

            For Each mRow In colDumy
                If Not GetObject(cls, mRow) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadLikeSo, running the same procedure on ACCWork.
    ''' </summary>
    Public Function LoadLikeSo(ByRef So As String, ByRef IsAccess As Boolean) As Boolean
        Dim sSQL As String
        Dim mCommand As New System.Data.OleDb.OleDbCommand
        Dim mDataReader As System.Data.OleDb.OleDbDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            sSQL = Me.TableName & "_Load_LikeSo"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.ACCWork
            mCommand.Parameters.Add("@mvarSo", So)
            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            mDataReader.Close()

            For Each mRow In colDumy
                If Not GetObject(cls, mRow, True) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim sSQL As String
        Dim mCommand As New SqlClient.SqlCommand
        Dim mDataReader As SqlClient.SqlDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            sSQL = Me.TableName & "_Load_ByNgayThang"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.Add("@mvarNgayDau", NgayDau)
            mCommand.Parameters.Add("@mvarNgayCuoi", NgayCuoi)

            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            mDataReader.Close()

            For Each mRow In colDumy
                If Not GetObject(cls, mRow) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Builds and saves one new status record per room in mColPhongMinni for the date dNgayThang,
    ''' using the given DBWork for every lookup, and appends each record to this collection. Rooms
    ''' saved before an exception stay saved and stay in the list, and the method then returns
    ''' Nothing.
    ''' </summary>
    Public Function CreateRoomStatus(ByRef DBWork As SqlClient.SqlConnection, _
                                      ByRef mColPhongMinni As BFOColPhongMini, _
                                      ByRef dNgayThang As Date, Optional ByVal prg As ProgressBar = Nothing) As BHSKColRoomStatus
        Dim cls As BHSKRoomStatus
        Try
            'Day du lieu phong truoc
            For Each Phong As BFOPhongMini In mColPhongMinni
                cls = New BHSKRoomStatus
                cls.DBWork = DBWork
                cls.NguoiDung = Me.NguoiDung
                ' The room is reloaded and its current state checked before TrangThai and SachBan
                ' are read below, so the flags are derived from fresh room data.
                Phong.Load()
                Phong.KiemTraTrangThaiPhongHienTai()
                cls.Room = Phong
                cls.NgayThang = dNgayThang
                cls.RoomNo = Phong.So


                'Check OCC
                If Phong.TrangThai = BFOPhongMini.TypeTrangThaiCoKhongKhach.Co Then
                    'Tim tieu khoan cua Phong chi Phong hien tai tra- Chu y neu co nhieu Bill tren 1 phong thi phai bo qua phong nay va nhung trang thai ke tiep
                    'Neu tim thay thi lay noi dung tieu khoan thay the
                    Dim mInHouse As New BFOInHouseRoom05.BFOInHouseMini
                    mInHouse.DBWork = DBWork
                    mInHouse.Room = cls.RoomNo
                    mInHouse.LoadByRoom(cls.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
                    ' The specials of the checked-in stay become GhiChu whether or not that stay
                    ' departs on the status date.
                    cls.GhiChu = BFOInHouseRoom.GetSpecials(DBWork, mInHouse.ID)
                    ' Comparing .Date values ignores the time of day. A stay departing at 11:00 on
                    ' the status date counts as departing that day, which gives ED True with OCC,
                    ' VD and VC False.
                    If mInHouse.DepartureDate.Date = dNgayThang.Date Then
                        cls.ED = True
                        cls.OCC = False
                        cls.VD = False
                        cls.VC = False
                        'Moi check tiep
                        Dim mArrival As New BFOInHouseRoom05.BFOInHouseMini
                        mArrival.DBWork = DBWork
                        mArrival.Room = cls.RoomNo
                        ' Looks for a stay waiting to check in that is assigned to this room for
                        ' the same date; a non-zero ID means one was found. For example, a
                        ' departure today plus an arrival assigned today gives ED True and EA
                        ' True.
                        mArrival.LoadByRoomAssigned(cls.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.WaitCheckIn, dNgayThang)
                        If mArrival.ID <> 0 Then
                            cls.EA = True
                        Else
                            cls.EA = False
                        End If

                    Else
                        'Neu khong phai ngay thu 0 va cung khong phai ngay cuoi ( chi 1 ngay ) 
                        cls.ED = False
                        ' Any other departure date leaves the room plainly occupied, with OCC True
                        ' and every other status flag False.
                        cls.OCC = True
                        cls.VD = False
                        cls.VC = False
                        cls.EA = False
                    End If
                Else
                    ' Rooms not marked occupied split on SachBan: clean rooms start with VC set,
                    ' and the rest get VD.
                    cls.OCC = False
                    'Check VC
                    If Phong.SachBan = BFOPhongMini.TypePhongSachBan.Sach Then
                        cls.VD = False
                        cls.VC = True
                        cls.ED = False
                        'Kiem tra phong do co lam thu tuc bao thuc hay khong
                        Dim mArrival As New BFOInHouseRoom05.BFOInHouseMini
                        mArrival.DBWork = DBWork
                        mArrival.Room = cls.RoomNo
                        ' An arrival assigned to this clean room for the date turns VC off and EA
                        ' on, and its specials replace GhiChu. Without an arrival, the room keeps
                        ' VC True and EA False.
                        mArrival.LoadByRoomAssigned(cls.Room.So, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.WaitCheckIn, dNgayThang)
                        If mArrival.ID <> 0 Then
                            cls.GhiChu = BFOInHouseRoom05.BFOInHouseRoom.GetSpecials(DBWork, mArrival.ID)
                            cls.EA = True
                            cls.VC = False
                        Else
                            cls.EA = False
                        End If
                        'Check VD
                    Else
                        ' Rooms that are not clean get VD with ED and EA both False, and no
                        ' arrival lookup is made for them.
                        cls.VD = True
                        cls.VC = False
                        cls.ED = False
                        cls.EA = False
                    End If
                End If
                ' Block status is applied last so it can override the flags set above. OOO clears
                ' OCC, VD and VC, OOS is set alongside the flags already there, and OK clears both
                ' OOO and OOS. A vacant clean room returning mOptIDOOS ends with VC True and OOS
                ' True. A value matching no case leaves OOO and OOS as the new record started.
                Select Case BHSKBlockRooms.GetOOOsOOSs(cls.DBWork, dNgayThang, Phong.So.Trim)
                    Case mLib1.mOptIDOOO
                        cls.OOO = True
                        cls.OOS = False
                        cls.OCC = False
                        cls.VD = False
                        cls.VC = False
                    Case mLib1.mOptIDOOS
                        cls.OOO = False
                        cls.OOS = True

                    Case mLib1.mOptIDOK
                        cls.OOO = False
                        cls.OOS = False

                End Select

                cls.Supervisor = ""
                ' Save runs before Add, so the record is written to the database even when Add
                ' then rejects its key as a duplicate.
                cls.Save()
                'Lưu vào cột dữ liệu 
                Me.Add(cls)
            Next
            ' Returns this same collection, holding any earlier records plus the new ones.
            Return Me
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Room Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByNgayThangAndFloor(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByVal Floor As Integer) As Boolean
        Dim sSQL As String
        Dim mCommand As New SqlClient.SqlCommand
        Dim mDataReader As SqlClient.SqlDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            sSQL = "DATA_HSKRoomStatus_Load_ByNgayThangAndFloor"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.DBWork
            mCommand.Parameters.Add("@mvarNgayDau", NgayDau)
            mCommand.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            mCommand.Parameters.Add("@mvarFloor", Floor)
            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            mDataReader.Close()

            For Each mRow In colDumy
                If Not GetObject(cls, mRow) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadByNgayThang, running the same procedure with the same two date parameters
    ''' on ACCWork.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim sSQL As String
        Dim mCommand As New System.Data.OleDb.OleDbCommand
        Dim mDataReader As System.Data.OleDb.OleDbDataReader
        Dim mRow As Object
        Dim mvalues() As Object
        Dim cls As BHSKRoomStatus
        Dim colDumy As New ArrayList
        Try
            sSQL = Me.TableName & "_Load_ByNgayThang"
            mCommand.CommandText = sSQL
            mCommand.Connection = Me.ACCWork
            mCommand.Parameters.Add("@mvarNgayDau", NgayDau)
            mCommand.Parameters.Add("@mvarNgayCuoi", NgayCuoi)

            mCommand.CommandType = CommandType.StoredProcedure
            mDataReader = mCommand.ExecuteReader

            While mDataReader.Read
                ReDim mvalues(mDataReader.FieldCount - 1)
                mDataReader.GetValues(mvalues)
                colDumy.Add(mvalues)
            End While
            mDataReader.Close()

            For Each mRow In colDumy
                If Not GetObject(cls, mRow, True) Then Return False
                Me.Add(cls)
                cls = Nothing
            Next

            Return True
        Catch ex As Exception
            If Not mDataReader Is Nothing AndAlso Not mDataReader.IsClosed Then mDataReader.Close()
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes each record according to its own DataIOMethod: GetData records use Delete(True),
    ''' SetData records use Delete(), and any other value is passed over. If any delete throws, the
    ''' message is shown, the method returns False and the list is left intact.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim cls As BHSKRoomStatus
            Dim nEnum As IDictionaryEnumerator
            nEnum = mCol.GetEnumerator
            While nEnum.MoveNext
                cls = nEnum.Value
                If cls.DataIOMethod = BNHDatabeseIOMethod.GetData Then
                    cls.Delete(True)
                ElseIf cls.DataIOMethod = BNHDatabeseIOMethod.SetData Then
                    cls.Delete()
                End If

            End While

            ' The list is cleared only after the loop, because SortedList enumeration fails if the
            ' list changes under it. Every entry goes, including any passed over by the IO-method
            ' check above.
            Me.RemoveAll()
            Return True
        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function

    ''' <summary>
    ''' Chooses each record's save path by its DataIOMethod, the same way Delete does, and records
    ''' with another value are not saved. The first exception stops the loop, and earlier saves stay
    ''' in place.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim cls As BHSKRoomStatus
            Dim nEnum As IDictionaryEnumerator
            nEnum = mCol.GetEnumerator
            While nEnum.MoveNext
                cls = nEnum.Value
                If cls.DataIOMethod = BNHDatabeseIOMethod.GetData Then
                    cls.Save(True)
                ElseIf cls.DataIOMethod = BNHDatabeseIOMethod.SetData Then
                    cls.Save()
                End If
            End While
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Looks up a record by key; SortedList returns Nothing for a key it does not hold, and a
    ''' Nothing key throws and shows the message. An Integer argument binds to the positional
    ''' overload below, so an integer key must be passed typed as Object.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BHSKRoomStatus
        Get
            'used when referencing an element in the collection
            'vntIndexKey contains the Key to the collection
            Try
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End Get

    End Property

    ''' <summary>
    ''' Counts records in key order from zero, so with keys 3, 7 and 9, Item(1) is the record under
    ''' key 7. A position outside the list returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BHSKRoomStatus
        Get
            Dim nTmp As Integer
            Try
                For Each cls As BHSKRoomStatus In Me
                    If nTmp = nPos Then Return cls
                    nTmp = nTmp + 1
                Next
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End Get
    End Property



    Public ReadOnly Property Count() As Integer
        Get
            'used when retrieving the number of elements in the
            'collection. Syntax: Debug.Print x.Count
            Count = mCol.Count()
        End Get

    End Property

    ''' <summary>
    ''' Yields the values in key order; For Each over this collection goes through here, so the
    ''' collection must not be changed inside such a loop.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator()
    End Function

    ''' <summary>
    ''' Removes by the record's Count, matching Add(mObj), so a record stored under another key
    ''' stays unless that key equals its Count. A key that is not present does nothing, and a
    ''' Nothing record throws to the caller because there is no Try here.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BHSKRoomStatus)
        'when removing an element from the collection
        Call mCol.Remove(mObj.Count)

    End Sub

    ''' <summary>
    ''' Removes the record under the exact key it was added with; SortedList does nothing for a key
    ''' it does not hold.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        'when removing an element from the collection
        Try
            Call mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub New()
        MyBase.new()
        ' TableName is the prefix of every procedure name the loaders build, apart from
        ' LoadByNgayThangAndFloor.
        Me.TableName = TABLE_HSKRoomStatus
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.new()
        Me.TableName = TABLE_HSKRoomStatus
        ' The argument overwrites the default at once, so TableName ends up as Table.
        Me.TableName = Table
    End Sub

    Public Overridable Function InputData(Optional ByRef frmCaption As String = "", _
                                          Optional ByRef bIsSaveInput As Boolean = True) As Boolean
    End Function
    ''' <summary>
    ''' Shows frmHSKColRoomStatus modally and hands it this collection, an empty template record on
    ''' the same connection and IO method, and the room list. Returns True only when the dialog
    ''' closes with OK, and False otherwise.
    ''' </summary>
    Public Overridable Function InputData(ByRef mColPhong As BFOColPhongMini, _
                                          ByRef bIsGrid As Boolean, _
                                          Optional ByRef frmCaption As String = "", _
                                          Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmHSKColRoomStatus
        Dim d As Date
        Try
            With frm
                .mCol = Me
                .mObject = New BHSKRoomStatus(Me.TableName)
                .mObject.DBWork = Me.DBWork
                .mObject.DataIOMethod = Me.DataIOMethod
                .ColPhong = mColPhong
                If Trim(frmCaption) <> "" Then .Text = frmCaption

                .PrepareGrid()

                ' The date box is filled with the server's date, read through DBWork rather than
                ' from the local clock, and is disabled so the form works on that date only.
                BSHotelSercurity.BSHSubFunctions.GetServeDate(d, DBWork)
                .txtNgayThang.Text = d.Date
                .txtNgayThang.Enabled = False
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then InputData = True

            End With
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly.
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Function ShowToListView(ByVal Lv As System.Windows.Forms.ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        Dim obj As BHSKRoomStatus
        Dim lvi As ListViewItem
        Dim nColIndex As Integer

        ' Clearing the sorter first stops an earlier comparer from reordering rows as they are
        ' appended.
        If Not Lv Is Nothing Then Lv.ListViewItemSorter = Nothing

        ' With AddItem, a bold "Add New..." row tagged "BNH_ADDNEW" goes in ahead of the records,
        ' given empty subitems so it has a cell under the columns.
        If AddItem Then
            lvi = New ListViewItem
            lvi.Text = "Add New..."
            lvi.Tag = "BNH_ADDNEW"
            Lv.Items.Add(lvi)

            For nColIndex = 1 To Lv.Columns.Count
                lvi.SubItems.Add("")
            Next
            lvi.Font = New Font(lvi.Font, lvi.Font.Style Or FontStyle.Bold)
        End If

        For Each obj In mCol.Values
            ' Each record adds its own row, in key order.
            obj.ShowToListView(Lv)
        Next
        Return True

    End Function

    ''' <summary>
    ''' Each record adds itself to the grid in key order; the grid is not cleared here, so repeated
    ''' calls add the rows again.
    ''' </summary>
    Public Function ShowToXceedGrid(ByRef grid As Xceed.Grid.GridControl) As Boolean
        Dim ObjectData As BHSKRoomStatus
        Try
            For Each ObjectData In Me

                ObjectData.ShowToXceedGrid(grid)
            Next
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Each count helper accumulates in the function's own return value, which starts at 0, adding
    ''' one per record whose flag is True. Errors are swallowed, so a failure returns the count
    ''' gathered so far. With five records of which three have OCC set, CountOCC gives 3.
    ''' </summary>
    Public Function CountOCC() As Integer
        Try
            For Each cls As BHSKRoomStatus In Me
                If cls.OCC = True Then CountOCC += 1
            Next
        Catch ex As Exception

        End Try
    End Function
    Public Function CountVD() As Integer
        Try
            For Each cls As BHSKRoomStatus In Me
                If cls.VD = True Then CountVD += 1
            Next
        Catch ex As Exception

        End Try
    End Function

    Public Function CountVC() As Integer
        Try
            For Each cls As BHSKRoomStatus In Me
                If cls.VC = True Then CountVC += 1
            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' OOO records built by CreateRoomStatus have OCC, VD and VC cleared, so they do not add to
    ''' those counts.
    ''' </summary>
    Public Function CountOOO() As Integer
        Try
            For Each cls As BHSKRoomStatus In Me
                If cls.OOO = True Then CountOOO += 1
            Next
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' CreateRoomStatus leaves the other flags in place for OOS, so an OOS record may also count in
    ''' CountOCC, CountVC or CountVD.
    ''' </summary>
    Public Function CountOOS() As Integer
        Try
            For Each cls As BHSKRoomStatus In Me
                If cls.OOS = True Then CountOOS += 1
            Next
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Clears the box and adds the record objects themselves, so each entry shows the record's
    ''' ToString and SelectedItem gives back the record.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As System.Windows.Forms.ComboBox) As Boolean
        Dim cls As BHSKRoomStatus
        Try
            cbShow.Items.Clear()
            For Each cls In mCol.Values
                cbShow.Items.Add(cls)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Empties only the in-memory list; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Unlike Save(), every record is saved with the given flag whatever its DataIOMethod. The
    ''' first exception stops the loop, and earlier saves stay in place.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each cls As BHSKRoomStatus In Me
                cls.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' The values are copied first, because calling Remove inside the loop would otherwise
            ' break the enumeration of mCol.
            For Each cls As BHSKRoomStatus In New ArrayList(mCol.Values)
                cls.Delete(IsAccess)
                ' Removal goes by each record's Count, so records added under another key stay in
                ' the list after their delete.
                Me.Remove(cls)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
