Imports System.Data.SqlClient
Imports BLData60
''' <summary>
''' One room type (DMUC_FOLoaiPhong): code, name and the rate of the type. The procedures are
''' TableName &amp; "_Load", "_Insert" and "_Update"; the readers take 0 ID, 1 Ma, 2 Ten, 3 DonGia.
''' </summary>
Public Class BFORoomType
    Inherits BNHBaseDataClass
    Private mvarID As Integer
    Private mvarMa As String = ""
    Private mvarTen As String = ""
    Private mvarDonGia As Double

    Public Sub New()
        MyBase.New()
        TableName = TABLE_LoaiPhong
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = Table
    End Sub
    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property
    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property
    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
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
    ''' <summary>
    ''' Combo boxes show the name, and callers find an entry with FindStringExact(Ten).
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen
    End Function
    ''' <summary>
    ''' Reads one row into this object; the collection uses it for every row it loads.
    ''' </summary>
    Friend Sub GetObject(ByVal mRow As IDataRecord)
        mvarID = CInt(IIf(Not IsDBNull(mRow(0)), mRow(0), 0))
        mvarMa = CStr(IIf(Not IsDBNull(mRow(1)), mRow(1), ""))
        mvarTen = CStr(IIf(Not IsDBNull(mRow(2)), mRow(2), ""))
        mvarDonGia = CDbl(IIf(Not IsDBNull(mRow(3)), mRow(3), 0))
    End Sub
    Public Overrides Function Load() As Boolean
        Try
            Dim cmd As New SqlCommand(TableName & "_Load", DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            Dim Reader As SqlDataReader = cmd.ExecuteReader()
            If Reader.Read() Then
                GetObject(Reader)
                Load = True
            End If
            Reader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Inserts a new type (ID 0, the new ID is read back) or updates the stored one.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim cmd As New SqlCommand(TableName & IIf(mvarID = 0, "_Insert", "_Update"), DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID).Direction = IIf(mvarID = 0, ParameterDirection.Output, ParameterDirection.Input)
            cmd.Parameters.AddWithValue("@mvarMa", mvarMa)
            cmd.Parameters.AddWithValue("@mvarTen", mvarTen)
            cmd.Parameters.AddWithValue("@mvarDonGia", mvarDonGia)
            cmd.ExecuteNonQuery()
            mvarID = CInt(cmd.Parameters("@mvarID").Value)
            Save = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
