Imports System.Data.SqlClient

''' <summary>
''' One material line of a POS restaurant bill (Parent = the bill's ID): the material code Seri, the dish
''' code Pos it was used for, and the quantity. The lines are read by TableName &amp; "_Load_ByParent"
''' (default DATA_FOChiTietDinhMucNhaHang), columns 0 ID, 1 Parent, 2 Seri, 3 Pos, 4 SoLuong. A line
''' saved with its bill (BFOGiaoDichNhaHang.Save) also holds the goods item HangHoa, DonGia, ThanhTien
''' and the bill's GUID (ParentGUID).
''' </summary>
Public Class BFOChiTietGiaoDichNhaHang
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Zero until the line is stored; Save inserts when it is 0.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarSeri As String = ""
    Private mvarPos As String = ""
    Private mvarSoLuong As Double
    Private mvarParentGUID As Guid = Guid.Empty
    ''' <summary>
    ''' Each line starts with its own new BLVatTu1, so Save can read HangHoa.ID without the caller
    ''' setting it; only that ID is stored.
    ''' </summary>
    Private mvarHangHoa As New BLKVatTu60.BLVatTu1
    Private mvarDonGia As Double
    Private mvarThanhTien As Double

    Public Sub New()
        MyBase.New()
        ' Both the line and its collection use this prefix by default; a caller may set another
        ' TableName before Save or LoadByParent.
        TableName = "DATA_FOChiTietDinhMucNhaHang"
    End Sub

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property Seri() As String
        Get
            Seri = mvarSeri
        End Get
        Set(ByVal Value As String)
            mvarSeri = Value
        End Set
    End Property

    Public Property Pos() As String
        Get
            Pos = mvarPos
        End Get
        Set(ByVal Value As String)
            mvarPos = Value
        End Set
    End Property

    Public Property SoLuong() As Double
        Get
            SoLuong = mvarSoLuong
        End Get
        Set(ByVal Value As Double)
            mvarSoLuong = Value
        End Set
    End Property

    Public Property ParentGUID() As Guid
        Get
            ParentGUID = mvarParentGUID
        End Get
        Set(ByVal Value As Guid)
            mvarParentGUID = Value
        End Set
    End Property

    Public Property HangHoa() As BLKVatTu60.BLVatTu1
        Get
            HangHoa = mvarHangHoa
        End Get
        Set(ByVal Value As BLKVatTu60.BLVatTu1)
            mvarHangHoa = Value
        End Set
    End Property

    Public Property DonGia() As Double
        Get
            DonGia = mvarDonGia
        End Get
        Set(ByVal Value As Double)
            mvarDonGia = Value
        End Set
    End Property

    Public Property ThanhTien() As Double
        Get
            ThanhTien = mvarThanhTien
        End Get
        Set(ByVal Value As Double)
            mvarThanhTien = Value
        End Set
    End Property

    ''' <summary>
    ''' Inserts when ID is 0 (TableName &amp; "_Insert", the new ID comes back in @mvarID), otherwise
    ''' updates (TableName &amp; "_Update").
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            ' The procedure is chosen by ID: ID 0 runs the "_Insert" procedure; ID 17 runs
            ' "DATA_FOChiTietDinhMucNhaHang_Update" for row 17.
            Dim cmd As New SqlCommand(TableName & IIf(mvarID = 0, "_Insert", "_Update"), DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            ' On insert @mvarID turns into an output parameter that receives the new key; on
            ' update it stays an input naming the row.
            If mvarID = 0 Then cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
            cmd.Parameters.AddWithValue("@mvarParent", mvarParent)
            cmd.Parameters.AddWithValue("@mvarParentGUID", mvarParentGUID)
            cmd.Parameters.AddWithValue("@mvarHangHoa", mvarHangHoa.ID)
            cmd.Parameters.AddWithValue("@mvarSeri", mvarSeri)
            cmd.Parameters.AddWithValue("@mvarPos", mvarPos)
            cmd.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
            cmd.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
            cmd.Parameters.AddWithValue("@mvarThanhTien", mvarThanhTien)
            cmd.ExecuteNonQuery()
            ' The new ID is kept after the insert, so saving the same line again updates it
            ' instead of adding a duplicate.
            If mvarID = 0 Then mvarID = CInt(cmd.Parameters("@mvarID").Value)
            Save = True
        Catch e As Exception
            ' Save was never set on this path, so after the message it returns False.
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Reads columns 0 to 4 of the reader's current row; NULLs in columns 1 to 4 become 0 or "".
    ''' HangHoa, DonGia, ThanhTien and ParentGUID are not read and keep their defaults.
    ''' </summary>
    Friend Sub TakeRecord(ByVal rs As IDataRecord)
        mvarID = rs.GetValue(0)
        mvarParent = IIf(rs.IsDBNull(1), 0, rs.GetValue(1))
        mvarSeri = IIf(rs.IsDBNull(2), "", rs.GetValue(2))
        mvarPos = IIf(rs.IsDBNull(3), "", rs.GetValue(3))
        mvarSoLuong = IIf(rs.IsDBNull(4), 0, rs.GetValue(4))
    End Sub
End Class

''' <summary>The material lines of a POS bill, keyed by count.</summary>
Public Class BFOColChiTietGiaoDichNhaHang
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Keys are the count at each Add (0, 1, 2, ...), and only Add changes the list, so keys stay
    ''' unique and follow the order of adding.
    ''' </summary>
    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOChiTietDinhMucNhaHang"
    End Sub

    Public Sub Add(ByRef mObj As BFOChiTietGiaoDichNhaHang)
        mCol.Add(mCol.Count, mObj)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' Enumerates the lines in key order, which is the order they were added.
        GetEnumerator = mCol.Values.GetEnumerator
    End Function

    ''' <summary>Appends the lines of the bill whose ID is Parent.</summary>
    Public Function LoadByParent(ByVal Parent As Integer) As Boolean
        ' Appends without clearing, so loading the same bill twice gives each line twice.
        Try
            Dim cmd As New SqlCommand(TableName & "_Load_ByParent", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarParent", Parent)
            Dim rs As SqlDataReader = cmd.ExecuteReader
            While rs.Read
                Dim mObj As New BFOChiTietGiaoDichNhaHang
                ' Each line gets the collection's connection, so it can be saved on its own later.
                mObj.DBWork = DBWork
                mObj.TakeRecord(rs)
                Add(mObj)
            End While
            rs.Close()
            ' True even when the bill has no lines.
            LoadByParent = True
        Catch e As Exception
            ' On error the method returns False, and any lines read before the error stay in the
            ' collection.
            MessageBox.Show(e.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
