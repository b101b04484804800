Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' A list of BFOPhongMini rooms keyed by load position (0, 1, 2 ...): the real rooms of a parent,
''' the clean or the dirty ones, or those free over a stay's nights.
''' </summary>
Public Class BFOColPhongMini
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Private mCol As New System.Collections.SortedList

    Public Sub New()
        MyBase.New()
        TableName = "DMUC_FOPhong"
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    ''' <summary>The room with load position nPos, or Nothing.</summary>
    Default Public ReadOnly Property Item(ByVal nPos As Integer) As BFOPhongMini
        Get
            Item = DirectCast(mCol.Item(nPos), BFOPhongMini)
        End Get
    End Property
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function
    ''' <summary>The rooms whose Parent is nParent (0: the real rooms), by number.</summary>
    Public Function LoadByParent(ByVal nParent As Integer) As Boolean
        Return LoadBy("_Load_ByParent", "@mvarParent", nParent)
    End Function
    ''' <summary>The real rooms that are clean (Sach) or dirty (Ban), by number.</summary>
    Public Function LoadBy_VC_VD(ByVal nSachBan As BFOPhongMini.TypePhongSachBan) As Boolean
        Return LoadBy("_Load_By_VC_VD", "@mvarNhom", CInt(nSachBan))
    End Function
    ''' <summary>
    ''' The real rooms of type nLoai (0: every type) that no reservation or checked-in stay holds
    ''' on a night from the day of NgayDau to NgayCuoi.
    ''' </summary>
    Public Function LoadAllVacant(ByVal NgayDau As Date, ByVal NgayCuoi As Date, ByVal nLoai As Integer) As Boolean
        Return LoadBy("_Load_AllVacant", "@mvarNgayDau", NgayDau, "@mvarNgayCuoi", NgayCuoi, "@mvarLoai", nLoai)
    End Function
    Private Function LoadBy(ByVal sSuffix As String, ByVal ParamArray NameValues() As Object) As Boolean
        Try
            Dim cmd As New SqlCommand(TableName & sSuffix, DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            For i As Integer = 0 To NameValues.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(NameValues(i)), NameValues(i + 1))
            Next
            Dim Reader As SqlDataReader = cmd.ExecuteReader()
            While Reader.Read()
                Dim mObj As New BFOPhongMini
                mObj.DBWork = DBWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.GetObject(Reader)
                mCol.Add(mCol.Count, mObj)
            End While
            Reader.Close()
            LoadBy = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>The room of number So (trimmed, exact), or Nothing.</summary>
    Public Function FindBySo(ByVal So As String) As BFOPhongMini
        For Each mObj As BFOPhongMini In mCol.Values
            If mObj.So.Trim = So.Trim Then Return mObj
        Next
        Return Nothing
    End Function
    Public Function TimPhongTheoSo(ByVal So As String) As BFOPhongMini
        Return FindBySo(So)
    End Function
    ''' <summary>
    ''' The first real room of type nLoai, or Nothing; with bChuaCoKhach only a room without a guest.
    ''' </summary>
    Public Function GetDefaultByLoai(ByVal nLoai As Integer, ByVal bChuaCoKhach As Boolean) As BFOPhongMini
        For Each mObj As BFOPhongMini In mCol.Values
            If mObj.Loai = nLoai AndAlso mObj.Parent = BFOPhongMini.TypeRoom.isRoom AndAlso (Not bChuaCoKhach OrElse mObj.TrangThai = BFOPhongMini.TypeTrangThaiCoKhongKhach.KhongCoKhach) Then Return mObj
        Next
        Return Nothing
    End Function
End Class
