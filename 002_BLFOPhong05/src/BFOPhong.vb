Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' One room of the hotel (DMUC_FOPhong): number, room type, floor, currency, and its states:
''' TrangThai (occupied or not, the key handed out), Nhom (clean or dirty), TinhTrang (the
''' condition, an ID of DMUC_CHTinhTrang: 1 in order, 3 out of order, 4 out of service). A room
''' with Parent 0 is a real room. The room readers take the columns 0 ID, 1 So, 2 Loai, 3 TinhTrang,
''' 4 TrangThai, 5 Nhom, 6 Inspected, 7 Parent, 8 Floor, 9 GUID, 10 DonViTienTe, 11 LoaiMa,
''' 12 LoaiTen, 13 LoaiDonGia, 14 LoaiGUID, 15 TinhTrangTen, 16 DonViTienTeTen.
''' </summary>
Public Class BFOPhong
    Inherits BNHBaseDataClass
    ''' <summary>The TrangThai column: has the room a guest.</summary>
    Public Enum TypeTrangThaiCoKhongKhach
        KhongKhach = 0
        NoGuest = 0
        Ban = 1
        HasGuest = 1
    End Enum
    ''' <summary>The Parent column: 0 is a real room.</summary>
    Public Enum TypeRoom
        None = 0
        Room = 0
    End Enum
    ''' <summary>The Nhom column: clean or dirty.</summary>
    Public Enum TypePhongSachBan
        Sach = 0
        PhongBan = 1
    End Enum
    ''' <summary>The Inspected column: checked by the housekeeping supervisor.</summary>
    Public Enum TypeInspected
        NotInspected = 0
        Inspected = 1
    End Enum
    ''' <summary>The TrangThai column as the transactions set it: key returned or handed out.</summary>
    Public Enum TypeTrangThaiPhong
        DaTra = 0
        Key = 1
    End Enum

    Private mvarID As Integer
    Private mvarSo As String = ""
    Private mvarLoai As New BFORoomType
    Private mvarLoaiGuid As Guid
    Private mvarDonViTienTe As New BLIndex(TABLE_DonViTienTe)
    Private mvarFloor As String = ""
    Private mvarGUID As Guid
    Private mvarParent As Integer
    Private mvarTrangThai As TypeTrangThaiPhong
    Private mvarTinhTrang As Integer

    Public Sub New()
        MyBase.New()
        TableName = "DMUC_FOPhong"
    End Sub
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property So() As String
        Get
            So = mvarSo
        End Get
        Set(ByVal Value As String)
            mvarSo = Value
        End Set
    End Property
    ''' <summary>The room type, with its ID, code, name and rate.</summary>
    Public Property Loai() As BFORoomType
        Get
            Loai = mvarLoai
        End Get
        Set(ByVal Value As BFORoomType)
            mvarLoai = Value
        End Set
    End Property
    Public ReadOnly Property LoaiGuid() As Guid
        Get
            LoaiGuid = mvarLoaiGuid
        End Get
    End Property
    ''' <summary>The currency the room is sold in.</summary>
    Public ReadOnly Property DonViTienTe() As BLIndex
        Get
            DonViTienTe = mvarDonViTienTe
        End Get
    End Property
    Public ReadOnly Property Floor() As String
        Get
            Floor = mvarFloor
        End Get
    End Property
    Public Property GUID() As Guid
        Get
            GUID = mvarGUID
        End Get
        Set(ByVal Value As Guid)
            mvarGUID = Value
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
    Public Property TrangThai() As TypeTrangThaiPhong
        Get
            TrangThai = mvarTrangThai
        End Get
        Set(ByVal Value As TypeTrangThaiPhong)
            mvarTrangThai = Value
        End Set
    End Property
    Friend ReadOnly Property TinhTrang() As Integer
        Get
            TinhTrang = mvarTinhTrang
        End Get
    End Property
    ''' <summary>Combo boxes show the room number.</summary>
    Public Overrides Function ToString() As String
        Return mvarSo
    End Function

    Friend Sub GetObject(ByVal mRow As IDataRecord)
        mvarID = CInt(IIf(Not IsDBNull(mRow(0)), mRow(0), 0))
        mvarSo = CStr(IIf(Not IsDBNull(mRow(1)), mRow(1), ""))
        GetRoomType(mRow)
        mvarTinhTrang = CInt(IIf(Not IsDBNull(mRow(3)), mRow(3), 0))
        mvarTrangThai = CInt(IIf(Not IsDBNull(mRow(4)), mRow(4), 0))
        mvarParent = CInt(IIf(Not IsDBNull(mRow(7)), mRow(7), 0))
        mvarFloor = CStr(IIf(Not IsDBNull(mRow(8)), mRow(8), ""))
        mvarGUID = IIf(Not IsDBNull(mRow(9)), mRow(9), Guid.Empty)
        mvarDonViTienTe.ID = CInt(IIf(Not IsDBNull(mRow(10)), mRow(10), 0))
        mvarDonViTienTe.Ten = CStr(IIf(Not IsDBNull(mRow(16)), mRow(16), ""))
    End Sub
    Private Sub GetRoomType(ByVal mRow As IDataRecord)
        mvarLoai.ID = CInt(IIf(Not IsDBNull(mRow(2)), mRow(2), 0))
        mvarLoai.Ma = CStr(IIf(Not IsDBNull(mRow(11)), mRow(11), ""))
        mvarLoai.Ten = CStr(IIf(Not IsDBNull(mRow(12)), mRow(12), ""))
        mvarLoai.DonGia = CDbl(IIf(Not IsDBNull(mRow(13)), mRow(13), 0))
        mvarLoaiGuid = IIf(Not IsDBNull(mRow(14)), mRow(14), Guid.Empty)
    End Sub

    ''' <summary>
    ''' Loads the room of ID (TableName &amp; "_Load"). False when no room has that ID.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Return LoadFrom(New SqlCommand(TableName & "_Load", DBWork), False)
    End Function
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Return LoadFrom(New OleDbCommand(TableName & "_Load", ACCWork), False)
    End Function
    ''' <summary>
    ''' Fills only the room type (Loai, LoaiGuid) of the room of ID; the rest stays as it is.
    ''' </summary>
    Public Function Load_RoomTypeOnly() As Boolean
        Return LoadFrom(New SqlCommand(TableName & "_Load", DBWork), True)
    End Function
    Private Function LoadFrom(ByVal cmd As Object, ByVal bRoomTypeOnly As Boolean) As Boolean
        Try
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            Dim Reader As IDataReader = cmd.ExecuteReader()
            If Reader.Read() Then
                If bRoomTypeOnly Then GetRoomType(Reader) Else GetObject(Reader)
                LoadFrom = True
            End If
            Reader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Stores the key state of this room (TrangThai) and keeps it in the object.
    ''' </summary>
    Public Function UpdateTrangThaiPhong(ByVal nTrangThai As TypeTrangThaiPhong) As Boolean
        If Not RunProcedure(DBWork, TableName & "_UpdateTrangThai", "@mvarID", mvarID, "@mvarTrangThai", CInt(nTrangThai)) Then Return False
        mvarTrangThai = nTrangThai
        Return True
    End Function
    ''' <summary>Sets whether the room of number So has a guest.</summary>
    Public Shared Function UpdateTrangThaiPhong(ByVal DBW As SqlConnection, ByVal nTrangThai As TypeTrangThaiCoKhongKhach, ByVal So As String) As Boolean
        Return RunProcedure(DBW, "DMUC_FOPhong_UpdateTrangThaiTheoSo", "@mvarSoPhong", So, "@mvarTrangThai", CInt(nTrangThai))
    End Function
    ''' <summary>Marks the room of number So clean or dirty.</summary>
    Public Shared Function UpdateTrangThaiPhongSachBan(ByVal DBW As SqlConnection, ByVal nSachBan As TypePhongSachBan, ByVal So As String) As Boolean
        Return RunProcedure(DBW, "DMUC_FOPhong_UpdateTrangThaiPhongSachBanTheoSo", "@mvarSoPhong", So, "@mvarTrangThai", CInt(nSachBan))
    End Function
    ''' <summary>Sets the condition (an ID of DMUC_CHTinhTrang) of the room of number So, by user nNguoiDung.</summary>
    Public Shared Function UpdateTinhTrangPhong(ByVal DBW As SqlConnection, ByVal nTinhTrang As Integer, ByVal So As String, ByVal nNguoiDung As Integer) As Boolean
        Return RunProcedure(DBW, "DMUC_FOPhong_UpdateTinhTrangTheoSo", "@mvarSoPhong", So, "@mvarTinhTrang", nTinhTrang, "@mvarNguoiDung", nNguoiDung)
    End Function
    ''' <summary>Sets the condition of the room of ID nIDRoom, by user nNguoiDung.</summary>
    Public Shared Function UpdateTinhTrangPhong(ByVal DBW As SqlConnection, ByVal nTinhTrang As Integer, ByVal nIDRoom As Integer, ByVal nNguoiDung As Integer) As Boolean
        Return RunProcedure(DBW, "DMUC_FOPhong_UpdateTinhTrang", "@mvarID", nIDRoom, "@mvarTinhTrang", nTinhTrang, "@mvarNguoiDung", nNguoiDung)
    End Function
    ''' <summary>
    ''' Runs a procedure given its parameters as name, value pairs. Errors are shown and give False.
    ''' </summary>
    Friend Shared Function RunProcedure(ByVal DBW As SqlConnection, ByVal sProcedure As String, ByVal ParamArray NameValues() As Object) As Boolean
        Try
            Dim cmd As New SqlCommand(sProcedure, DBW)
            cmd.CommandType = CommandType.StoredProcedure
            For i As Integer = 0 To NameValues.Length - 2 Step 2
                cmd.Parameters.AddWithValue(CStr(NameValues(i)), If(NameValues(i + 1), ""))
            Next
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Room", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return False
    End Function
End Class
