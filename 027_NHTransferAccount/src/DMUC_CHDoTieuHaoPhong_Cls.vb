Imports System.Data.SqlClient
Imports BNH_SECURYTY05

''' <summary>
''' One consumable of a room's standard (đồ tiêu hao phòng): the MELREMEX material (code and name) and the
''' quantity a stay uses, with the room (Parent and Room are the room's ID, RoomNo its number) and who
''' stamped it when (NguoiDung/TGTN the last editor, NguoiDung2/TGTN2 the creator). Procedures
''' TableName &amp; "_Insert", "_Update" (@mvarID, then the columns in the order of the properties), "_Delete";
''' the list reads "_Load_ByRoom".
''' </summary>
Public Class DMUC_CHDoTieuHaoPhong_Cls
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Also the default TableName of DMUC_CHDoTieuHaoPhong_Col, so
    ''' "DMUC_CHDoTieuHaoPhong_Load_ByRoom" and "DMUC_CHDoTieuHaoPhong_Insert" share one prefix.
    ''' </summary>
    Public Const TABLE_NAME As String = "DMUC_CHDoTieuHaoPhong"
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarRoom As Integer
    Private mvarRoomNo As String = ""
    Private mvarMa_VT_MELREMEX As String = ""
    Private mvarTen_VT_MELREMEX As String = ""
    Private mvarSoLuong As Double
    ''' <summary>
    ''' Both users are created here, so a new item sends user ID 0 without any load; Save still
    ''' checks for Nothing because the setters accept it.
    ''' </summary>
    Private mvarNguoiDung As New BSNguoiDung
    ''' <summary>
    ''' Both stamps hold the time the object was made until TakeRecord or the setters change them.
    ''' </summary>
    Private mvarTGTN As Date = Now
    Private mvarNguoiDung2 As New BSNguoiDung
    Private mvarTGTN2 As Date = Now

    Public Sub New()
        MyBase.New()
        TableName = TABLE_NAME
    End Sub

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As Integer)
            mvarParent = Value
        End Set
    End Property

    Public Property Room() As Integer
        Get
            Return mvarRoom
        End Get
        Set(ByVal Value As Integer)
            mvarRoom = Value
        End Set
    End Property

    Public Property RoomNo() As String
        Get
            Return mvarRoomNo
        End Get
        Set(ByVal Value As String)
            mvarRoomNo = Value
        End Set
    End Property

    Public Property Ma_VT_MELREMEX() As String
        Get
            Return mvarMa_VT_MELREMEX
        End Get
        Set(ByVal Value As String)
            mvarMa_VT_MELREMEX = Value
        End Set
    End Property

    Public Property Ten_VT_MELREMEX() As String
        Get
            Return mvarTen_VT_MELREMEX
        End Get
        Set(ByVal Value As String)
            mvarTen_VT_MELREMEX = Value
        End Set
    End Property

    Public Property SoLuong() As Double
        Get
            Return mvarSoLuong
        End Get
        Set(ByVal Value As Double)
            mvarSoLuong = Value
        End Set
    End Property

    Public Property NguoiDung() As BSNguoiDung
        Get
            Return mvarNguoiDung
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung = Value
        End Set
    End Property

    Public Property TGTN() As Date
        Get
            Return mvarTGTN
        End Get
        Set(ByVal Value As Date)
            mvarTGTN = Value
        End Set
    End Property

    Public Property NguoiDung2() As BSNguoiDung
        Get
            Return mvarNguoiDung2
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarNguoiDung2 = Value
        End Set
    End Property

    Public Property TGTN2() As Date
        Get
            Return mvarTGTN2
        End Get
        Set(ByVal Value As Date)
            mvarTGTN2 = Value
        End Set
    End Property

    ''' <summary>
    ''' Takes a row (0 ID, 1 Parent, 2 Room, 3 RoomNo, 4 Ma_VT_MELREMEX, 5 Ten_VT_MELREMEX, 6 SoLuong,
    ''' 7 NguoiDung, 8 TGTN, 9 NguoiDung2, 10 TGTN2); the users keep only their ID.
    ''' </summary>
    Friend Sub TakeRecord(ByVal rs As IDataRecord)
        ' Column 0 is converted without a DBNull test, so the procedure must return an ID in every
        ' row.
        mvarID = rs.GetValue(0)
        ' Each IIf returns Object, which is converted implicitly to the field's type; a DBNull
        ' Room gives 0 and a DBNull RoomNo gives "".
        mvarParent = IIf(rs.IsDBNull(1), 0, rs.GetValue(1))
        mvarRoom = IIf(rs.IsDBNull(2), 0, rs.GetValue(2))
        mvarRoomNo = IIf(rs.IsDBNull(3), "", rs.GetValue(3))
        mvarMa_VT_MELREMEX = IIf(rs.IsDBNull(4), "", rs.GetValue(4))
        mvarTen_VT_MELREMEX = IIf(rs.IsDBNull(5), "", rs.GetValue(5))
        mvarSoLuong = IIf(rs.IsDBNull(6), 0, rs.GetValue(6))
        ' New user objects are made for each row, so users set earlier through the setters are not
        ' changed; these carry only the ID.
        mvarNguoiDung = New BSNguoiDung
        mvarNguoiDung.ID = IIf(rs.IsDBNull(7), 0, rs.GetValue(7))
        ' A DBNull stamp becomes the load time, and a later Save writes that time back to the row.
        mvarTGTN = IIf(rs.IsDBNull(8), Now, rs.GetValue(8))
        mvarNguoiDung2 = New BSNguoiDung
        mvarNguoiDung2.ID = IIf(rs.IsDBNull(9), 0, rs.GetValue(9))
        mvarTGTN2 = IIf(rs.IsDBNull(10), Now, rs.GetValue(10))
    End Sub

    ''' <summary>ID 0 inserts (the new ID comes back in @mvarID), any other ID updates.</summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim cmd As New SqlCommand
            ' With the default table, ID 0 calls "DMUC_CHDoTieuHaoPhong_Insert" and ID 5 calls
            ' "DMUC_CHDoTieuHaoPhong_Update".
            cmd.CommandText = TableName & IIf(mvarID = 0, "_Insert", "_Update")
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            ' Only on insert is @mvarID switched to Output, so the procedure can hand back the new
            ' key; on update it names the row to change.
            If mvarID = 0 Then cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
            cmd.Parameters.AddWithValue("@mvarParent", mvarParent)
            cmd.Parameters.AddWithValue("@mvarRoom", mvarRoom)
            cmd.Parameters.AddWithValue("@mvarRoomNo", mvarRoomNo)
            cmd.Parameters.AddWithValue("@mvarMa_VT_MELREMEX", mvarMa_VT_MELREMEX)
            cmd.Parameters.AddWithValue("@mvarTen_VT_MELREMEX", mvarTen_VT_MELREMEX)
            cmd.Parameters.AddWithValue("@mvarSoLuong", mvarSoLuong)
            ' A user set to Nothing through its setter is sent as 0 rather than failing on .ID.
            cmd.Parameters.AddWithValue("@mvarNguoiDung", If(mvarNguoiDung Is Nothing, 0, mvarNguoiDung.ID))
            cmd.Parameters.AddWithValue("@mvarTGTN", mvarTGTN)
            cmd.Parameters.AddWithValue("@mvarNguoiDung2", If(mvarNguoiDung2 Is Nothing, 0, mvarNguoiDung2.ID))
            cmd.Parameters.AddWithValue("@mvarTGTN2", mvarTGTN2)
            cmd.ExecuteNonQuery()
            ' Keeping the returned ID means a repeated Save updates this row instead of inserting
            ' another.
            If mvarID = 0 Then mvarID = cmd.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        ' An item never saved has no row, so there is nothing to delete and True is returned.
        If mvarID = 0 Then Return True
        Try
            Dim cmd As New SqlCommand(TableName & "_Delete", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            cmd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class

''' <summary>The consumables of a room, keyed by count; LoadByRoom reads them ("_Load_ByRoom", @mvarRoom).</summary>
Public Class DMUC_CHDoTieuHaoPhong_Col
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
        TableName = DMUC_CHDoTieuHaoPhong_Cls.TABLE_NAME
    End Sub

    Public Sub Add(ByRef mObj As DMUC_CHDoTieuHaoPhong_Cls)
        ' The key is the current count; with only Add and RemoveAll here, the keys stay 0..Count-1
        ' and never collide.
        mCol.Add(mCol.Count, mObj)
    End Sub

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DMUC_CHDoTieuHaoPhong_Cls
        Get
            ' Looks up by key, so an Integer 0..Count-1 is the item's position in load order; a
            ' missing key gives Nothing.
            Return mCol(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' Enumerates the items in key order, which is the order they were added.
        Return mCol.Values.GetEnumerator
    End Function

    Public Sub RemoveAll()
        ' Clearing resets the keys, so the next Add starts again at 0.
        mCol.Clear()
    End Sub

    ''' <summary>Appends the consumables of room nRoom; prg (a progress bar, unused here) may be Nothing.</summary>
    Public Function LoadByRoom(ByVal nRoom As Integer, Optional ByRef prg As Object = Nothing) As Boolean
        Try
            ' Items are appended to any already held, so call RemoveAll first to reload a room.
            Dim cmd As New SqlCommand(TableName & "_Load_ByRoom", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            ' The room's ID is the only value sent; the procedure decides which rows belong to it.
            cmd.Parameters.AddWithValue("@mvarRoom", nRoom)
            Dim rs As SqlDataReader = cmd.ExecuteReader
            While rs.Read
                Dim mObj As New DMUC_CHDoTieuHaoPhong_Cls
                ' Only the connection is passed on; each item's Title and DataIOMethod stay at
                ' their defaults, while their Save and Delete run on DBWork.
                mObj.DBWork = DBWork
                ' Each item is mapped straight from the open reader; no other command runs until
                ' the reader is closed.
                mObj.TakeRecord(rs)
                Add(mObj)
            End While
            rs.Close()
            ' Returns True even when the room has no rows; False comes only after an error has
            ' been shown.
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
