' Holds a sorted, keyed list of BFOGiaoDichSLGiaVatTu1 records and fills it from a database,
' either SQL Server through SqlClient or an OleDb connection, using stored procedures named from
' TableName. Each load reads all rows into memory and closes the reader before building anything.
' It then builds one object per row, copies the connection, table name, I/O method, title and
' report file onto it, and loads its HangHoa by the item ID in column 3. Save and Delete pass each
' object's own save or delete call through the list. InputData opens frmGiaoDichSLGiaVatTu1 bound
' to this collection for data entry.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms
Imports BLData60
Imports BLKVatTu60

''' <summary>
''' TableName, DBWork, ACCWork, DataIOMethod and Title come from BNHBaseDataClass; each Load method
''' copies them onto every object it builds, so they must be set before loading.
''' </summary>
Public Class BFOColGiaoDichSLGiaVatTu1
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' SortedList keeps entries ordered by key, not by insertion, and every enumeration here goes
    ''' through mCol.Values, so list order follows the keys; the integer keys from the count-based
    ''' Add keep add order.
    ''' </summary>
    Dim mCol As New SortedList()

    ''' <summary>
    ''' Kept on the collection; InputData passes its own bIsSaveInput argument to the form rather
    ''' than this value.
    ''' </summary>
    Public Property IsSaveInput() As Boolean

    ''' <summary>
    ''' When set, it is copied to every object built by the Load methods; when Nothing, each object
    ''' keeps its own value.
    ''' </summary>
    Public Property ReportFileName() As String

    ''' <summary>
    ''' When set, it becomes the table name of each loaded object's HangHoa before HangHoa.Load
    ''' runs; when Nothing, HangHoa keeps its default.
    ''' </summary>
    Public Property TableNameHangHoa() As String

    ''' <summary>
    ''' Any exception is shown in a message box, and the object is not added.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichSLGiaVatTu1)
        'Add a Object variable to collection
        Try
            ' The key starts at the current count, so items added this way get 0, 1, 2... in
            ' insertion order. If that key is already present, the next free one is used.
            Dim nKey As Integer = mCol.Count
            ' Example: keys 0 and 2 remain after key 1 was removed, so Count is 2; key 2 is taken,
            ' so the loop steps to 3.
            Do While mCol.ContainsKey(nKey)
                nKey += 1
            Loop
            mCol.Add(nKey, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Key is used as given; a duplicate or Nothing key makes SortedList.Add throw, which is shown
    ''' as a message, and the object is not stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichSLGiaVatTu1, ByRef Key As Object)
        'Add a Object variable to collection
        Try
            mCol.Add(Key, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' KeyID's value is ignored; it only selects this overload, which keys the entry by mObj.ID, so
    ''' two objects with the same ID cannot both be stored.
    ''' </summary>
    Public Sub Add(ByRef mObj As BFOGiaoDichSLGiaVatTu1, ByRef KeyID As Boolean)
        'Add a Object variable to collection
        Try
            mCol.Add(mObj.ID, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Runs TableName &amp; "_Load_All" on DBWork and appends one object per row; the list is not
    ''' cleared first, so calling it twice doubles the entries under new keys. Returns True when all
    ''' rows are done; on an error it shows a message and returns False, keeping objects added
    ''' before the error.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Dim Cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Try
            Cmd.CommandText = TableName & "_Load_All"
            Cmd.Connection = DBWork
            Cmd.CommandType = CommandType.StoredProcedure
            ' DBWork must already be open, since ExecuteReader is called without opening it.
            Reader = Cmd.ExecuteReader
            Dim values() As Object
            Dim RowValues As Object
            Dim Col As New ArrayList
            ' Rows are buffered into Col and the reader is closed before any object is built, so
            ' the HangHoa.Load calls below run on DBWork with no reader still open on it.
            Do While Reader.Read
                ' A fresh array per row is needed; reusing one array would leave every entry in
                ' Col pointing at the last row's values.
                ReDim values(Reader.FieldCount - 1)
                Reader.GetValues(values)
                Col.Add(values)
            Loop
            Reader.Close()
            For Each RowValues In Col
                Dim mObj As New BFOGiaoDichSLGiaVatTu1
                mObj.DBWork = DBWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                If ReportFileName IsNot Nothing Then
                    mObj.ReportFileName = ReportFileName
                End If
                ' Columns are read by position: 0 ID, 1 Parent, 2 NgayThang, 3 item ID, 4 SoLuong,
                ' 5 DonGia, 6 ThanhTien, 7 TyLeGiamTru, 8 SoTienGiamTru, 9 TongSoTien, 10 GhiChu.
                ' The procedure must return at least 11 columns in this order, and each DBNull
                ' becomes 0, "" or Nothing.
                mObj.ID = IIf(Not IsDBNull(RowValues(0)), RowValues(0), 0)
                mObj.Parent = IIf(Not IsDBNull(RowValues(1)), RowValues(1), 0)
                mObj.NgayThang = IIf(Not IsDBNull(RowValues(2)), RowValues(2), Nothing)
                ' Setting the item ID here means the HangHoa.Load call below runs with this row's
                ' item ID in place.
                mObj.HangHoa.ID = IIf(Not IsDBNull(RowValues(3)), RowValues(3), 0)
                mObj.SoLuong = IIf(Not IsDBNull(RowValues(4)), RowValues(4), "")
                mObj.DonGia = IIf(Not IsDBNull(RowValues(5)), RowValues(5), 0)
                mObj.ThanhTien = IIf(Not IsDBNull(RowValues(6)), RowValues(6), 0)
                mObj.TyLeGiamTru = IIf(Not IsDBNull(RowValues(7)), RowValues(7), 0)
                mObj.SoTienGiamTru = IIf(Not IsDBNull(RowValues(8)), RowValues(8), 0)
                mObj.TongSoTien = IIf(Not IsDBNull(RowValues(9)), RowValues(9), 0)
                mObj.GhiChu = IIf(Not IsDBNull(RowValues(10)), RowValues(10), "")
                mObj.HangHoa.DBWork = DBWork
                mObj.HangHoa.DataIOMethod = DataIOMethod
                If TableNameHangHoa IsNot Nothing Then
                    mObj.HangHoa.TableName = TableNameHangHoa
                End If
                mObj.HangHoa.Load()
                ' Uses the count-based Add, so objects get keys in row order, continuing from the
                ' current count.
                Me.Add(mObj)
                mObj = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Same as LoadAll, but through OleDb on ACCWork; IsAccess's value is never read, it only picks
    ''' this overload.
    ''' </summary>
    Public Function LoadAll(ByRef IsAccess As Boolean) As Boolean
        Dim Cmd As New OleDbCommand
        Dim Reader As OleDbDataReader
        Try
            Cmd.CommandText = TableName & "_Load_All"
            Cmd.Connection = ACCWork
            Cmd.CommandType = CommandType.StoredProcedure
            Reader = Cmd.ExecuteReader
            Dim values() As Object
            Dim RowValues As Object
            Dim Col As New ArrayList
            Do While Reader.Read
                ReDim values(Reader.FieldCount - 1)
                Reader.GetValues(values)
                Col.Add(values)
            Loop
            Reader.Close()
            For Each RowValues In Col
                Dim mObj As New BFOGiaoDichSLGiaVatTu1
                mObj.ACCWork = ACCWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                If ReportFileName IsNot Nothing Then
                    mObj.ReportFileName = ReportFileName
                End If
                mObj.ID = IIf(Not IsDBNull(RowValues(0)), RowValues(0), 0)
                mObj.Parent = IIf(Not IsDBNull(RowValues(1)), RowValues(1), 0)
                mObj.NgayThang = IIf(Not IsDBNull(RowValues(2)), RowValues(2), Nothing)
                mObj.HangHoa.ID = IIf(Not IsDBNull(RowValues(3)), RowValues(3), 0)
                mObj.SoLuong = IIf(Not IsDBNull(RowValues(4)), RowValues(4), "")
                mObj.DonGia = IIf(Not IsDBNull(RowValues(5)), RowValues(5), 0)
                mObj.ThanhTien = IIf(Not IsDBNull(RowValues(6)), RowValues(6), 0)
                mObj.TyLeGiamTru = IIf(Not IsDBNull(RowValues(7)), RowValues(7), 0)
                mObj.SoTienGiamTru = IIf(Not IsDBNull(RowValues(8)), RowValues(8), 0)
                mObj.TongSoTien = IIf(Not IsDBNull(RowValues(9)), RowValues(9), 0)
                mObj.GhiChu = IIf(Not IsDBNull(RowValues(10)), RowValues(10), "")
                mObj.HangHoa.ACCWork = ACCWork
                mObj.HangHoa.DataIOMethod = DataIOMethod
                If TableNameHangHoa IsNot Nothing Then
                    mObj.HangHoa.TableName = TableNameHangHoa
                End If
                ' The True overload is used, matching the ACCWork connection given to HangHoa
                ' above.
                mObj.HangHoa.Load(True)
                Me.Add(mObj)
                mObj = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

    ''' <summary>
    ''' Builds a new collection holding the same object references, not copies, whose Parent equals
    ''' ParentID, so a change to one shows in both lists. The new collection has only the default
    ''' TableName, and a collection that may be empty is returned when nothing matches.
    ''' </summary>
    Public Function FindAllChildrent(ByRef ParentID As Integer) As BFOColGiaoDichSLGiaVatTu1
        Dim mColChildren As BFOColGiaoDichSLGiaVatTu1
        Try
            mColChildren = New BFOColGiaoDichSLGiaVatTu1
            For Each mObj As BFOGiaoDichSLGiaVatTu1 In Me.mCol.Values
                If mObj.Parent = ParentID Then
                    mColChildren.Add(mObj)
                End If

            Next
            Return mColChildren
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return mColChildren
        End Try

    End Function
    Public Function LoadByParent(ByRef Parent As Integer) As Boolean
        Dim Cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Try
            Cmd.CommandText = TableName & "_Load_ByParent"
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarParent", Parent)
            Cmd.CommandType = CommandType.StoredProcedure
            Reader = Cmd.ExecuteReader
            Dim values() As Object
            Dim RowValues As Object
            Dim Col As New ArrayList

            Do While Reader.Read
                ReDim values(Reader.FieldCount - 1)
                Reader.GetValues(values)
                Col.Add(values)
            Loop
            Reader.Close()

            For Each RowValues In Col
                Dim mObj As New BFOGiaoDichSLGiaVatTu1
                mObj.DBWork = DBWork
                mObj.Title = Title
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                If ReportFileName IsNot Nothing Then
                    mObj.ReportFileName = ReportFileName
                End If
                mObj.ID = IIf(Not IsDBNull(RowValues(0)), RowValues(0), 0)
                mObj.Parent = IIf(Not IsDBNull(RowValues(1)), RowValues(1), 0)
                mObj.NgayThang = IIf(Not IsDBNull(RowValues(2)), RowValues(2), Nothing)
                mObj.HangHoa.ID = IIf(Not IsDBNull(RowValues(3)), RowValues(3), 0)
                mObj.SoLuong = IIf(Not IsDBNull(RowValues(4)), RowValues(4), "")
                mObj.DonGia = IIf(Not IsDBNull(RowValues(5)), RowValues(5), 0)
                mObj.ThanhTien = IIf(Not IsDBNull(RowValues(6)), RowValues(6), 0)
                mObj.TyLeGiamTru = IIf(Not IsDBNull(RowValues(7)), RowValues(7), 0)
                mObj.SoTienGiamTru = IIf(Not IsDBNull(RowValues(8)), RowValues(8), 0)
                mObj.TongSoTien = IIf(Not IsDBNull(RowValues(9)), RowValues(9), 0)
                mObj.GhiChu = IIf(Not IsDBNull(RowValues(10)), RowValues(10), "")
                mObj.HangHoa.DBWork = DBWork
                mObj.HangHoa.DataIOMethod = DataIOMethod
                If TableNameHangHoa IsNot Nothing Then
                    mObj.HangHoa.TableName = TableNameHangHoa
                End If
                mObj.HangHoa.Load()
                Me.Add(mObj)
                mObj = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadByParent on ACCWork; IsAccess only picks the overload.
    ''' </summary>
    Public Function LoadByParent(ByRef Parent As Integer, ByRef IsAccess As Boolean) As Boolean
        Dim Cmd As New OleDbCommand
        Dim Reader As OleDbDataReader
        Try
            Cmd.CommandText = TableName & "_Load_ByParent"
            Cmd.Connection = ACCWork
            ' With OleDb, stored procedure parameters bind by position, so the order added must
            ' match the procedure's parameter order.
            Cmd.Parameters.Add("@mvarParent", Parent)
            Cmd.CommandType = CommandType.StoredProcedure
            Reader = Cmd.ExecuteReader
            Dim values() As Object
            Dim RowValues As Object
            Dim Col As New ArrayList

            Do While Reader.Read
                ReDim values(Reader.FieldCount - 1)
                Reader.GetValues(values)
                Col.Add(values)
            Loop
            Reader.Close()

            For Each RowValues In Col
                Dim mObj As New BFOGiaoDichSLGiaVatTu1
                mObj.ACCWork = ACCWork
                mObj.Title = Title
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                If ReportFileName IsNot Nothing Then
                    mObj.ReportFileName = ReportFileName
                End If
                mObj.ID = IIf(Not IsDBNull(RowValues(0)), RowValues(0), 0)
                mObj.Parent = IIf(Not IsDBNull(RowValues(1)), RowValues(1), 0)
                mObj.NgayThang = IIf(Not IsDBNull(RowValues(2)), RowValues(2), Nothing)
                mObj.HangHoa.ID = IIf(Not IsDBNull(RowValues(3)), RowValues(3), 0)
                mObj.SoLuong = IIf(Not IsDBNull(RowValues(4)), RowValues(4), "")
                mObj.DonGia = IIf(Not IsDBNull(RowValues(5)), RowValues(5), 0)
                mObj.ThanhTien = IIf(Not IsDBNull(RowValues(6)), RowValues(6), 0)
                mObj.TyLeGiamTru = IIf(Not IsDBNull(RowValues(7)), RowValues(7), 0)
                mObj.SoTienGiamTru = IIf(Not IsDBNull(RowValues(8)), RowValues(8), 0)
                mObj.TongSoTien = IIf(Not IsDBNull(RowValues(9)), RowValues(9), 0)
                mObj.GhiChu = IIf(Not IsDBNull(RowValues(10)), RowValues(10), "")
                mObj.HangHoa.ACCWork = ACCWork
                mObj.HangHoa.DataIOMethod = DataIOMethod
                If TableNameHangHoa IsNot Nothing Then
                    mObj.HangHoa.TableName = TableNameHangHoa
                End If
                mObj.HangHoa.Load(True)
                Me.Add(mObj)
                mObj = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Adds the rows that TableName &amp; "_Load_ByNgayThang" returns for NgayDau and NgayCuoi;
    ''' whether the range is inclusive is decided by the procedure, and both dates are sent with
    ''' their time parts.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date) As Boolean
        Dim Cmd As New SqlCommand
        Dim Reader As SqlDataReader
        Try
            Cmd.CommandText = TableName & "_Load_ByNgayThang"
            Cmd.Connection = DBWork
            Cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            Cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            Cmd.CommandType = CommandType.StoredProcedure
            Reader = Cmd.ExecuteReader
            Dim values() As Object
            Dim RowValues As Object
            Dim Col As New ArrayList

            Do While Reader.Read
                ReDim values(Reader.FieldCount - 1)
                Reader.GetValues(values)
                Col.Add(values)
            Loop
            Reader.Close()

            For Each RowValues In Col
                Dim mObj As New BFOGiaoDichSLGiaVatTu1
                mObj.DBWork = DBWork
                mObj.Title = Title
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                If ReportFileName IsNot Nothing Then
                    mObj.ReportFileName = ReportFileName
                End If
                mObj.ID = IIf(Not IsDBNull(RowValues(0)), RowValues(0), 0)
                mObj.Parent = IIf(Not IsDBNull(RowValues(1)), RowValues(1), 0)
                mObj.NgayThang = IIf(Not IsDBNull(RowValues(2)), RowValues(2), Nothing)
                mObj.HangHoa.ID = IIf(Not IsDBNull(RowValues(3)), RowValues(3), 0)
                mObj.SoLuong = IIf(Not IsDBNull(RowValues(4)), RowValues(4), "")
                mObj.DonGia = IIf(Not IsDBNull(RowValues(5)), RowValues(5), 0)
                mObj.ThanhTien = IIf(Not IsDBNull(RowValues(6)), RowValues(6), 0)
                mObj.TyLeGiamTru = IIf(Not IsDBNull(RowValues(7)), RowValues(7), 0)
                mObj.SoTienGiamTru = IIf(Not IsDBNull(RowValues(8)), RowValues(8), 0)
                mObj.TongSoTien = IIf(Not IsDBNull(RowValues(9)), RowValues(9), 0)
                mObj.GhiChu = IIf(Not IsDBNull(RowValues(10)), RowValues(10), "")
                mObj.HangHoa.DBWork = DBWork
                mObj.HangHoa.DataIOMethod = DataIOMethod
                If TableNameHangHoa IsNot Nothing Then
                    mObj.HangHoa.TableName = TableNameHangHoa
                End If
                mObj.HangHoa.Load()
                Me.Add(mObj)
                mObj = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' OleDb form of LoadByNgayThang on ACCWork; IsAccess only picks the overload.
    ''' </summary>
    Public Function LoadByNgayThang(ByRef NgayDau As Date, ByRef NgayCuoi As Date, ByRef IsAccess As Boolean) As Boolean
        Dim Cmd As New OleDbCommand
        Dim Reader As OleDbDataReader
        Try
            Cmd.CommandText = TableName & "_Load_ByNgayThang"
            Cmd.Connection = ACCWork
            ' Because OleDb binds by position, NgayDau must stay before NgayCuoi here.
            Cmd.Parameters.Add("@mvarNgayDau", NgayDau)
            Cmd.Parameters.Add("@mvarNgayCuoi", NgayCuoi)
            Cmd.CommandType = CommandType.StoredProcedure
            Reader = Cmd.ExecuteReader
            Dim values() As Object
            Dim RowValues As Object
            Dim Col As New ArrayList

            Do While Reader.Read
                ReDim values(Reader.FieldCount - 1)
                Reader.GetValues(values)
                Col.Add(values)
            Loop
            Reader.Close()

            For Each RowValues In Col
                Dim mObj As New BFOGiaoDichSLGiaVatTu1
                mObj.ACCWork = ACCWork
                mObj.Title = Title
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                If ReportFileName IsNot Nothing Then
                    mObj.ReportFileName = ReportFileName
                End If
                mObj.ID = IIf(Not IsDBNull(RowValues(0)), RowValues(0), 0)
                mObj.Parent = IIf(Not IsDBNull(RowValues(1)), RowValues(1), 0)
                mObj.NgayThang = IIf(Not IsDBNull(RowValues(2)), RowValues(2), Nothing)
                mObj.HangHoa.ID = IIf(Not IsDBNull(RowValues(3)), RowValues(3), 0)
                mObj.SoLuong = IIf(Not IsDBNull(RowValues(4)), RowValues(4), "")
                mObj.DonGia = IIf(Not IsDBNull(RowValues(5)), RowValues(5), 0)
                mObj.ThanhTien = IIf(Not IsDBNull(RowValues(6)), RowValues(6), 0)
                mObj.TyLeGiamTru = IIf(Not IsDBNull(RowValues(7)), RowValues(7), 0)
                mObj.SoTienGiamTru = IIf(Not IsDBNull(RowValues(8)), RowValues(8), 0)
                mObj.TongSoTien = IIf(Not IsDBNull(RowValues(9)), RowValues(9), 0)
                mObj.GhiChu = IIf(Not IsDBNull(RowValues(10)), RowValues(10), "")
                mObj.HangHoa.ACCWork = ACCWork
                mObj.HangHoa.DataIOMethod = DataIOMethod
                If TableNameHangHoa IsNot Nothing Then
                    mObj.HangHoa.TableName = TableNameHangHoa
                End If
                mObj.HangHoa.Load(True)
                Me.Add(mObj)
                mObj = Nothing
            Next

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Deletes each object according to its own DataIOMethod: SQL Server objects with Delete(True),
    ''' XML objects with Delete(). Objects with any other method are not deleted but are still
    ''' cleared by RemoveAll. An exception stops the loop, shows a message, returns False and leaves
    ''' the list intact.
    ''' </summary>
    Public Overrides Function Delete() As Boolean
        Try
            Dim mObj As BFOGiaoDichSLGiaVatTu1
            For Each mObj In Me.mCol.Values
                If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DATA_SQL_SERVER Then
                    mObj.Delete(True)
                Else
                    If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DATA_XML Then
                        mObj.Delete()
                    End If
                End If
            Next
            ' Clearing after the loop, not inside it, avoids changing mCol while its Values are
            ' being enumerated.
            Me.RemoveAll()
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Uses the same dispatch as Delete: SQL Server objects call Save(True), XML objects call
    ''' Save(), and others are skipped, with the list unchanged. The first exception stops the loop,
    ''' so later objects are not saved, and the function returns False.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim mObj As BFOGiaoDichSLGiaVatTu1
            For Each mObj In Me.mCol.Values
                If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DATA_SQL_SERVER Then
                    mObj.Save(True)
                Else
                    If mObj.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.DATA_XML Then
                        mObj.Save()
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Looks up by key; SortedList's indexer returns Nothing for an absent key instead of throwing,
    ''' so callers must check for Nothing. A Nothing key throws and is shown as a message.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) _
      As BFOGiaoDichSLGiaVatTu1
        Get
            'used when referencing an element in the collection
            Try
                Item = mCol.Item(vntIndexKey)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End Get
    End Property
    ''' <summary>
    ''' An Integer argument binds here, but nPos is still looked up as a key, not a position; with
    ''' count-based keys the two match until an entry is removed. Example: after key 1 is removed
    ''' from keys 0, 1, 2, Item(1) gives Nothing and the third object is Item(2).
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOGiaoDichSLGiaVatTu1
        Get
            'used when referencing an element in the collection
            Try
                Item = mCol.Item(nPos)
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
    ''' Enumerates values in key order; adding or removing entries during a For Each over this
    ''' collection throws, so removal inside a loop needs a copy first, as Delete(IsAccess) does.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return Me.mCol.Values.GetEnumerator()
    End Function

    ''' <summary>
    ''' Removes the entry that holds this object, whatever key it was added under. An object
    ''' not in the list changes nothing. There is no catch here.
    ''' </summary>
    Public Sub Remove(ByRef mObj As BFOGiaoDichSLGiaVatTu1)
        'used when removing an element from the collection
        Dim nIndex As Integer = mCol.IndexOfValue(mObj)
        ' IndexOfValue scans the values one by one, so this removal takes time in proportion to
        ' Count.
        If nIndex >= 0 Then mCol.RemoveAt(nIndex)
    End Sub
    ''' <summary>
    ''' SortedList.Remove ignores an absent key; a Nothing key raises an error, which is shown as a
    ''' message. Passing a BFOGiaoDichSLGiaVatTu1 picks the overload above instead.
    ''' </summary>
    Public Sub Remove(ByRef Key As Object)
        'used when removing an element from the collection
        Try
            mCol.Remove(Key)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Public Sub New()
        ' Stored procedure names are built from this, for example
        ' DATA_FOGiaoDichHangHoaMiniBar_Load_All.
        TableName = "DATA_FOGiaoDichHangHoaMiniBar"
    End Sub
    Public Sub New(ByVal Table As String)
        TableName = "DATA_FOGiaoDichHangHoaMiniBar"
        ' The default is overwritten at once, so Table alone decides the procedure names.
        TableName = Table
    End Sub
    ''' <summary>
    ''' Opens the form modally, bound to this collection, to a new object on the same TableName and
    ''' to the item list mColVatTu1. Returns the form's InputData after it closes; an exception
    ''' shows a message and returns False.
    ''' </summary>
    Public Function InputData(ByRef mColVatTu1 As BLKVatTu60.BLColVatTu1, Optional ByRef frmCaption As String = "", Optional ByRef bIsSaveInput As Boolean = True) As Boolean
        Dim frm As New frmGiaoDichSLGiaVatTu1
        Try
            With frm
                .InputData = True
                .IsSaveInput = bIsSaveInput
                .Col = Me
                .mObject = New BFOGiaoDichSLGiaVatTu1(TableName)
                .ColHangHoa = mColVatTu1
                ' The object is tied to the form's controls before PrepareControls and ShowObject
                ' run, and all setup finishes before ShowDialog blocks.
                .mObject.SetControlToObject(frm)
                ' A blank or all-space caption keeps the form's own title.
                If Trim(frmCaption) <> "" Then .Text = frmCaption
                .PrepareControls()
                .mObject.ShowObject()

                .ShowDialog()
                ' InputData is already True from setup, so after OK it stays True; a False result
                ' comes only from the form setting it.
                If .DialogResult = DialogResult.OK Then
                    .InputData = True
                End If
            End With
            InputData = frm.InputData
            ' Dispose is called here because a form shown with ShowDialog is hidden, not disposed,
            ' when it closes.
            frm.Dispose()
            frm = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            InputData = False
        End Try
    End Function

    ''' <summary>
    ''' Appends rather than replaces: existing rows in Lv stay, and each object adds its own row
    ''' through its ShowToListView. Returns True, and nothing is caught here.
    ''' </summary>
    Public Function ShowToListView(ByVal Lv As ListView, Optional ByVal AddItem As Boolean = False) As Boolean
        If Lv IsNot Nothing Then
            ' Removing the sorter keeps rows in the order they are added; with a sorter set, each
            ' Add would re-sort the list.
            Lv.ListViewItemSorter = Nothing
        End If

        If AddItem = True Then
            Dim Column As Integer
            Dim ObjLVItem As New ListViewItem

            ObjLVItem.Text = "<Thêm mới...>"
            ' The first row, shown in bold, is marked by its Tag ADD_NEW_ITEM, which tells it
            ' apart from the data rows.
            ObjLVItem.Tag = ADD_NEW_ITEM

            Lv.Items.Add(ObjLVItem)

            ' Empty subitems give this row a cell under each column.
            For Column = 1 To Lv.Columns.Count
                ObjLVItem.SubItems.Add("")
            Next
            ' A new Font is built because Font objects cannot be changed in place; Or adds Bold to
            ' the current style.
            ObjLVItem.Font = New Font(ObjLVItem.Font, ObjLVItem.Font.Style Or FontStyle.Bold)
        End If

        For Each mObj As BFOGiaoDichSLGiaVatTu1 In Me.mCol.Values
            mObj.ShowToListView(Lv)

        Next
        Return True
    End Function

    ''' <summary>
    ''' Clears the combo box and adds the objects themselves, so SelectedItem returns the object and
    ''' the text shown is each object's ToString unless DisplayMember is set.
    ''' </summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            For Each mObj As BFOGiaoDichSLGiaVatTu1 In mCol.Values
                cbShow.Items.Add(mObj)
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Empties the list only; nothing in the database changes.
    ''' </summary>
    Public Sub RemoveAll()
        mCol.Clear()
    End Sub
    ''' <summary>
    ''' Unlike Save(), every object is saved with Save(IsAccess), whatever its DataIOMethod. An
    ''' exception shows a message and returns False, leaving later objects unsaved.
    ''' </summary>
    Public Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            For Each mObj As BFOGiaoDichSLGiaVatTu1 In Me
                mObj.Save(IsAccess)
            Next
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Public Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        Try
            ' Copying Values into an ArrayList first lets Remove change mCol inside the loop;
            ' enumerating mCol.Values directly would throw once an entry is removed.
            For Each mObj As BFOGiaoDichSLGiaVatTu1 In New ArrayList(Me.mCol.Values)
                mObj.Delete(IsAccess)
                ' Each object is removed right after its delete, so if one throws, the objects
                ' already deleted are gone from the list and the rest remain.
                Me.Remove(mObj)
            Next
            Delete = True
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Sums TongSoTien over all entries, and an empty list gives 0. Example: totals 100, 250.5 and
    ''' 0 give 350.5. If an entry throws, the sum reached so far is returned after the message.
    ''' </summary>
    Public Function TinhTongSoTien() As Double
        Try
            For Each mObj As BFOGiaoDichSLGiaVatTu1 In Me
                TinhTongSoTien += mObj.TongSoTien
            Next
        Catch ex As Exception
            MessageBox.Show(ex.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
