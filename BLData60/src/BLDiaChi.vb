Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' An address row (ID, DienGiai) of the table TableName (by default DMUC_CHDiaChi). Load reads
''' TableName &amp; "_Load" (columns 0 ID, 1 DienGiai); ID 0 is no address and loads nothing.
''' </summary>
Public Class BLDiaChi
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' ID 0 means no stored address. Load returns False without a query for it, Save inserts, and
    ''' Delete does nothing.
    ''' </summary>
    Private mvarID As Integer
    Private mvarDienGiai As String = ""

    Public Sub New()
        MyBase.New()
        ' This is the default table. A caller may set TableName to another table before Load, Save
        ' or Delete, since all procedure names are built from it.
        TableName = "DMUC_CHDiaChi"
    End Sub

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property DienGiai() As String
        Get
            DienGiai = mvarDienGiai
        End Get
        Set(ByVal value As String)
            mvarDienGiai = value
        End Set
    End Property

    ''' <summary>
    ''' This SQL Server load has no Try block, so connection or procedure errors reach the caller.
    ''' It returns False for ID 0 or when the procedure gives no row.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim sqlCmd As New SqlCommand, sqlRs As SqlDataReader
        Load = False
        If mvarID = 0 Then Exit Function
        sqlCmd.CommandText = TableName & "_Load"
        sqlCmd.Connection = DBWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.AddWithValue("@mvarID", mvarID)
        sqlRs = sqlCmd.ExecuteReader()
        If sqlRs.Read Then
            ' ID is read back from the row, so a NULL in column 0 would reset it to 0.
            mvarID = IIf(sqlRs.IsDBNull(0), 0, sqlRs.GetValue(0))
            mvarDienGiai = IIf(sqlRs.IsDBNull(1), "", sqlRs.GetValue(1))
            Load = True
        End If
        sqlRs.Close()
    End Function

    ''' <summary>
    ''' This overload reads the same procedure over the Access connection ACCWork. The IsAccess
    ''' argument only selects the overload and its value is not read, and errors are shown in a
    ''' message box instead of being thrown.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim oleCmd As New OleDbCommand, oleRs As OleDbDataReader
        Try
            Load = False
            If mvarID = 0 Then Exit Function
            oleCmd.CommandText = TableName & "_Load"
            oleCmd.Connection = ACCWork
            oleCmd.CommandType = CommandType.StoredProcedure
            ' OleDb binds procedure parameters by position, not by name, so only the order of the
            ' Add calls links this value to the procedure's parameter.
            oleCmd.Parameters.AddWithValue("@mvarID", mvarID)
            oleRs = oleCmd.ExecuteReader()
            If oleRs.Read Then
                mvarID = IIf(oleRs.IsDBNull(0), 0, oleRs.GetValue(0))
                mvarDienGiai = IIf(oleRs.IsDBNull(1), "", oleRs.GetValue(1))
                Load = True
            End If
            oleRs.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>ID 0 inserts (the new ID comes back in @mvarID), any other ID updates.</summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim sqlInsert As New SqlCommand
            If mvarID = 0 Then
                sqlInsert.CommandText = TableName & "_Insert"
                ' Direction Output means the 0 sent here is ignored, and after execution the
                ' parameter holds the key the insert procedure assigns.
                sqlInsert.Parameters.AddWithValue("@mvarID", mvarID)
                sqlInsert.Parameters("@mvarID").Direction = ParameterDirection.Output
            Else
                sqlInsert.CommandText = TableName & "_Update"
                sqlInsert.Parameters.AddWithValue("@mvarID", mvarID)
            End If
            sqlInsert.Connection = DBWork
            sqlInsert.CommandType = CommandType.StoredProcedure
            ' SqlClient matches parameters by name, so adding @mvarDienGiai after @mvarID works
            ' for both procedures.
            sqlInsert.Parameters.AddWithValue("@mvarDienGiai", mvarDienGiai)
            sqlInsert.ExecuteNonQuery()
            ' mvarID is still 0 here only on the insert path, so an update keeps its existing ID.
            If mvarID = 0 Then mvarID = sqlInsert.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        ' An address never stored has no row to delete, so ID 0 counts as success. After a real
        ' delete mvarID keeps its old value.
        If mvarID = 0 Then Return True
        Try
            Dim sqlDelete As New SqlCommand
            sqlDelete.CommandText = TableName & "_Delete"
            sqlDelete.Connection = DBWork
            sqlDelete.CommandType = CommandType.StoredProcedure
            sqlDelete.Parameters.AddWithValue("@mvarID", mvarID)
            sqlDelete.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
