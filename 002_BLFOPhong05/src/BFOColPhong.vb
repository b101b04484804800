Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' The rooms of the hotel, keyed by load position (TableName &amp; "_Load_All": every room not
''' deleted, real and virtual, by number).
''' </summary>
Public Class BFOColPhong
    Inherits BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Private mCol As New System.Collections.SortedList

    Public Sub New()
        MyBase.New()
        TableName = "DMUC_FOPhong"
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = Table
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function
    ''' <summary>
    ''' Appends every room; each takes this collection's connection, table, I/O method and title.
    ''' </summary>
    Public Function LoadAll() As Boolean
        Try
            Dim cmd As New SqlCommand(TableName & "_Load_All", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            Dim Reader As SqlDataReader = cmd.ExecuteReader()
            While Reader.Read()
                Dim mObj As New BFOPhong
                mObj.DBWork = DBWork
                mObj.TableName = TableName
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.GetObject(Reader)
                mCol.Add(mCol.Count, mObj)
            End While
            Reader.Close()
            LoadAll = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>The room of number So (trimmed, exact), or Nothing.</summary>
    Public Function FindBySo(ByVal So As String) As BFOPhong
        Return TimPhongTheoSo(So, False)
    End Function
    ''' <summary>
    ''' The room of number So, or Nothing. With bKhongPhanBietHoaThuong, "12a" finds room "12A".
    ''' </summary>
    Public Function TimPhongTheoSo(ByVal So As String, Optional ByVal bKhongPhanBietHoaThuong As Boolean = False) As BFOPhong
        For Each mObj As BFOPhong In mCol.Values
            If String.Compare(mObj.So.Trim, So.Trim, bKhongPhanBietHoaThuong) = 0 Then Return mObj
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The first real room of type nLoai, or Nothing; with bChuaCoKhach only a room whose key is
    ''' not handed out.
    ''' </summary>
    Public Function GetDefaultByLoai(ByVal nLoai As Integer, ByVal bChuaCoKhach As Boolean) As BFOPhong
        For Each mObj As BFOPhong In mCol.Values
            If mObj.Loai.ID = nLoai AndAlso mObj.Parent = BFOPhong.TypeRoom.Room AndAlso (Not bChuaCoKhach OrElse mObj.TrangThai = BFOPhong.TypeTrangThaiPhong.DaTra) Then Return mObj
        Next
        Return Nothing
    End Function
    ''' <summary>The number of real rooms (Parent 0).</summary>
    Public Function CountRoomReal() As Integer
        For Each mObj As BFOPhong In mCol.Values
            If mObj.Parent = BFOPhong.TypeRoom.Room Then CountRoomReal += 1
        Next
    End Function
    ''' <summary>The number of real rooms in condition nTinhTrang (3 out of order, 4 out of service).</summary>
    Public Function CountRoomByTinhTrang(ByVal nTinhTrang As Integer) As Integer
        For Each mObj As BFOPhong In mCol.Values
            If mObj.Parent = BFOPhong.TypeRoom.Room AndAlso mObj.TinhTrang = nTinhTrang Then CountRoomByTinhTrang += 1
        Next
    End Function
    ''' <summary>The combo holds the BFOPhong objects and shows their numbers.</summary>
    Public Function ShowToComboBox(ByRef cbShow As ComboBox) As Boolean
        Try
            cbShow.Items.Clear()
            For Each mObj As BFOPhong In mCol.Values
                cbShow.Items.Add(mObj)
            Next
            ShowToComboBox = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
