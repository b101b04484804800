Imports System.Data.SqlClient

''' <summary>
''' Revenue by room and statistic account (View_DOANH_THU): room number SoPhong, account code MaTK3, its
''' name GhiChu and the amount TongSo. Procedures TableName &amp; "_Load", "_Load_All", "_Insert", "_Update".
''' </summary>
Public Class View_DOANH_THU_Cls
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Zero means the row is not yet stored. Save picks the insert procedure for it and then
    ''' replaces it with the key the database returns, so a second Save of the same object updates.
    ''' </summary>
    Private mvarID As Integer
    Private mvarSoPhong As String = ""
    Private mvarMaTK3 As String = ""
    Private mvarGhiChu As String = ""
    Private mvarTongSo As Double

    Public Sub New()
        MyBase.New()
        TableName = "View_DOANH_THU"
    End Sub

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property SoPhong() As String
        Get
            Return mvarSoPhong
        End Get
        Set(ByVal Value As String)
            mvarSoPhong = Value
        End Set
    End Property

    Public Property MaTK3() As String
        Get
            Return mvarMaTK3
        End Get
        Set(ByVal Value As String)
            mvarMaTK3 = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    Public Property TongSo() As Double
        Get
            Return mvarTongSo
        End Get
        Set(ByVal Value As Double)
            mvarTongSo = Value
        End Set
    End Property

    ''' <summary>
    ''' Puts the object back to the state of a new row. Because ID becomes 0, the next Save inserts
    ''' a new row instead of updating the one it was loaded from.
    ''' </summary>
    Public Sub SET_DEF_VAL()
        mvarID = 0
        mvarSoPhong = ""
        mvarMaTK3 = ""
        mvarGhiChu = ""
        mvarTongSo = 0
    End Sub

    ''' <summary>Takes a row: 0 ID, then the columns in the order of the properties.</summary>
    Friend Sub TakeRecord(ByVal rs As IDataRecord)
        ' Column 0 is read with no null check, so a NULL ID raises an error that the caller's Try
        ' turns into a message box. A NULL text becomes "" and a NULL TongSo becomes 0, the same
        ' values SET_DEF_VAL leaves.
        mvarID = rs.GetValue(0)
        mvarSoPhong = IIf(rs.IsDBNull(1), "", rs.GetValue(1))
        mvarMaTK3 = IIf(rs.IsDBNull(2), "", rs.GetValue(2))
        mvarGhiChu = IIf(rs.IsDBNull(3), "", rs.GetValue(3))
        mvarTongSo = IIf(rs.IsDBNull(4), 0, rs.GetValue(4))
    End Sub

    Public Overrides Function Load() As Boolean
        Try
            ' The procedure name comes from TableName, e.g. "View_DOANH_THU_Load". DBWork must
            ' already be an open connection, since nothing here opens it.
            Dim cmd As New SqlCommand(TableName & "_Load", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            Dim rs As SqlDataReader = cmd.ExecuteReader
            ' When no row matches, the function result stays at its default False and the fields
            ' keep their previous values.
            If rs.Read Then
                TakeRecord(rs)
                Load = True
            End If
            rs.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>ID 0 inserts (the new ID comes back in @mvarID), any other ID updates.</summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim cmd As New SqlCommand
            ' Example: with ID 0 the text is "View_DOANH_THU_Insert" and @mvarID becomes an output
            ' parameter. With ID 42 it is "View_DOANH_THU_Update", and 42 is sent in to pick the
            ' row.
            cmd.CommandText = TableName & IIf(mvarID = 0, "_Insert", "_Update")
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            If mvarID = 0 Then cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
            cmd.Parameters.AddWithValue("@mvarSoPhong", mvarSoPhong)
            cmd.Parameters.AddWithValue("@mvarMaTK3", mvarMaTK3)
            cmd.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
            cmd.Parameters.AddWithValue("@mvarTongSo", mvarTongSo)
            cmd.ExecuteNonQuery()
            ' The new key is read only after the insert has run. If the procedure throws, ID stays
            ' 0 and a message box is shown, so a retry still inserts.
            If mvarID = 0 Then mvarID = cmd.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class

''' <summary>The rows of View_DOANH_THU, keyed by count; LoadAll reads them all (TableName &amp; "_Load_All").</summary>
Public Class View_DOANH_THU_COLL
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    ''' <summary>
    ''' Keys are 0, 1, 2… in the order Add was called, because each key is the count before the add.
    ''' Only RemoveAll removes entries, so the keys have no gaps and Item(n) is the (n+1)th row
    ''' added.
    ''' </summary>
    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
        TableName = "View_DOANH_THU"
    End Sub

    Public Sub Add(ByRef mObj As View_DOANH_THU_Cls)
        ' The list keeps a reference to the object itself, so later changes to that object show
        ' through the collection.
        mCol.Add(mCol.Count, mObj)
    End Sub

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As View_DOANH_THU_Cls
        Get
            Return mCol(vntIndexKey)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' Enumerates the values in key order, which is the order they were added.
        Return mCol.Values.GetEnumerator
    End Function

    Public Sub RemoveAll()
        ' Besides emptying the list, this makes the next key 0 again.
        mCol.Clear()
    End Sub

    ''' <summary>Appends every row; prg (a progress bar, unused here) may be Nothing.</summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim cmd As New SqlCommand(TableName & "_Load_All", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            Dim rs As SqlDataReader = cmd.ExecuteReader
            ' Each row object takes the connection, I/O method, table name and title of the
            ' collection, so its own Load and Save use the same database and procedures.
            While rs.Read
                Dim mObj As New View_DOANH_THU_Cls
                mObj.DBWork = DBWork
                mObj.DataIOMethod = DataIOMethod
                mObj.TableName = TableName
                mObj.Title = Title
                mObj.TakeRecord(rs)
                Add(mObj)
            End While
            rs.Close()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
