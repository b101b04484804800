' Keeps an in-memory set of transaction objects of type BFOGiaoDichQAGL, filled by running stored
' procedures named TableName & "_Load_...", either over the SqlConnection DBWork or over the OleDb
' ACCWork. Each load buffers every row, closes the reader, and then turns each row into an object
' through GetObject. GetObject copies the collection's TableName, DataIOMethod, Title and
' connection into the object, then loads the object's user, guest and detail records. TableName,
' the connection and DataIOMethod must therefore be set before any load, and each load appends to
' what the set already holds. Bulk Save and Delete, list and combo display, and a modal input
' dialog all work over the same SortedList. Errors are shown in a message box and swallowed, so
' callers see only a False or Nothing result.
#Region "Imports"
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports BLData60
Imports BLData60.ZENLETECEnumData
Imports ZENLETEC_SECURYTY05
Imports BSHotelSercurity
#End Region


''' <summary>
''' Entries live in one SortedList keyed by integer sequence, by ID or by a caller's key, and are
''' enumerated in key order; items are mutable objects shared by reference with any collection or
''' control they are handed to.
''' </summary>
Public Class BFOColGiaoDichQAGL
    Inherits ZENLETECBaseDataClass
    Implements IEnumerable
    ''' <summary>
    ''' Backing store, created by both constructors; GetEnumerator, Item, Count, the Show methods
    ''' and the bulk Save/Delete all read it, so every view follows ascending key order.
    ''' </summary>
    Private mCol As SortedList
    Private mvarIsSaveInput As Boolean
    Private mvarReportFileName As String
    Private mvarNguoiDung As BSNguoiDung
    ''' <summary>
    ''' Starts True.
    ''' </summary>
    Private mvarIsCreateFolio As Boolean = True
    ''' <summary>
    ''' Passed to each loaded item's ColChiTiet and to the object created by InputData; the
    ''' parameterless constructor sets it, the table-name constructor leaves it Nothing, in which
    ''' case the detail collection keeps its own table name.
    ''' </summary>
    Private mvarTableNameColChiTiet As String

    Public Property IsCreateFolio() As Boolean
        Get
            IsCreateFolio = mvarIsCreateFolio
        End Get
        Set(ByVal Value As Boolean)
            mvarIsCreateFolio = Value
        End Set
    End Property

    Public Property NguoiDung() As BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property

    Public Property ReportFileName() As String
        Get
            ReportFileName = mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    Public Property TableNameColChiTiet() As String
        Get
            TableNameColChiTiet = mvarTableNameColChiTiet
        End Get
        Set(ByVal Value As String)
            mvarTableNameColChiTiet = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses one more than the largest key present (0 when empty), so entries loaded in one pass get
    ''' keys 0, 1, 2 and so on and never reuse a key still in use.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichQAGL)
        Try
            ' Example: with keys 0, 1 and 4 present the new key is 5. GetKey(Count - 1) is the
            ' largest key only because SortedList keeps keys sorted; it must convert with CInt,
            ' otherwise the exception is shown and nothing is added.
            mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Stores under the caller's key; a duplicate or Nothing key makes SortedList throw, the
    ''' message is shown and the collection is left unchanged.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichQAGL, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys the entry by mObj.ID; the Boolean argument only selects this overload and its value is
    ''' not read. Two objects with the same ID cannot both be held, as the second Add throws and is
    ''' reported.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichQAGL, ByRef KeyID As Boolean)
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one item from a buffered row for the OleDb path: it gives the item ACCWork, then
    ''' loads the user, guest and details with the (True) overloads. IsAccess only picks this
    ''' overload. It returns True on success; on any exception, including a row with fewer than 19
    ''' columns, it shows the message and returns False, leaving mObj partly filled.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOGiaoDichQAGL, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean
        Try
            mObj = New BFOGiaoDichQAGL
            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If

            ' Column positions 0 to 18 are fixed. Every *_Load_* procedure for TableName must
            ' return its columns in exactly this order. A DBNull becomes 0, "", False or 1/1/1900.
            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(2)), mRow(2), ZENLETEC_MIN_DATE)
            mObj.So = IIf(Not IsDBNull(mRow(3)), mRow(3), "")

            mObj.ThanhTien = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.TyLeGiamTru = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.SoTienGiamTru = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.TongSoTien = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)

            mObj.GhiChu = IIf(Not IsDBNull(mRow(8)), mRow(8), "")

            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), ZENLETEC_MIN_DATE)
            mObj.Guest.ID = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)

            mObj.FreeCharge = IIf(Not IsDBNull(mRow(13)), mRow(13), False)
            mObj.Status = IIf(Not IsDBNull(mRow(14)), mRow(14), 0)

            mObj.ServicesCharge = IIf(Not IsDBNull(mRow(15)), mRow(15), 0)
            mObj.VATCharge = IIf(Not IsDBNull(mRow(16)), mRow(16), 0)
            mObj.NightAuditorRun = IIf(Not IsDBNull(mRow(17)), mRow(17), 0)
            mObj.TongVND = IIf(Not IsDBNull(mRow(18)), mRow(18), 0)

            ' The user and guest can only be loaded after their IDs were set from columns 9 and 12
            ' and after they have a connection and IO method; each row therefore costs three
            ' further loads on the same connection.
            mObj.NguoiDung.ACCWork = ACCWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            mObj.NguoiDung.Load(True)

            mObj.Guest.ACCWork = ACCWork
            mObj.Guest.DataIOMethod = DataIOMethod
            mObj.Guest.Load(True)

            mObj.ColChiTiet.ACCWork = ACCWork
            mObj.ColChiTiet.DataIOMethod = DataIOMethod
            ' A Nothing detail table name is skipped, so the detail collection keeps whatever
            ' table name it already has.
            If TableNameColChiTiet IsNot Nothing Then
                mObj.ColChiTiet.TableName = TableNameColChiTiet
            End If
            ' Details are fetched by the item's own ID from column 0; a DBNull ID has become 0, so
            ' the details of parent 0 would be loaded.
            mObj.ColChiTiet.LoadByParent(mObj.ID, True)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' SQL Server twin of the previous GetObject: the same 19-column mapping and the same default
    ''' values, but DBWork is copied into the item and the user, guest and details are loaded
    ''' through the parameterless overloads.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOGiaoDichQAGL, ByRef mRow As Object) As Boolean
        Try
            mObj = New BFOGiaoDichQAGL
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If

            mObj.ID = IIf(Not IsDBNull(mRow(0)), mRow(0), 0)
            mObj.Parent = IIf(Not IsDBNull(mRow(1)), mRow(1), 0)
            mObj.NgayThang = IIf(Not IsDBNull(mRow(2)), mRow(2), ZENLETEC_MIN_DATE)
            mObj.So = IIf(Not IsDBNull(mRow(3)), mRow(3), "")

            mObj.ThanhTien = IIf(Not IsDBNull(mRow(4)), mRow(4), 0)
            mObj.TyLeGiamTru = IIf(Not IsDBNull(mRow(5)), mRow(5), 0)
            mObj.SoTienGiamTru = IIf(Not IsDBNull(mRow(6)), mRow(6), 0)
            mObj.TongSoTien = IIf(Not IsDBNull(mRow(7)), mRow(7), 0)

            mObj.GhiChu = IIf(Not IsDBNull(mRow(8)), mRow(8), "")

            mObj.NguoiDung.ID = IIf(Not IsDBNull(mRow(9)), mRow(9), 0)
            mObj.CapDo = IIf(Not IsDBNull(mRow(10)), mRow(10), 0)
            mObj.TGTN = IIf(Not IsDBNull(mRow(11)), mRow(11), ZENLETEC_MIN_DATE)
            mObj.Guest.ID = IIf(Not IsDBNull(mRow(12)), mRow(12), 0)

            mObj.FreeCharge = IIf(Not IsDBNull(mRow(13)), mRow(13), False)
            mObj.Status = IIf(Not IsDBNull(mRow(14)), mRow(14), 0)
            mObj.ServicesCharge = IIf(Not IsDBNull(mRow(15)), mRow(15), 0)
            mObj.VATCharge = IIf(Not IsDBNull(mRow(16)), mRow(16), 0)
            mObj.NightAuditorRun = IIf(Not IsDBNull(mRow(17)), mRow(17), 0)
            mObj.TongVND = IIf(Not IsDBNull(mRow(18)), mRow(18), 0)

            mObj.NguoiDung.DBWork = DBWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            mObj.NguoiDung.Load()

            mObj.Guest.DBWork = DBWork
            mObj.Guest.DataIOMethod = DataIOMethod
            mObj.Guest.Load()

            mObj.ColChiTiet.DBWork = DBWork
            mObj.ColChiTiet.DataIOMethod = DataIOMethod
            If TableNameColChiTiet IsNot Nothing Then
                mObj.ColChiTiet.TableName = TableNameColChiTiet
            End If
            mObj.ColChiTiet.LoadByParent(mObj.ID)

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Runs TableName &amp; "_Load_All" on DBWork (for a table "T" the procedure is "T_Load_All")
    ''' and appends one item per row, keyed 0, 1, 2 and so on after any keys already present.
    ''' Returns True on success and False on an error or on the first row GetObject rejects.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim SQLCm As New SqlCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As SqlDataReader
        Try
            mSQL = TableName & "_Load_All"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = DBWork
            SQLCm.CommandType = CommandType.StoredProcedure

            ' All rows are read into arrays and the reader is closed before any GetObject call,
            ' because GetObject runs further commands on the same connection, and an ADO.NET
            ' connection accepts no other command while a data reader is open on it unless
            ' multiple active result sets are enabled.
            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ' ReDim makes a new array for every row; reusing one array would leave every list
                ' entry pointing at the same array, which would hold the values of the last row
                ' only.
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                ' Stops at the first row that fails; items added from earlier rows stay in the
                ' collection.
                If Not GetObject(objInstance, mRow) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadAll = True
        Catch ex As Exception
            ' On an error the reader may still be open, and it is closed here so the connection
            ' can run later commands.
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb version of LoadAll over ACCWork; the IsAccess argument only selects this overload, and
    ''' items are built by the three-argument GetObject.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim cmdSelect As New OleDbCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As OleDbDataReader
        Try
            mSQL = TableName & "_Load_All"
            cmdSelect.CommandText = mSQL
            cmdSelect.Connection = ACCWork
            cmdSelect.CommandType = CommandType.StoredProcedure

            rowReturn = cmdSelect.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow, True) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadAll = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new collection holding the same object references whose Parent equals ParentID,
    ''' re-keyed 0, 1, 2 in this collection's key order. It is built by the parameterless
    ''' constructor, so it carries the default table names, not this collection's TableName,
    ''' connection or IO method.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BFOColGiaoDichQAGL
        Try
            FindAllChildrent = New BFOColGiaoDichQAGL
            For Each mObj As BFOGiaoDichQAGL In mCol.Values
                If mObj.Parent = ParentID Then FindAllChildrent.Add(mObj)
            Next
            FindAllChildrent = FindAllChildrent
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim SQLCm As New SqlCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As SqlDataReader

        Try
            mSQL = TableName & "_Load_ByParent"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = DBWork
            SQLCm.Parameters.Add("@mvarParent", Parent)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadByParent = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Passes both the parent and the TypeCharge enum value to TableName &amp;
    ''' "_Load_ByParentTypeCharge"; the filtering on the charge type is left to that procedure.
    ''' </summary>
    Public Function LoadByParentTypeCharge(ByRef Parent As Integer, ByVal TypeCharge As BFOGiaoDichQAGL.TypeStatusCharge) As Boolean
        Dim SQLCm As New SqlCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As SqlDataReader

        Try
            mSQL = TableName & "_Load_ByParentTypeCharge"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = DBWork
            SQLCm.Parameters.Add("@mvarParent", Parent)
            SQLCm.Parameters.Add("@mvarTypeCharge", TypeCharge)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadByParentTypeCharge = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByParentAndDate(ByRef Parent As Integer, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim SQLCm As New SqlCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As SqlDataReader

        Try
            mSQL = TableName & "_Load_ByParentAndDate"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = DBWork
            SQLCm.Parameters.Add("@mvarParent", Parent)
            SQLCm.Parameters.Add("@mvarNgayDau", NgayDau)
            SQLCm.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadByParentAndDate = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb form of LoadByParent over ACCWork. OleDb binds stored procedure parameters by
    ''' position, so the procedure's first parameter receives Parent.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim SQLCm As New OleDbCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As OleDbDataReader

        Try
            mSQL = TableName & "_Load_ByParent"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = ACCWork
            SQLCm.Parameters.Add("@mvarParent", Parent)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow, True) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadByParent = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Exact-number lookup through TableName &amp; "_Load_BySo"; all matching rows are appended, so
    ''' a number shared by several rows adds several items.
    ''' </summary>
    Public Function LoadBySo(ByRef So As String) As Boolean
        Dim SQLCm As New SqlCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As SqlDataReader

        Try
            mSQL = TableName & "_Load_BySo"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = DBWork
            SQLCm.Parameters.Add("@mvarSo", So)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadBySo = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb form of LoadBySo over ACCWork, built through the three-argument GetObject.
    ''' </summary>
    Public Function LoadBySo(ByRef So As String, ByRef IsAccess As Boolean) As Boolean
        Dim SQLCm As New OleDbCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As OleDbDataReader

        Try
            mSQL = TableName & "_Load_BySo"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = ACCWork
            SQLCm.Parameters.Add("@mvarSo", So)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow, True) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadBySo = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same shape as LoadBySo but calls "_Load_LikeSo"; how So is matched, for example with
    ''' wildcards, lies entirely in that procedure.
    ''' </summary>
    Public Function LoadLikeSo(ByRef So As String) As Boolean
        Dim SQLCm As New SqlCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As SqlDataReader

        Try
            mSQL = TableName & "_Load_LikeSo"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = DBWork
            SQLCm.Parameters.Add("@mvarSo", So)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadLikeSo = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb form of LoadLikeSo over ACCWork.
    ''' </summary>
    Public Function LoadLikeSo(ByRef So As String, ByRef IsAccess As Boolean) As Boolean
        Dim SQLCm As New OleDbCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As OleDbDataReader

        Try
            mSQL = TableName & "_Load_LikeSo"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = ACCWork
            SQLCm.Parameters.Add("@mvarSo", So)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow, True) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadLikeSo = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Appends the rows of TableName &amp; "_Load_ByNgayThang" for the range NgayDau to NgayCuoi.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim SQLCm As New SqlCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As SqlDataReader

        Try
            mSQL = TableName & "_Load_ByNgayThang"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = DBWork
            SQLCm.Parameters.Add("@mvarNgayDau", NgayDau)
            SQLCm.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadByNgayThang = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same date range, sent to the "_Load_ByNgayThangFreeCharge" procedure; the method name and
    ''' the procedure name differ, so a search for one name does not find the other.
    ''' </summary>
    Public Function LoadByNgayThangANDFreeCharge(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim SQLCm As New SqlCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As SqlDataReader

        Try
            mSQL = TableName & "_Load_ByNgayThangFreeCharge"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = DBWork
            SQLCm.Parameters.Add("@mvarNgayDau", NgayDau)
            SQLCm.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadByNgayThangANDFreeCharge = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Same date range, sent to "_Load_ByNgayThangCharge".
    ''' </summary>
    Public Function LoadByNgayThangANDCharge(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim SQLCm As New SqlCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As SqlDataReader

        Try
            mSQL = TableName & "_Load_ByNgayThangCharge"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = DBWork
            SQLCm.Parameters.Add("@mvarNgayDau", NgayDau)
            SQLCm.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadByNgayThangANDCharge = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb form of LoadByNgayThang over ACCWork, with the dates passed in the order NgayDau,
    ''' NgayCuoi, which positional binding relies on.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim SQLCm As New OleDbCommand
        Dim mSQL As String
        Dim objInstance As BFOGiaoDichQAGL
        Dim rowReturn As OleDbDataReader

        Try
            mSQL = TableName & "_Load_ByNgayThang"
            SQLCm.CommandText = mSQL
            SQLCm.Connection = ACCWork
            SQLCm.Parameters.Add("@mvarNgayDau", NgayDau)
            SQLCm.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            SQLCm.CommandType = CommandType.StoredProcedure

            rowReturn = SQLCm.ExecuteReader
            Dim mRows As New ArrayList
            Dim mRow As Object
            Dim mValues() As Object
            While rowReturn.Read()
                ReDim mValues(rowReturn.FieldCount - 1)
                rowReturn.GetValues(mValues)
                mRows.Add(mValues)
            End While
            rowReturn.Close()

            For Each mRow In mRows
                If Not GetObject(objInstance, mRow, True) Then Return False
                Add(objInstance)
                objInstance = Nothing
            Next
            LoadByNgayThang = True
        Catch ex As Exception
            If Not rowReturn Is Nothing AndAlso Not rowReturn.IsClosed Then rowReturn.Close()
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes every item through its own Delete, then empties the collection. Items whose IO
    ''' method is neither SQLStore nor DataText are not deleted in storage but are still removed
    ''' from the collection.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim mObj As BFOGiaoDichQAGL
        Dim mIDictionaryEnum As IDictionaryEnumerator = mCol.GetEnumerator()
        Try
            While (mIDictionaryEnum.MoveNext())
                mObj = CType(mIDictionaryEnum.Value, BFOGiaoDichQAGL)
                ' Each item's own DataIOMethod picks the overload: SQLStore calls Delete(True),
                ' DataText calls Delete().
                If mObj.DataIOMethod = ZENLETECDatabeseIOMethod.SQLStore Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = ZENLETECDatabeseIOMethod.DataText Then
                    mObj.Delete()
                End If
            End While
            ' Reached only if every item's Delete completed without an exception; after an error
            ' the collection keeps all its entries.
            RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Same per-item dispatch as Delete, but the collection is left intact. Items are saved in key
    ''' order, and an exception stops the loop with the earlier items already saved.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim mIDictionaryEnum As IDictionaryEnumerator = mCol.GetEnumerator()
        Dim mObj As BFOGiaoDichQAGL
        Try
            While (mIDictionaryEnum.MoveNext())
                mObj = CType(mIDictionaryEnum.Value, BFOGiaoDichQAGL)
                If mObj.DataIOMethod = ZENLETECDatabeseIOMethod.SQLStore Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = ZENLETECDatabeseIOMethod.DataText Then
                    mObj.Save()
                End If
            End While
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks up by key. SortedList returns Nothing for a missing key, and only a Nothing key raises
    ''' an error, which is shown while Nothing is returned.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFOGiaoDichQAGL
        Get
            Try
                Item = CType(mCol.Item(vntIndexKey), BFOGiaoDichQAGL)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End Get
    End Property

    ''' <summary>
    ''' An Integer argument binds to this overload, yet SortedList.Item still treats nPos as a key
    ''' and not as a position: Item(2) returns the entry keyed 2, not the third entry.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOGiaoDichQAGL
        Get
            Try
                Item = CType(mCol.Item(nPos), BFOGiaoDichQAGL)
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
    ''' Enumerates the values only, in ascending key order; For Each over the collection yields
    ''' BFOGiaoDichQAGL objects, not key/value pairs.
    ''' </summary>
    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Removes the entry holding mObj itself, whatever its key; an object not held here falls back
    ''' to looking up its ID as the key. No exception handling here.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOGiaoDichQAGL)
        Dim idx As Integer = mCol.IndexOfValue(mObj)
        If idx >= 0 Then
            mCol.RemoveAt(idx)
        Else
            mCol.Remove(mObj.ID)
        End If
    End Sub

    ''' <summary>
    ''' Removing a key that is not present does nothing; a Nothing key throws and the message is
    ''' shown.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the laundry transaction and detail table constants as the defaults for every procedure
    ''' name built by the load methods.
    ''' </summary>
    Public Sub New()
        mCol = New SortedList
        MyBase.TableName = TABLE_GiaoDichGiatLa
        TableNameColChiTiet = TABLE_ChiTietGiaoDichGiatLa
    End Sub

    ''' <summary>
    ''' The table passed in replaces the earlier assignment, so TableName ends as Table, and
    ''' TableNameColChiTiet is left Nothing.
    ''' </summary>
    Public Sub New(ByVal Table As String)
        mCol = New SortedList
        MyBase.TableName = TABLE_GiaoDichMiniBar
        MyBase.TableName = Table
    End Sub

    ''' <summary>
    ''' Opens the frmGiaoDichQAGL dialog to enter one new transaction and returns the form's
    ''' InputData flag after it closes. The options are copied onto the form, and the form receives
    ''' this collection as Col, so the form can reach the collection while it is open.
    ''' </summary>
    Public Overridable Function InputData(ByRef mColHangHoa As BHSKPColQuanAoGiatLa _
        , Optional ByRef mObjInHouse As Object = Nothing, _
        Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True, _
        Optional ByRef bIsMustInputDetails As Boolean = True, Optional ByRef bIsIncludedVAT As Boolean = True, _
        Optional ByRef bIsIncludedCS As Boolean = True, Optional ByVal mDiscount As Double = 0, _
        Optional ByVal bRequireVoucherNo As Boolean = False, Optional ByVal bFromHSKP As Boolean = True) As Boolean

        Dim frmGiaoDichQuanAo As New frmGiaoDichQAGL
        Dim mNgayThang As Date
        Try
            With frmGiaoDichQuanAo
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .IsMustInputDetails = bIsMustInputDetails
                .IsVAT = bIsIncludedVAT
                .IsSC = bIsIncludedCS
                .DiscountDefault = mDiscount
                .IsRequireVoucherNo = bRequireVoucherNo
                .bFromHSKP = bFromHSKP
                .Col = Me
                .ColHangHoa = mColHangHoa
                ' The new object takes this collection's table, detail table, report file, DBWork
                ' and IO method, so it is saved where this collection loads from.
                .mObject = New BFOGiaoDichQAGL(MyBase.TableName)
                .mObject.TableNameColChiTiet = TableNameColChiTiet
                .mObject.ReportFileName = ReportFileName
                ' The transaction date is set to the date GetServeDate obtains over DBWork, so
                ' DBWork must be open before InputData is called.
                BSHSubFunctions.GetServeDate(mNgayThang, DBWork)
                .mObject.NgayThang = mNgayThang
                ' mObjInHouse is read late-bound: at run time it must expose ID and GuestID, which
                ' become the new object's Parent and Guest.ID; a missing member throws, and
                ' InputData returns False.
                If mObjInHouse IsNot Nothing Then
                    .ObjectParent = mObjInHouse
                    .mObject.Parent = mObjInHouse.ID
                    .mObject.Guest.ID = mObjInHouse.GuestID
                End If
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                ' The object is bound to the form before the grid and controls are prepared, and
                ' its values are shown only afterwards, followed by the status controls and the
                ' default discount.
                .mObject.SetControlToObject(frmGiaoDichQuanAo)
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .CreateHeaderListview()
                .PrepareGrid()
                .PrepareControls()
                .mObject.ShowObject()
                .SetStatusControls()
                .ShowDiscountDefault()
                ' The dialog is modal; the form's InputData was set True beforehand and is set
                ' True again on OK, so False can only come from the form resetting it.
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then .InputData = True
            End With

            InputData = frmGiaoDichQuanAo.InputData

            frmGiaoDichQuanAo.Dispose()
            frmGiaoDichQuanAo = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function

    ''' <summary>
    ''' Appends, without clearing Lv, one row per item through each item's own ShowToListView,
    ''' optionally preceded by a bold "Add New..." row tagged ADD_NEW_ITEM. It always returns True,
    ''' and exceptions are not caught here.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, _
        Optional ByVal AddItem As Boolean = False) As Boolean

        ' With no sorter set, rows keep the insertion order, so the "Add New..." row stays above
        ' the items in key order.
        If Lv IsNot Nothing Then Lv.ListViewItemSorter = Nothing

        If AddItem = True Then
            Dim mItem As ListViewItem
            mItem = New ListViewItem
            mItem.Text = "Add New..."
            mItem.Tag = ADD_NEW_ITEM
            Lv.Items.Add(mItem)

            Dim nCnt, mCnt As Integer
            mCnt = Lv.Columns.Count
            nCnt = 1
            ' The loop adds one blank sub-item per column: with 4 columns it adds 4, on top of the
            ' sub-item that holds the item text.
            While nCnt <= mCnt
                mItem.SubItems.Add("")
                nCnt = nCnt + 1
            End While
            mItem.Font = New Font(mItem.Font, mItem.Font.Style Or FontStyle.Bold)
        End If

        For Each mObj As BFOGiaoDichQAGL In mCol.Values
            mObj.ShowToListView(Lv)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Replaces the combo contents with the objects themselves, in key order; each object's
    ''' ToString gives the text the ComboBox displays.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            For Each mObj As BFOGiaoDichQAGL In mCol.Values
                cbShow.Items.Add(mObj)
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Passes IsAccess through to each item's Save, in key order; it stops at the first exception,
    ''' which is then shown.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mObj As BFOGiaoDichQAGL In Me
                mObj.Save(IsAccess)
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' The loop runs over a snapshot of the values, so a change to mCol while an item
            ' deletes itself cannot break the SortedList enumerator.
            For Each mObj As BFOGiaoDichQAGL In New ArrayList(mCol.Values)
                mObj.Delete(IsAccess)
            Next
            RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns the scalar result of the fixed procedure
    ''' DATA_GiaoDichQuanAoGiatLa_CountFreeChargeByDate on the given connection, without using
    ''' TableName. A Nothing result converts to 0, and any exception, such as a DBNull result or a
    ''' closed connection, also gives 0, with no message.
    ''' </summary>
    Public Shared Function CountFreeChargeByDate(ByRef DBW As SqlConnection, ByVal NgayDau As Date, ByVal NgayCuoi As Date) As Integer
        Try
            Dim cmdSelect As New SqlCommand
            Dim mSQL As String
            mSQL = "DATA_GiaoDichQuanAoGiatLa_CountFreeChargeByDate"
            cmdSelect.CommandText = mSQL
            cmdSelect.Connection = DBW
            ' SqlClient binds stored procedure parameters by name, so adding NgayCuoi before
            ' NgayDau does not matter.
            cmdSelect.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            cmdSelect.Parameters.Add("@mvarNgayDau", NgayDau)
            cmdSelect.CommandType = CommandType.StoredProcedure
            CountFreeChargeByDate = cmdSelect.ExecuteScalar
            Return CountFreeChargeByDate
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Sums TongSoTien over all items in key order; an empty collection gives 0. If an exception is
    ''' shown, the partial sum reached so far is returned.
    ''' </summary>
    Public Function TongSoTien() As Double
        Try
            For Each mObj As BFOGiaoDichQAGL In Me
                TongSoTien += mObj.TongSoTien
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
