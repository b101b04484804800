''' <summary>
''' Keeps a set of BFOGiaoDichVatTu1 transaction objects in a SortedList and fills it from stored
''' procedures named TableName plus a suffix. It reads either through the SQL Server connection
''' DBWork or through the OleDb connection ACCWork. Every loader first buffers all rows and closes
''' the reader, then turns each row into an object through GetObject, which also loads that object's
''' user, guest and detail lines. Save and Delete pass through to each held object, and the display
''' helpers and entry dialogs work on the same list. TableName, the connections, DataIOMethod,
''' Title, ReportFileName and TableNameColChiTiet must be set before loading, because GetObject
''' copies them into every object.
''' </summary>
Public Class BFOColGiaoDichVatTu1
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable

    ''' <summary>
    ''' Backing store. SortedList orders entries by key, so enumeration, Item(nPos), ShowToListView
    ''' and TongSoTien all visit objects in ascending key order. All keys must be comparable with
    ''' one another, since each new key is compared against the keys already held.
    ''' </summary>
    Private mCol As SortedList
    Private mvarIsSaveInput As Boolean
    Private mvarReportFileName As String
    Private mvarNguoiDung As BNH_SECURYTY05.BSNguoiDung
    Private mvarIsCreateFolio As Boolean = True
    Private mvarIsGenNoiDung As Boolean
    ''' <summary>
    ''' Detail-table name handed to each loaded object's detail collection and to the new object
    ''' built by the entry dialogs. While it is Nothing, those keep their own table name.
    ''' </summary>
    Private mvarTableNameColChiTiet As String

    ''' <summary>
    ''' Passed unchanged to the entry form by both InputData methods.
    ''' </summary>
    Public Property IsGenNoiDung() As Boolean
        Get
            IsGenNoiDung = mvarIsGenNoiDung
        End Get
        Set(ByVal Value As Boolean)
            mvarIsGenNoiDung = Value
        End Set
    End Property


    Public Property IsCreateFolio() As Boolean
        Get
            IsCreateFolio = mvarIsCreateFolio
        End Get
        Set(ByVal Value As Boolean)
            mvarIsCreateFolio = Value
        End Set
    End Property


    Public Property NguoiDung() As BNH_SECURYTY05.BSNguoiDung
        Get
            NguoiDung = mvarNguoiDung
        End Get
        Set(ByVal Value As BNH_SECURYTY05.BSNguoiDung)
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



   ''' <summary>
   ''' GetObject copies this into each object only when it is not Nothing, so leaving it unset keeps
   ''' each object's own value.
   ''' </summary>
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
    ''' SortedList keeps keys sorted, so the entry at Count - 1 holds the largest key. With keys 0,
    ''' 4 and 9 present, the next object gets 10, and the gaps stay. A key that CInt cannot convert
    ''' throws, the message is shown, and nothing is added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichVatTu1)
        Try

            ' The key is one more than the largest key present (0 when empty), so items loaded in
            ' order get keys 0, 1, 2 and so on and never reuse a key still in use.
            mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The key is stored as given. A duplicate key or a Nothing key makes SortedList throw; the
    ''' message is shown and the collection is unchanged.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichVatTu1, ByRef Key As Object)
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keys the entry by the object's own ID, so Item(ID) finds it directly. A second object whose
    ''' ID is already present is rejected with a message and is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichVatTu1, ByRef KeyID As Boolean)

        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one object from an OleDb row and loads its user, guest and detail records through
    ''' ACCWork. Columns are read by position from 0 to 17, so the procedure's result must list them
    ''' in this order. A shorter row throws, the message is shown, and the function falls through to
    ''' its default False, which stops the calling loader.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOGiaoDichVatTu1, ByRef mRow As Object, ByRef IsAccess As Boolean) As Boolean

        Try
            mObj = New BFOGiaoDichVatTu1
            mObj.ACCWork = ACCWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If
            ' A DBNull column falls back to a fixed default: 0 for numbers and IDs, an empty
            ' string for text, a fixed placeholder date literal for dates, and False for the flag.
            ' IIf evaluates both branches, which does no harm here because each branch is a plain
            ' array read.
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.NgayThang = IIf(IsDBNull(mRow(2)) = False, mRow(2), #1/1/1900#)
            mObj.So = IIf(IsDBNull(mRow(3)) = False, mRow(3), "")
            mObj.ThanhTien = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)
            mObj.TyLeGiamTru = IIf(IsDBNull(mRow(5)) = False, mRow(5), 0)
            mObj.SoTienGiamTru = IIf(IsDBNull(mRow(6)) = False, mRow(6), 0)
            mObj.TongSoTien = IIf(IsDBNull(mRow(7)) = False, mRow(7), 0)
            mObj.GhiChu = IIf(IsDBNull(mRow(8)) = False, mRow(8), "")
            ' NguoiDung and Guest only receive their IDs here. Their full records are loaded
            ' further down, once the connection has been set on them.
            mObj.NguoiDung.ID = IIf(IsDBNull(mRow(9)) = False, mRow(9), 0)
            mObj.CapDo = IIf(IsDBNull(mRow(10)) = False, mRow(10), 0)
            mObj.TGTN = IIf(IsDBNull(mRow(11)) = False, mRow(11), #1/1/1900#)
            mObj.Guest.ID = IIf(IsDBNull(mRow(12)) = False, mRow(12), 0)
            mObj.FreeCharge = IIf(IsDBNull(mRow(13)) = False, mRow(13), False)
            mObj.Status = IIf(IsDBNull(mRow(14)) = False, mRow(14), 0)
            mObj.ServicesCharge = IIf(IsDBNull(mRow(15)) = False, mRow(15), 0)
            mObj.VATCharge = IIf(IsDBNull(mRow(16)) = False, mRow(16), 0)
            mObj.NightAuditorRun = IIf(IsDBNull(mRow(17)) = False, mRow(17), 0)

            ' The related objects need the connection and I/O method before Load runs, so these
            ' assignments must come before Load(True).
            mObj.NguoiDung.ACCWork = ACCWork
            mObj.NguoiDung.DataIOMethod = DataIOMethod
            mObj.NguoiDung.Load(True)
            mObj.Guest.ACCWork = ACCWork
            mObj.Guest.DataIOMethod = DataIOMethod
            mObj.Guest.Load(True)

            ' Detail lines are loaded with this object's ID as their parent, so ID has to be
            ' assigned above before this point.
            mObj.ColChiTiet.ACCWork = ACCWork
            mObj.ColChiTiet.DataIOMethod = DataIOMethod
            If TableNameColChiTiet IsNot Nothing Then
                mObj.ColChiTiet.TableName = TableNameColChiTiet
            End If
            mObj.ColChiTiet.LoadByParent(mObj.ID, True)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' SQL Server twin of the mapping above. The column order and defaults are the same, but every
    ''' related object gets DBWork and is loaded through the parameterless Load and LoadByParent
    ''' overloads.
    ''' </summary>
    Private Function GetObject(ByRef mObj As BFOGiaoDichVatTu1, ByRef mRow As Object) As Boolean

        Try
            mObj = New BFOGiaoDichVatTu1
            mObj.DBWork = DBWork
            mObj.TableName = TableName
            mObj.DataIOMethod = DataIOMethod
            mObj.Title = Title
            If ReportFileName IsNot Nothing Then
                mObj.ReportFileName = ReportFileName
            End If
            mObj.ID = IIf(IsDBNull(mRow(0)) = False, mRow(0), 0)
            mObj.Parent = IIf(IsDBNull(mRow(1)) = False, mRow(1), 0)
            mObj.NgayThang = IIf(IsDBNull(mRow(2)) = False, mRow(2), #1/1/1900#)
            mObj.So = IIf(IsDBNull(mRow(3)) = False, mRow(3), "")
            mObj.ThanhTien = IIf(IsDBNull(mRow(4)) = False, mRow(4), 0)
            mObj.TyLeGiamTru = IIf(IsDBNull(mRow(5)) = False, mRow(5), 0)
            mObj.SoTienGiamTru = IIf(IsDBNull(mRow(6)) = False, mRow(6), 0)
            mObj.TongSoTien = IIf(IsDBNull(mRow(7)) = False, mRow(7), 0)
            mObj.GhiChu = IIf(IsDBNull(mRow(8)) = False, mRow(8), "")
            mObj.NguoiDung.ID = IIf(IsDBNull(mRow(9)) = False, mRow(9), 0)
            mObj.CapDo = IIf(IsDBNull(mRow(10)) = False, mRow(10), 0)
            mObj.TGTN = IIf(IsDBNull(mRow(11)) = False, mRow(11), #1/1/1900#)
            mObj.Guest.ID = IIf(IsDBNull(mRow(12)) = False, mRow(12), 0)
            mObj.FreeCharge = IIf(IsDBNull(mRow(13)) = False, mRow(13), False)
            mObj.Status = IIf(IsDBNull(mRow(14)) = False, mRow(14), 0)
            mObj.ServicesCharge = IIf(IsDBNull(mRow(15)) = False, mRow(15), 0)
            mObj.VATCharge = IIf(IsDBNull(mRow(16)) = False, mRow(16), 0)
            mObj.NightAuditorRun = IIf(IsDBNull(mRow(17)) = False, mRow(17), 0)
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
    ''' Runs TableName &amp; "_Load_All"; with the default table the name is
    ''' DATA_FOGiaoDichHangHoaMiniBar_Load_All. Results are appended to what is already held, so
    ''' call RemoveAll first for a fresh list. Returns True when every row became an object. At the
    ''' first row that fails it returns False, and the rows before it stay added.
    ''' </summary>
    Public Function LoadAll() As Boolean

        Dim cm As New SqlClient.SqlCommand
        Dim r As SqlClient.SqlDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_All"
            cm.Connection = DBWork
            cm.CommandType = CommandType.StoredProcedure
            ' ExecuteReader needs DBWork to be open already; this method never opens or closes the
            ' connection.
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ' ReDim allocates a new array with FieldCount slots for each row. The ArrayList
                ' stores a reference, so reusing one array would leave every buffered entry
                ' holding the last row's values.
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            ' The reader is closed before any object is built. GetObject loads user, guest and
            ' detail records over the same connection, and a SqlConnection by default runs no
            ' other command while a reader is open on it.
            r.Close()

            For Each mRow In mArr
                If GetObject(mObj, mRow) = False Then
                    Return False
                End If
                ' Each object takes the next numeric key from Add, so numbering continues after
                ' any keys already present.
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb twin of LoadAll, with the same procedure name and flow but run over ACCWork and
    ''' through GetObject's Access overload. Passing the Boolean is what selects this overload.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim cm As New OleDb.OleDbCommand
        Dim r As OleDb.OleDbDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_All"
            cm.Connection = ACCWork
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            ' Buffering everything and closing the reader first means the related loads in
            ' GetObject run on ACCWork with no reader still open.
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns a new collection of the held objects whose Parent equals ParentID, in this
    ''' collection's key order and under fresh keys 0, 1, 2 and so on. No match gives an empty
    ''' collection. The result is built with the default constructor, so it has the default table
    ''' name and none of this collection's connection settings; set those before calling Save or
    ''' Delete on it. On an exception the message is shown and Nothing is returned.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BFOColGiaoDichVatTu1
        Dim mColChildren As BFOColGiaoDichVatTu1
        Dim mObj As BFOGiaoDichVatTu1
        Try
            mColChildren = New BFOColGiaoDichVatTu1
            For Each mObj In mCol.Values
                If mObj.Parent = ParentID Then
                    mColChildren.Add(mObj)
                End If
            Next
            Return mColChildren
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByParent(ByRef Parent As Integer) As Boolean

        Dim cm As New SqlClient.SqlCommand
        Dim r As SqlClient.SqlDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_ByParent"
            cm.Connection = DBWork
            cm.Parameters.AddWithValue("@mvarParent", Parent)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadByParentTypeCharge(ByRef Parent As Integer, TypeCharge As BFOGiaoDichVatTu1.TypeStatusCharge) As Boolean

        Dim cm As New SqlClient.SqlCommand
        Dim r As SqlClient.SqlDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_ByParentTypeCharge"
            cm.Connection = DBWork
            cm.Parameters.AddWithValue("@mvarParent", Parent)
            cm.Parameters.AddWithValue("@mvarTypeCharge", TypeCharge)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Both bounds are passed exactly as given. Nothing here checks that NgayDau is not after
    ''' NgayCuoi, so a reversed range goes to the procedure unchanged.
    ''' </summary>
    Public Function LoadByParentAndDate(ByRef Parent As Integer, ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean

        Dim cm As New SqlClient.SqlCommand
        Dim r As SqlClient.SqlDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_ByParentAndDate"
            cm.Connection = DBWork
            cm.Parameters.AddWithValue("@mvarParent", Parent)
            cm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' OleDb binds parameters by their position, not by name, so the order in which they are added
    ''' must match the procedure's parameter order.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim cm As New OleDb.OleDbCommand
        Dim r As OleDb.OleDbDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_ByParent"
            cm.Connection = ACCWork
            cm.Parameters.AddWithValue("@mvarParent", Parent)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadBySo(ByRef So As String) As Boolean

        Dim cm As New SqlClient.SqlCommand
        Dim r As SqlClient.SqlDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_BySo"
            cm.Connection = DBWork
            cm.Parameters.AddWithValue("@mvarSo", So)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadBySo(ByRef So As String, ByRef IsAccess As Boolean) As Boolean
        Dim cm As New OleDb.OleDbCommand
        Dim r As OleDb.OleDbDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_BySo"
            cm.Connection = ACCWork
            cm.Parameters.AddWithValue("@mvarSo", So)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The string is passed through unchanged, and no wildcard characters are added here. Whatever
    ''' pattern the "_Load_LikeSo" procedure needs must come from the caller or the procedure
    ''' itself.
    ''' </summary>
    Public Function LoadLikeSo(ByRef So As String) As Boolean

        Dim cm As New SqlClient.SqlCommand
        Dim r As SqlClient.SqlDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_LikeSo"
            cm.Connection = DBWork
            cm.Parameters.AddWithValue("@mvarSo", So)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function LoadLikeSo(ByRef So As String, ByRef IsAccess As Boolean) As Boolean
        Dim cm As New OleDb.OleDbCommand
        Dim r As OleDb.OleDbDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_LikeSo"
            cm.Connection = ACCWork
            cm.Parameters.AddWithValue("@mvarSo", So)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Takes no parent, so every row the procedure returns for the date range is appended, whatever
    ''' parent it belongs to.
    ''' </summary>
    Public Function LoadByNgayThangANDFreeCharge(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean

        Dim cm As New SqlClient.SqlCommand
        Dim r As SqlClient.SqlDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_ByNgayThangFreeCharge"
            cm.Connection = DBWork

            cm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Same shape as the free-charge loader, but it calls the "_Load_ByNgayThangCharge" procedure.
    ''' </summary>
    Public Function LoadByNgayThangANDCharge(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean

        Dim cm As New SqlClient.SqlCommand
        Dim r As SqlClient.SqlDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_ByNgayThangCharge"
            cm.Connection = DBWork

            cm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Date-range load over DBWork with no parent filter. Results are appended to the current
    ''' contents.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean

        Dim cm As New SqlClient.SqlCommand
        Dim r As SqlClient.SqlDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_ByNgayThang"
            cm.Connection = DBWork

            cm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The two OleDb parameters are bound by position, so NgayDau must stay first and NgayCuoi
    ''' second to match the procedure.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim cm As New OleDb.OleDbCommand
        Dim r As OleDb.OleDbDataReader
        Dim mRow()
        Dim mArr As ArrayList
        Dim mObj As BFOGiaoDichVatTu1

        Try
            cm.CommandText = TableName & "_Load_ByNgayThang"
            cm.Connection = ACCWork

            cm.Parameters.AddWithValue("@mvarNgayDau", NgayDau)
            cm.Parameters.AddWithValue("@mvarNgayCuoi", NgayCuoi)
            cm.CommandType = CommandType.StoredProcedure
            r = cm.ExecuteReader
            mArr = New ArrayList
            Do While r.Read
                ReDim mRow(r.FieldCount - 1)
                r.GetValues(mRow)
                mArr.Add(mRow)
                mRow = Nothing
            Loop
            r.Close()

            For Each mRow In mArr
                If Not GetObject(mObj, mRow, True) Then Return False
                Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Deletes each object through the route that matches its own DataIOMethod: Delete(True) for
    ''' Access, Delete() for SQL Server. Objects with any other setting are skipped, but they are
    ''' still cleared from the list afterwards.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Dim mObj As BFOGiaoDichVatTu1

        Try
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Access Then
                    mObj.Delete(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SqlServerDB Then
                    mObj.Delete()
                End If
            Next
            ' Clearing runs only after the loop, because changing the SortedList while enumerating
            ' its Values invalidates the enumerator. If any delete throws, the message is shown
            ' and False is returned. The list then keeps every object, including those already
            ' deleted from storage.
            RemoveAll()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Uses the same per-object dispatch as Delete and leaves the list unchanged. At the first
    ''' exception the earlier saves stand, the message is shown and False is returned.
    ''' </summary>
    Public Overrides Function Save() As Boolean

        Dim mObj As BFOGiaoDichVatTu1

        Try
            For Each mObj In mCol.Values
                If mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Access Then
                    mObj.Save(True)
                ElseIf mObj.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.SqlServerDB Then
                    mObj.Save()
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Looks up by key. SortedList returns Nothing for a key that is not present, and a Nothing key
    ''' throws and shows a message. An argument typed Integer binds to the positional overload
    ''' below, so numeric keys reach this lookup only when passed as Object.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As BFOGiaoDichVatTu1
        Get
            Try
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Looks up by position, counting from 0 over the values in key order. With keys 0, 4 and 9,
    ''' Item(1) returns the object keyed 4. A negative position or one past the end leaves the
    ''' result Nothing. Each call walks from the start, so reading every position in a loop costs
    ''' time that grows with the square of Count.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOGiaoDichVatTu1
        Get
            Dim i As Integer
            Dim mObj As BFOGiaoDichVatTu1

            Try
                For Each mObj In Me
                    If i = nPos Then
                        Item = mObj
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
            Count = mCol.Count()
        End Get
    End Property

    ''' <summary>
    ''' Yields the values only, in ascending key order. Every For Each over this collection goes
    ''' through here, including the ones inside this class.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Removes the entry holding mObj itself, whatever its key. An object not held here falls
    ''' back to looking up its ID as the key.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOGiaoDichVatTu1)
        ' If the fallback key is not present, SortedList.Remove does nothing, so removing an
        ' unknown object is silent. Because Add usually assigns keys 0, 1, 2, an unheld object
        ' whose ID equals one of those keys removes the entry under that key.
        Dim idx As Integer = mCol.IndexOfValue(mObj)
        If idx >= 0 Then
            mCol.RemoveAt(idx)
        Else
            mCol.Remove(mObj.ID)
        End If
    End Sub

    ''' <summary>
    ''' A missing key is ignored by SortedList, while a Nothing key throws and shows the message. An
    ''' argument typed BFOGiaoDichVatTu1 binds to the overload above instead.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Starts empty with the default table name. The connections, DataIOMethod and Title come from
    ''' the base class, and the caller must set them before any load.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        mCol = New SortedList
        TableName = "DATA_FOGiaoDichHangHoaMiniBar"
    End Sub

    ''' <summary>
    ''' The default name is assigned and then replaced, so Table is what remains. Passing Nothing
    ''' leaves TableName Nothing, and every procedure name then reduces to its suffix alone, such as
    ''' "_Load_All".
    ''' </summary>
    Public Sub New(ByVal Table As String)
        MyBase.New()
        mCol = New SortedList
        TableName = "DATA_FOGiaoDichHangHoaMiniBar"
        TableName = Table
    End Sub

    ''' <summary>
    ''' Opens the entry dialog for one new object tied to this collection. The form receives this
    ''' collection, the goods list, the outlet, the default discount and quantity, and the flags for
    ''' price change, service charge and VAT. Returns the form's InputData value once the dialog
    ''' closes, or False if anything throws.
    ''' </summary>
    Public Overridable Function InputData(ByVal nOutlet As Integer,
                                        ByVal nFlagType As BFOGiaoDichVatTu1.TypeFlagParent,
                                        ByRef mColHangHoa As BLKVatTu60.BLColVatTu1,
                                        Optional ByRef mObjInHouse As Object = Nothing,
                                        Optional ByRef frmCaption As String = "",
                                        Optional ByRef bIsSaveInput As Boolean = True,
                                        Optional ByRef bIsChangePrice As Boolean = False,
                                        Optional ByVal bIsIncludeServicesCharge As Boolean = True,
                                        Optional ByVal bIsIncludeVATTax As Boolean = True,
                                            Optional ByVal SoLuongNgamDinh As Double = 0,
                                            Optional ByVal mDiscount As Double = 0) As Boolean
        Dim mfrm As New frmGiaoDichVatTu1
        Try



            With mfrm
                .InputData = True
                .IsGenNoiDung = mvarIsGenNoiDung
                .IsSaveInput = bIsSaveInput
                .Outlet = nOutlet
                .DiscountDefault = mDiscount
                .Col = Me
                .ColHangHoa = mColHangHoa
                ' The new object takes this collection's table and detail-table names along with
                ' DBWork and DataIOMethod; ACCWork is not handed to it.
                .mObject = New BFOGiaoDichVatTu1(TableName)
                .mObject.TableNameColChiTiet = TableNameColChiTiet
                .SoLuongNgamDinh = SoLuongNgamDinh
                ' mObjInHouse is a late-bound Object, so at run time it must expose ID and
                ' GuestID. A missing member throws, the message is shown and False is returned.
                If mObjInHouse IsNot Nothing Then
                    .mObject.Parent = mObjInHouse.ID    'InHouseID
                    .ObjectParent = mObjInHouse
                    .mObject.Guest.ID = mObjInHouse.GuestID

                End If
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                .mObject.IsChangePrice = bIsChangePrice
               .IsChangePrice = bIsChangePrice
                .IsIncludeServicesCharge = bIsIncludeServicesCharge
                .IsIncludeVAT = bIsIncludeVATTax
                .FlagType = nFlagType
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If
                ' Every setting above is assigned before these calls, so any setup step that reads
                ' them sees the final values. ShowDialog blocks until the form closes.
                .CreateHeaderListview()
                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                ' InputData was already True before the dialog opened, so this branch changes
                ' nothing by itself. A False result can only come from the form changing InputData
                ' while it is open.
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                End If
            End With

            InputData = mfrm.InputData

            mfrm.Dispose()
            mfrm = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same dialog as InputData, with two additions: the form also receives the business date, and
    ''' the new object's NgayThang is preset to dServerDate. The rest of the flow and the result
    ''' handling are identical.
    ''' </summary>
    Public Overridable Function InputData_BusinessDate(ByVal dBusinessDate As Date, ByVal nOutlet As Integer,
                                      ByVal nFlagType As BFOGiaoDichVatTu1.TypeFlagParent,
                                      ByRef mColHangHoa As BLKVatTu60.BLColVatTu1,
                                      ByRef dServerDate As Date,
                                       Optional ByRef mObjInHouse As Object = Nothing,
                                        Optional ByRef frmCaption As String = "",
                                        Optional ByRef bIsSaveInput As Boolean = True,
                                        Optional ByRef bIsChangePrice As Boolean = False,
                                        Optional ByVal bIsIncludeServicesCharge As Boolean = True,
                                        Optional ByVal bIsIncludeVATTax As Boolean = True,
                            Optional ByVal SoLuongNgamDinh As Double = 0,
                            Optional ByVal mDiscount As Double = 0) As Boolean
        Dim mfrm As New frmGiaoDichVatTu1
        Try
            With mfrm
                .InputData = True
                .dBusinessDate = dBusinessDate
                .IsGenNoiDung = mvarIsGenNoiDung
                .IsSaveInput = bIsSaveInput
                .Outlet = nOutlet
                .DiscountDefault = mDiscount
                .Col = Me
                .ColHangHoa = mColHangHoa
                .mObject = New BFOGiaoDichVatTu1(TableName)
                .mObject.NgayThang = dServerDate

                .mObject.TableNameColChiTiet = TableNameColChiTiet
                .SoLuongNgamDinh = SoLuongNgamDinh
                If mObjInHouse IsNot Nothing Then
                    .mObject.Parent = mObjInHouse.ID    'InHouseID
                    .ObjectParent = mObjInHouse
                    .mObject.Guest.ID = mObjInHouse.GuestID

                End If
                .mObject.DBWork = DBWork
                .mObject.DataIOMethod = DataIOMethod
                .mObject.IsChangePrice = bIsChangePrice
                .IsChangePrice = bIsChangePrice
                .IsIncludeServicesCharge = bIsIncludeServicesCharge
                .IsIncludeVAT = bIsIncludeVATTax
                .FlagType = nFlagType
                If Trim(frmCaption) <> "" Then
                    .Text = frmCaption
                End If

                .CreateHeaderListview()

                .PrepareControls()
                .ShowObject()
                .SetStatusControls()
                .ShowDialog()
                If .DialogResult = Windows.Forms.DialogResult.OK Then
                    .InputData = True
                End If

            End With

            InputData_BusinessDate = mfrm.InputData

            mfrm.Dispose()
            mfrm = Nothing

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removing the sorter keeps rows in the order they are added: the optional "Add New..." row
    ''' first, then each object in key order, each drawing its own row. Rows already in the list are
    ''' not cleared.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Lv IsNot Nothing Then
            Lv.ListViewItemSorter = Nothing
        End If
        If AddItem = True Then
            Dim vntAdd As New ListViewItem
            Dim i As Integer
            vntAdd.Text = "Add New..."
            ' The row is told apart from object rows by this Tag, not by its display text.
            vntAdd.Tag = "BNH_ADDNEW"
            Lv.Items.Add(vntAdd)
            ' One blank subitem is added per column on top of the item text, so with 4 columns the
            ' row ends up with 5 entries.
            For i = 1 To Lv.Columns.Count
                vntAdd.SubItems.Add("")
            Next
            ' Bold is OR-ed into the item's current style, so any style flags it already has, such
            ' as italic, are kept.
            vntAdd.Font = New Font(vntAdd.Font, vntAdd.Font.Style Or FontStyle.Bold)
        End If
        Dim mObj As BFOGiaoDichVatTu1

        For Each mObj In mCol.Values
            mObj.ShowToListView(Lv)
            mObj = Nothing
        Next
        Return True
    End Function

    ''' <summary>
    ''' Clears the combo and adds the objects themselves, so SelectedItem returns a
    ''' BFOGiaoDichVatTu1. With no DisplayMember set, the combo shows each object's ToString text.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean

        Dim mObj As BFOGiaoDichVatTu1

        Try
            cbShow.Items.Clear()
            For Each mObj In mCol.Values
                cbShow.Items.Add(mObj)
                mObj = Nothing
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Empties only the in-memory list; nothing is deleted from the database.
    ''' </summary>
    Public Sub RemoveAll()

        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Sums TongSoTien over all held objects. An empty collection gives 0, and totals of 100 and
    ''' 250.5 give 350.5. On an exception the message is shown and the partial sum reached so far is
    ''' returned.
    ''' </summary>
    Public Function TongSoTien() As Double
        Dim mObj As BFOGiaoDichVatTu1

        Try
            For Each mObj In Me
                TongSoTien = TongSoTien + mObj.TongSoTien
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Unlike Save(), this applies the caller's flag to every object, whatever each object's own
    ''' DataIOMethod says.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Dim mObj As BFOGiaoDichVatTu1
        Try
            For Each mObj In Me
                mObj.Save(IsAccess)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Applies the caller's flag to every object. The list is cleared only after the loop finishes,
    ''' so a delete that throws leaves every object in the list, and the method returns False.
    ''' </summary>
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Dim mObj As BFOGiaoDichVatTu1
        Try
            For Each mObj In Me
                mObj.Delete(IsAccess)
            Next
            RemoveAll()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


End Class
