Imports System.Data.SqlClient

''' <summary>
''' One statistic account of DMUC_CHTaiKhoanThongKe (an outlet, a revenue or a payment account) and the
''' accounting codes it posts with: MaTK5/MaTK6 debit/credit of a receipt, MaTK7/MaTK8 debit/credit of a
''' stock issue, MaTK9/MaTK10 warehouse 1/2, MaTK11 receivable code, SoTK3 tax rate, SoTK6 = 1 child
''' accounts per dish group; MaVuViec / MaKhoanMuc the case and item codes of the stock-issue lines.
''' Procedures TableName &amp; "_Load" (@mvarID), "_Load_ByMa", "_Load_All", "_Insert", "_Update", "_Delete";
''' the readers take column 0 ID, then the columns in the order of the properties below.
''' </summary>
Public Class DMUC_CHTaiKhoanThongKe_Cls
    Inherits BLData60.BNHBaseDataClass

    ''' <summary>
    ''' Every stored procedure name is built as TableName plus a suffix, so with this default the
    ''' collection's LoadAll calls "DMUC_CHTaiKhoanThongKe_Load_All" and a new account's Save calls
    ''' "DMUC_CHTaiKhoanThongKe_Insert".
    ''' </summary>
    Public Const TABLE_NAME As String = "DMUC_CHTaiKhoanThongKe"
    ''' <summary>
    ''' An ID of 0 marks an account that is not yet stored: Save then inserts and reads the new ID
    ''' back, and Delete returns True without touching the database.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParent As Integer
    ''' <summary>
    ''' String fields start as empty text and numeric fields as zero, the same values SET_DEF_VAL
    ''' restores, so a freshly built account and a reset one hold identical data.
    ''' </summary>
    Private mvarMa As String = ""
    Private mvarTen As String = ""
    Private mvarGhiChu As String = ""
    Private mvarMaTK1 As String = ""
    Private mvarMaTK2 As String = ""
    Private mvarMaTK3 As String = ""
    Private mvarMaTk4 As String = ""
    Private mvarSoTK1 As Integer
    Private mvarSoTK2 As Integer
    Private mvarFlagType As Integer
    Private mvarStatus As Integer
    Private mvarTinhChat As String = ""
    Private mvarMaTK5 As String = ""
    Private mvarMaTK6 As String = ""
    Private mvarMaTK7 As String = ""
    Private mvarMaTK8 As String = ""
    Private mvarMaTK9 As String = ""
    Private mvarMaTK10 As String = ""
    Private mvarMaTK11 As String = ""
    Private mvarMaTK12 As String = ""
    Private mvarSoTK3 As Integer
    Private mvarSoTK4 As Integer
    Private mvarSoTK5 As Integer
    Private mvarSoTK6 As Integer
    ''' <summary>
    ''' SoTK7 to SoTK10 are Double while SoTK1 to SoTK6 are Integer; Save passes them with
    ''' AddWithValue, which infers the SQL parameter type from the .NET type, so changing a field's
    ''' type here also changes the parameter type sent to the procedures.
    ''' </summary>
    Private mvarSoTK7 As Double
    Private mvarSoTK8 As Double
    Private mvarSoTK9 As Double
    Private mvarSoTK10 As Double
    Private mvarMaVuViec As String = ""
    Private mvarMaKhoanMuc As String = ""

    ''' <summary>
    ''' Uses TABLE_NAME directly; ShowCollection builds its blank form object through this
    ''' constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        TableName = TABLE_NAME
    End Sub

    ''' <summary>
    ''' The collection's NewObject passes its own TableName here, so a collection pointed at another
    ''' table makes its items call that table's procedures; Nothing or empty text falls back to
    ''' TABLE_NAME.
    ''' </summary>
    Public Sub New(ByVal TableName As String)
        MyBase.New()
        ' Me is needed because the parameter has the same name as the property and would otherwise
        ' hide it.
        Me.TableName = IIf(TableName Is Nothing OrElse TableName = "", TABLE_NAME, TableName)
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

    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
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

    Public Property MaTK1() As String
        Get
            Return mvarMaTK1
        End Get
        Set(ByVal Value As String)
            mvarMaTK1 = Value
        End Set
    End Property

    Public Property MaTK2() As String
        Get
            Return mvarMaTK2
        End Get
        Set(ByVal Value As String)
            mvarMaTK2 = Value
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

    Public Property MaTk4() As String
        Get
            Return mvarMaTk4
        End Get
        Set(ByVal Value As String)
            mvarMaTk4 = Value
        End Set
    End Property

    Public Property SoTK1() As Integer
        Get
            Return mvarSoTK1
        End Get
        Set(ByVal Value As Integer)
            mvarSoTK1 = Value
        End Set
    End Property

    Public Property SoTK2() As Integer
        Get
            Return mvarSoTK2
        End Get
        Set(ByVal Value As Integer)
            mvarSoTK2 = Value
        End Set
    End Property

    Public Property FlagType() As Integer
        Get
            Return mvarFlagType
        End Get
        Set(ByVal Value As Integer)
            mvarFlagType = Value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return mvarStatus
        End Get
        Set(ByVal Value As Integer)
            mvarStatus = Value
        End Set
    End Property

    Public Property TinhChat() As String
        Get
            Return mvarTinhChat
        End Get
        Set(ByVal Value As String)
            mvarTinhChat = Value
        End Set
    End Property

    Public Property MaTK5() As String
        Get
            Return mvarMaTK5
        End Get
        Set(ByVal Value As String)
            mvarMaTK5 = Value
        End Set
    End Property

    Public Property MaTK6() As String
        Get
            Return mvarMaTK6
        End Get
        Set(ByVal Value As String)
            mvarMaTK6 = Value
        End Set
    End Property

    Public Property MaTK7() As String
        Get
            Return mvarMaTK7
        End Get
        Set(ByVal Value As String)
            mvarMaTK7 = Value
        End Set
    End Property

    Public Property MaTK8() As String
        Get
            Return mvarMaTK8
        End Get
        Set(ByVal Value As String)
            mvarMaTK8 = Value
        End Set
    End Property

    Public Property MaTK9() As String
        Get
            Return mvarMaTK9
        End Get
        Set(ByVal Value As String)
            mvarMaTK9 = Value
        End Set
    End Property

    Public Property MaTK10() As String
        Get
            Return mvarMaTK10
        End Get
        Set(ByVal Value As String)
            mvarMaTK10 = Value
        End Set
    End Property

    Public Property MaTK11() As String
        Get
            Return mvarMaTK11
        End Get
        Set(ByVal Value As String)
            mvarMaTK11 = Value
        End Set
    End Property

    Public Property MaTK12() As String
        Get
            Return mvarMaTK12
        End Get
        Set(ByVal Value As String)
            mvarMaTK12 = Value
        End Set
    End Property

    Public Property SoTK3() As Integer
        Get
            Return mvarSoTK3
        End Get
        Set(ByVal Value As Integer)
            mvarSoTK3 = Value
        End Set
    End Property

    Public Property SoTK4() As Integer
        Get
            Return mvarSoTK4
        End Get
        Set(ByVal Value As Integer)
            mvarSoTK4 = Value
        End Set
    End Property

    Public Property SoTK5() As Integer
        Get
            Return mvarSoTK5
        End Get
        Set(ByVal Value As Integer)
            mvarSoTK5 = Value
        End Set
    End Property

    Public Property SoTK6() As Integer
        Get
            Return mvarSoTK6
        End Get
        Set(ByVal Value As Integer)
            mvarSoTK6 = Value
        End Set
    End Property

    Public Property SoTK7() As Double
        Get
            Return mvarSoTK7
        End Get
        Set(ByVal Value As Double)
            mvarSoTK7 = Value
        End Set
    End Property

    Public Property SoTK8() As Double
        Get
            Return mvarSoTK8
        End Get
        Set(ByVal Value As Double)
            mvarSoTK8 = Value
        End Set
    End Property

    Public Property SoTK9() As Double
        Get
            Return mvarSoTK9
        End Get
        Set(ByVal Value As Double)
            mvarSoTK9 = Value
        End Set
    End Property

    Public Property SoTK10() As Double
        Get
            Return mvarSoTK10
        End Get
        Set(ByVal Value As Double)
            mvarSoTK10 = Value
        End Set
    End Property

    Public Property MaVuViec() As String
        Get
            Return mvarMaVuViec
        End Get
        Set(ByVal Value As String)
            mvarMaVuViec = Value
        End Set
    End Property

    Public Property MaKhoanMuc() As String
        Get
            Return mvarMaKhoanMuc
        End Get
        Set(ByVal Value As String)
            mvarMaKhoanMuc = Value
        End Set
    End Property

    ''' <summary>Defaults of a new account: empty codes, zero numbers.</summary>
    Public Sub SET_DEF_VAL()
        ' ID goes back to 0 as well, so a Save after this reset inserts a new row instead of
        ' updating the one the object came from.
        mvarID = 0
        mvarParent = 0
        mvarMa = ""
        mvarTen = ""
        mvarGhiChu = ""
        mvarMaTK1 = ""
        mvarMaTK2 = ""
        mvarMaTK3 = ""
        mvarMaTk4 = ""
        mvarSoTK1 = 0
        mvarSoTK2 = 0
        mvarFlagType = 0
        mvarStatus = 0
        mvarTinhChat = ""
        mvarMaTK5 = ""
        mvarMaTK6 = ""
        mvarMaTK7 = ""
        mvarMaTK8 = ""
        mvarMaTK9 = ""
        mvarMaTK10 = ""
        mvarMaTK11 = ""
        mvarMaTK12 = ""
        mvarSoTK3 = 0
        mvarSoTK4 = 0
        mvarSoTK5 = 0
        mvarSoTK6 = 0
        mvarSoTK7 = 0
        mvarSoTK8 = 0
        mvarSoTK9 = 0
        mvarSoTK10 = 0
        mvarMaVuViec = ""
        mvarMaKhoanMuc = ""
    End Sub

    ''' <summary>Takes a row: 0 ID, then the columns in the order of the properties.</summary>
    Friend Sub TakeRecord(ByVal rs As IDataRecord)
        ' Column 0 has no DBNull check, unlike every later column, so a null ID fails the
        ' conversion to Integer; the exception reaches the Try block of LoadBy or of the
        ' collection's LoadAll, which shows it and returns False.
        mvarID = rs.GetValue(0)
        ' IIf evaluates both branches, so GetValue runs even on a null column; the discarded
        ' DBNull is harmless, and the chosen Object is converted to the field's type on
        ' assignment, so a null Parent becomes 0 and a null code such as MaTK5 becomes empty text.
        mvarParent = IIf(rs.IsDBNull(1), 0, rs.GetValue(1))
        mvarMa = IIf(rs.IsDBNull(2), "", rs.GetValue(2))
        mvarTen = IIf(rs.IsDBNull(3), "", rs.GetValue(3))
        mvarGhiChu = IIf(rs.IsDBNull(4), "", rs.GetValue(4))
        mvarMaTK1 = IIf(rs.IsDBNull(5), "", rs.GetValue(5))
        mvarMaTK2 = IIf(rs.IsDBNull(6), "", rs.GetValue(6))
        mvarMaTK3 = IIf(rs.IsDBNull(7), "", rs.GetValue(7))
        mvarMaTk4 = IIf(rs.IsDBNull(8), "", rs.GetValue(8))
        mvarSoTK1 = IIf(rs.IsDBNull(9), 0, rs.GetValue(9))
        mvarSoTK2 = IIf(rs.IsDBNull(10), 0, rs.GetValue(10))
        mvarFlagType = IIf(rs.IsDBNull(11), 0, rs.GetValue(11))
        mvarStatus = IIf(rs.IsDBNull(12), 0, rs.GetValue(12))
        mvarTinhChat = IIf(rs.IsDBNull(13), "", rs.GetValue(13))
        mvarMaTK5 = IIf(rs.IsDBNull(14), "", rs.GetValue(14))
        mvarMaTK6 = IIf(rs.IsDBNull(15), "", rs.GetValue(15))
        mvarMaTK7 = IIf(rs.IsDBNull(16), "", rs.GetValue(16))
        mvarMaTK8 = IIf(rs.IsDBNull(17), "", rs.GetValue(17))
        mvarMaTK9 = IIf(rs.IsDBNull(18), "", rs.GetValue(18))
        mvarMaTK10 = IIf(rs.IsDBNull(19), "", rs.GetValue(19))
        mvarMaTK11 = IIf(rs.IsDBNull(20), "", rs.GetValue(20))
        mvarMaTK12 = IIf(rs.IsDBNull(21), "", rs.GetValue(21))
        mvarSoTK3 = IIf(rs.IsDBNull(22), 0, rs.GetValue(22))
        mvarSoTK4 = IIf(rs.IsDBNull(23), 0, rs.GetValue(23))
        mvarSoTK5 = IIf(rs.IsDBNull(24), 0, rs.GetValue(24))
        mvarSoTK6 = IIf(rs.IsDBNull(25), 0, rs.GetValue(25))
        ' The four Double fields follow the same pattern: a null column gives 0.0, any other value
        ' is converted to Double on assignment.
        mvarSoTK7 = IIf(rs.IsDBNull(26), 0, rs.GetValue(26))
        mvarSoTK8 = IIf(rs.IsDBNull(27), 0, rs.GetValue(27))
        mvarSoTK9 = IIf(rs.IsDBNull(28), 0, rs.GetValue(28))
        mvarSoTK10 = IIf(rs.IsDBNull(29), 0, rs.GetValue(29))
        mvarMaVuViec = IIf(rs.IsDBNull(30), "", rs.GetValue(30))
        ' This is the last column read, so the reader must supply at least 32 columns in exactly
        ' this order; a shorter row makes GetValue throw, and a reordered procedure silently fills
        ' the wrong properties.
        mvarMaKhoanMuc = IIf(rs.IsDBNull(31), "", rs.GetValue(31))
    End Sub

    ''' <summary>
    ''' Shared body of Load and LoadByMa: it calls TableName plus sProcedure with a single parameter
    ''' and copies only the first row. The result is True only when a row was read; with no row the
    ''' fields keep their old values and the implicit result stays False, so LoadByMa for an unknown
    ''' Ma returns False with Ma and everything else unchanged.
    ''' </summary>
    Private Function LoadBy(ByVal sProcedure As String, ByVal sParam As String, ByVal oValue As Object) As Boolean
        Try
            ' DBWork comes from the base class and nothing here opens or closes it; ExecuteReader
            ' requires that the connection is already open.
            Dim cmd As New SqlCommand(TableName & sProcedure, DBWork)
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue(sParam, oValue)
            Dim rs As SqlDataReader = cmd.ExecuteReader
            ' When the procedure returns several rows, only the first one is taken and the rest
            ' are ignored.
            If rs.Read Then
                TakeRecord(rs)
                LoadBy = True
            End If
            ' Closing the reader frees the connection; on SqlClient a connection cannot run
            ' another command while a reader on it is still open.
            rs.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Load() As Boolean
        ' Looks up by the current ID, so ID must be set before calling.
        Return LoadBy("_Load", "@mvarID", mvarID)
    End Function

    ''' <summary>Loads the account whose code is Ma.</summary>
    Public Function LoadByMa() As Boolean
        ' Looks up by the current Ma, so Ma must be set before calling; on success every field, ID
        ' included, is replaced by the row's values.
        Return LoadBy("_Load_ByMa", "@mvarMa", mvarMa)
    End Function

    ''' <summary>ID 0 inserts (the new ID comes back in @mvarID), any other ID updates.</summary>
    Public Overrides Function Save() As Boolean
        ' For a new account (ID 0), "_Insert" is called and the procedure's @mvarID output becomes
        ' the ID, e.g. 57; the next Save of the same object then calls "_Update" with ID 57
        ' instead of inserting a second row. The parameter names must match the procedure's
        ' parameters, while their order here does not matter.
        Try
            Dim cmd As New SqlCommand
            ' IIf returns Object, and the concatenation turns the result back into the procedure
            ' name string.
            cmd.CommandText = TableName & IIf(mvarID = 0, "_Insert", "_Update")
            cmd.Connection = DBWork
            cmd.CommandType = CommandType.StoredProcedure
            cmd.Parameters.AddWithValue("@mvarID", mvarID)
            ' On insert @mvarID is switched to Output, so its initial 0 is not sent as input and
            ' only serves to create the parameter.
            If mvarID = 0 Then cmd.Parameters("@mvarID").Direction = ParameterDirection.Output
            cmd.Parameters.AddWithValue("@mvarParent", mvarParent)
            cmd.Parameters.AddWithValue("@mvarMa", mvarMa)
            cmd.Parameters.AddWithValue("@mvarTen", mvarTen)
            cmd.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
            cmd.Parameters.AddWithValue("@mvarMaTK1", mvarMaTK1)
            cmd.Parameters.AddWithValue("@mvarMaTK2", mvarMaTK2)
            cmd.Parameters.AddWithValue("@mvarMaTK3", mvarMaTK3)
            cmd.Parameters.AddWithValue("@mvarMaTk4", mvarMaTk4)
            cmd.Parameters.AddWithValue("@mvarSoTK1", mvarSoTK1)
            cmd.Parameters.AddWithValue("@mvarSoTK2", mvarSoTK2)
            cmd.Parameters.AddWithValue("@mvarFlagType", mvarFlagType)
            cmd.Parameters.AddWithValue("@mvarStatus", mvarStatus)
            cmd.Parameters.AddWithValue("@mvarTinhChat", mvarTinhChat)
            cmd.Parameters.AddWithValue("@mvarMaTK5", mvarMaTK5)
            cmd.Parameters.AddWithValue("@mvarMaTK6", mvarMaTK6)
            cmd.Parameters.AddWithValue("@mvarMaTK7", mvarMaTK7)
            cmd.Parameters.AddWithValue("@mvarMaTK8", mvarMaTK8)
            cmd.Parameters.AddWithValue("@mvarMaTK9", mvarMaTK9)
            cmd.Parameters.AddWithValue("@mvarMaTK10", mvarMaTK10)
            cmd.Parameters.AddWithValue("@mvarMaTK11", mvarMaTK11)
            cmd.Parameters.AddWithValue("@mvarMaTK12", mvarMaTK12)
            cmd.Parameters.AddWithValue("@mvarSoTK3", mvarSoTK3)
            cmd.Parameters.AddWithValue("@mvarSoTK4", mvarSoTK4)
            cmd.Parameters.AddWithValue("@mvarSoTK5", mvarSoTK5)
            cmd.Parameters.AddWithValue("@mvarSoTK6", mvarSoTK6)
            cmd.Parameters.AddWithValue("@mvarSoTK7", mvarSoTK7)
            cmd.Parameters.AddWithValue("@mvarSoTK8", mvarSoTK8)
            cmd.Parameters.AddWithValue("@mvarSoTK9", mvarSoTK9)
            cmd.Parameters.AddWithValue("@mvarSoTK10", mvarSoTK10)
            cmd.Parameters.AddWithValue("@mvarMaVuViec", mvarMaVuViec)
            cmd.Parameters.AddWithValue("@mvarMaKhoanMuc", mvarMaKhoanMuc)
            cmd.ExecuteNonQuery()
            ' Only the insert path reads the ID back; an update already knows which row it
            ' changed.
            If mvarID = 0 Then mvarID = cmd.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        ' An account with ID 0 has no stored row, so deletion counts as done without a call; the
        ' object keeps its field values either way.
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

    ''' <summary>
    ''' ShowToComboBox adds the account objects themselves to the combo, so this name is the text
    ''' each entry shows.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen
    End Function
End Class

''' <summary>
''' The statistic account under the name the night-audit methods take it by (outlet account).
''' </summary>
Public Class BFOTaiKhoanThongKe
    Inherits DMUC_CHTaiKhoanThongKe_Cls
End Class
