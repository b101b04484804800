Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' A room as the house-status screens and the plan use it: number, floor, its states and, filled
''' by the plan, the rate sold and the plan status. Same table and readers as BFOPhong.
''' </summary>
Public Class BFOPhongMini
    Inherits BNHBaseDataClass
    ''' <summary>The Nhom column: clean or dirty; Unknow when the room is not found.</summary>
    Public Enum TypePhongSachBan
        ''' <summary>
        ''' GetObject turns a NULL Nhom into 0 (Sach), not Unknow, so Unknow only appears when a
        ''' caller assigns it.
        ''' </summary>
        Unknow = -1
        Sach = 0
        Clean = 0
        VC = 0
        VaoDo_VaoCO = 0
        Ban = 1
        SachBan = 1
        Dirty = 1
    End Enum
    ''' <summary>The TrangThai column: has the room a guest.</summary>
    Public Enum TypeTrangThaiCoKhongKhach
        ''' <summary>
        ''' The names on each value are aliases. CoKhach, CO_KHACH, Co and HasGuest are all 1 and
        ''' compare equal, so any of them can be tested against TrangThai.
        ''' </summary>
        KhongCoKhach = 0
        ChuaLenKhach = 0
        NoGuest = 0
        CoKhach = 1
        CO_KHACH = 1
        Co = 1
        HasGuest = 1
    End Enum
    ''' <summary>The Inspected column.</summary>
    Public Enum TypeInspected
        NotInspected = 0
        Inspected = 1
    End Enum
    ''' <summary>The Parent column: 0 is a real room.</summary>
    Public Enum TypeRoom
        isRoom = 0
    End Enum

    Private mvarID As Integer
    Private mvarSo As String = ""
    Private mvarLoai As Integer
    Private mvarFloor As String = ""
    Private mvarParent As Integer
    ''' <summary>
    ''' The BLIndex is created once with the field and reused. Each GetObject overwrites its ID
    ''' (column 3) and Ten (column 15) instead of replacing the object, so a caller holding
    ''' TinhTrang sees the new values.
    ''' </summary>
    Private mvarTinhTrang As New BLIndex(TABLE_TinhTrang)
    Private mvarTrangThai As TypeTrangThaiCoKhongKhach
    Private mvarSachBan As TypePhongSachBan
    Private mvarInspected As TypeInspected
    ''' <summary>
    ''' RoomRate and RoomStatus are never read from the database here. They keep whatever a caller
    ''' set, even across Load, LoadBySo or GetObject.
    ''' </summary>
    Private mvarRoomRate As Double
    Private mvarRoomStatus As PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus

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
    Friend ReadOnly Property Loai() As Integer
        Get
            Loai = mvarLoai
        End Get
    End Property
    Public ReadOnly Property Floor() As String
        Get
            Floor = mvarFloor
        End Get
    End Property
    Public ReadOnly Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
    End Property
    ''' <summary>The condition, an entry of DMUC_CHTinhTrang.</summary>
    Public ReadOnly Property TinhTrang() As BLIndex
        Get
            TinhTrang = mvarTinhTrang
        End Get
    End Property
    Public ReadOnly Property TrangThai() As TypeTrangThaiCoKhongKhach
        Get
            TrangThai = mvarTrangThai
        End Get
    End Property
    Public Property SachBan() As TypePhongSachBan
        Get
            SachBan = mvarSachBan
        End Get
        Set(ByVal Value As TypePhongSachBan)
            mvarSachBan = Value
        End Set
    End Property
    Public Property Inspected() As TypeInspected
        Get
            Inspected = mvarInspected
        End Get
        Set(ByVal Value As TypeInspected)
            mvarInspected = Value
        End Set
    End Property
    Public Property RoomRate() As Double
        Get
            RoomRate = mvarRoomRate
        End Get
        Set(ByVal Value As Double)
            mvarRoomRate = Value
        End Set
    End Property
    Public Property RoomStatus() As PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus
        Get
            RoomStatus = mvarRoomStatus
        End Get
        Set(ByVal Value As PRIRELOREnumConstantStatus.EnumPRIRELORRoomStatus)
            mvarRoomStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' Integer columns go straight into the enum fields, so a stored value outside the enum, such
    ''' as Nhom 2, is kept as that number. Columns 10–14 and 16, which BFOPhong reads, are skipped
    ''' here.
    ''' </summary>
    Friend Sub GetObject(ByVal mRow As IDataRecord)
        mvarID = CInt(IIf(Not IsDBNull(mRow(0)), mRow(0), 0))
        mvarSo = CStr(IIf(Not IsDBNull(mRow(1)), mRow(1), ""))
        mvarLoai = CInt(IIf(Not IsDBNull(mRow(2)), mRow(2), 0))
        mvarTinhTrang.ID = CInt(IIf(Not IsDBNull(mRow(3)), mRow(3), 0))
        mvarTrangThai = CInt(IIf(Not IsDBNull(mRow(4)), mRow(4), 0))
        mvarSachBan = CInt(IIf(Not IsDBNull(mRow(5)), mRow(5), 0))
        mvarInspected = CInt(IIf(Not IsDBNull(mRow(6)), mRow(6), 0))
        mvarParent = CInt(IIf(Not IsDBNull(mRow(7)), mRow(7), 0))
        mvarFloor = CStr(IIf(Not IsDBNull(mRow(8)), mRow(8), ""))
        mvarTinhTrang.Ten = CStr(IIf(Not IsDBNull(mRow(15)), mRow(15), ""))
    End Sub

    ''' <summary>Loads the room of ID (TableName &amp; "_Load").</summary>
    Public Overrides Function Load() As Boolean
        Return LoadFrom(New SqlCommand(TableName & "_Load", DBWork), "@mvarID", mvarID)
    End Function
    Public Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Return LoadFrom(New OleDbCommand(TableName & "_Load", ACCWork), "@mvarID", mvarID)
    End Function
    ''' <summary>Loads the room of number So (TableName &amp; "_Load_BySo").</summary>
    Public Function LoadBySo() As Boolean
        ' Only the parameter is trimmed: " 101 " is looked up as "101". The field keeps its spaces
        ' until a matching row replaces it.
        Return LoadFrom(New SqlCommand(TableName & "_Load_BySo", DBWork), "@mvarSo", mvarSo.Trim)
    End Function
    ''' <summary>
    ''' cmd is typed Object, so SqlCommand and OleDbCommand both go through late binding with the
    ''' same code. The result stays False when no row comes back or an error occurs, and in either
    ''' case the fields keep their earlier values.
    ''' </summary>
    Private Function LoadFrom(ByVal cmd As Object, ByVal sParameter As String, ByVal Value As Object) As Boolean
        Try
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue(sParameter, Value)
            Dim Reader As IDataReader = cmd.ExecuteReader()
            If Reader.Read() Then
                GetObject(Reader)
                LoadFrom = True
            End If
            Reader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Sets TrangThai from the stays: CoKhach when a checked-in stay holds the room now, else
    ''' KhongCoKhach. Returns the state found.
    ''' </summary>
    Public Function KiemTraTrangThaiPhongHienTai() As TypeTrangThaiCoKhongKhach
        Try
            Dim cmd As New SqlCommand("DATA_FOTransactRooms_CheckStatusCurrent", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarSo", mvarSo.Trim)
            ' ExecuteScalar gives Nothing when the procedure returns no rows, and CInt(Nothing) is
            ' 0, so that case counts as KhongCoKhach. If the call throws, TrangThai is left
            ' unchanged and its old value is returned.
            If CInt(cmd.ExecuteScalar) > 0 Then
                mvarTrangThai = TypeTrangThaiCoKhongKhach.CoKhach
            Else
                mvarTrangThai = TypeTrangThaiCoKhongKhach.KhongCoKhach
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mvarTrangThai
    End Function
    ''' <summary>Sets whether the room of number So has a guest.</summary>
    Public Shared Function UpdateTrangThaiPhong(ByVal DBW As SqlConnection, ByVal nTrangThai As TypeTrangThaiCoKhongKhach, ByVal So As String) As Boolean
        ' The value is passed as a number into BFOPhong's three-argument shared overload. Both
        ' enums use 0 for no guest and 1 for a guest, so the meaning carries over.
        Return BFOPhong.UpdateTrangThaiPhong(DBW, CInt(nTrangThai), So)
    End Function
    ''' <summary>Marks the room of number So clean or dirty.</summary>
    Public Shared Function UpdateTrangThaiPhongSachBan(ByVal DBW As SqlConnection, ByVal nSachBan As TypePhongSachBan, ByVal So As String) As Boolean
        ' Sach 0 and Ban 1 match BFOPhong's Sach 0 and PhongBan 1. Unknow would be sent as -1.
        Return BFOPhong.UpdateTrangThaiPhongSachBan(DBW, CInt(nSachBan), So)
    End Function
End Class
