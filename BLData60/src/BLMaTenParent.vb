Imports System.Data.SqlClient

''' <summary>
''' A lookup row with a code, a name and a parent (markets, sources, packages, outlets, the
''' night log, ...). Procedures TableName &amp; "_Load" (columns 0 ID, 1 Parent, 2 Ma, 3 Ten),
''' "_Insert", "_Update", "_Delete".
''' </summary>
Public Class BLMaTenParent
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' Zero means the row is not stored yet: Save inserts when ID is 0 and updates otherwise, and
    ''' Delete does nothing when it is 0.
    ''' </summary>
    Private mvarID As Integer
    Private mvarParent As Integer
    Private mvarMa As String = ""
    Private mvarTen As String = ""

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' TableName becomes the prefix of all four procedures, so a table "X" is read by "X_Load" and
    ''' written by "X_Insert", "X_Update" and "X_Delete".
    ''' </summary>
    Public Sub New(ByVal TableName As String)
        MyBase.New()
        Me.TableName = TableName
    End Sub

    Public Property ID() As Integer
        Get
            ID = mvarID
        End Get
        Set(ByVal value As Integer)
            mvarID = value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Parent = mvarParent
        End Get
        Set(ByVal value As Integer)
            mvarParent = value
        End Set
    End Property

    Public Property Ma() As String
        Get
            Ma = mvarMa
        End Get
        Set(ByVal value As String)
            mvarMa = value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal value As String)
            mvarTen = value
        End Set
    End Property

    ''' <summary>Edit dialog for code and name; taken back only on OK.</summary>
    Public Function Show(Optional ByRef frmCaption As String = "") As Boolean
        Dim mForm As New frmMaTenParent
        Try
            ' A blank or whitespace-only caption keeps the dialog's own caption.
            If Trim(frmCaption) <> "" Then mForm.Text = frmCaption
            mForm.txtMa.Text = mvarMa
            mForm.txtTen.Text = mvarTen
            mForm.ShowDialog()
            ' Only OK copies the boxes back, trimmed, so " A01 " is stored as "A01"; Cancel or
            ' closing the window leaves Ma and Ten unchanged and returns False.
            If mForm.DialogResult = DialogResult.OK Then
                mvarMa = mForm.txtMa.Text.Trim()
                mvarTen = mForm.txtTen.Text.Trim()
                Show = True
            Else
                Show = False
            End If
            mForm.Dispose()
        Catch ex As Exception
            ' Any error while building or showing the dialog is reported under Title, and Show
            ' returns False.
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    ''' <summary>Takes the columns 0 ID, 1 Parent, 2 Ma, 3 Ten of the reader's current row.</summary>
    Friend Sub TakeRecord(ByRef sqlRs As IDataRecord)
        ' NULL columns become 0 or "", so a row whose Parent is NULL loads with Parent 0.
        mvarID = IIf(sqlRs.IsDBNull(0), 0, sqlRs.GetValue(0))
        mvarParent = IIf(sqlRs.IsDBNull(1), 0, sqlRs.GetValue(1))
        mvarMa = IIf(sqlRs.IsDBNull(2), "", sqlRs.GetValue(2))
        mvarTen = IIf(sqlRs.IsDBNull(3), "", sqlRs.GetValue(3))
    End Sub

    Public Overrides Function Load() As Boolean
        Dim sqlCmd As New SqlCommand, sqlRs As SqlDataReader
        Load = False
        ' ID must be set before Load, and DBWork must already be open; the procedure gets the ID
        ' as @mvarID.
        sqlCmd.CommandText = TableName & "_Load"
        sqlCmd.Connection = DBWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.AddWithValue("@mvarID", mvarID)
        sqlRs = sqlCmd.ExecuteReader()
        ' Only the first row is taken; with no row Load returns False and every field keeps its
        ' value.
        If sqlRs.Read Then
            TakeRecord(sqlRs)
            Load = True
        End If
        sqlRs.Close()
    End Function

    ''' <summary>ID 0 inserts (the new ID comes back in @mvarID), any other ID updates.</summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim sqlInsert As New SqlCommand
            ' The insert sends @mvarID as an output parameter, so the procedure returns the new
            ' key in it; the update sends it as the key of the row to change.
            If mvarID = 0 Then
                sqlInsert.CommandText = TableName & "_Insert"
                sqlInsert.Parameters.AddWithValue("@mvarID", mvarID)
                sqlInsert.Parameters("@mvarID").Direction = ParameterDirection.Output
            Else
                sqlInsert.CommandText = TableName & "_Update"
                sqlInsert.Parameters.AddWithValue("@mvarID", mvarID)
            End If
            sqlInsert.Connection = DBWork
            sqlInsert.CommandType = CommandType.StoredProcedure
            sqlInsert.Parameters.AddWithValue("@mvarParent", mvarParent)
            sqlInsert.Parameters.AddWithValue("@mvarMa", mvarMa)
            sqlInsert.Parameters.AddWithValue("@mvarTen", mvarTen)
            sqlInsert.ExecuteNonQuery()
            ' The new ID is read back after the insert, so a second Save on the same object
            ' updates that row instead of inserting it again.
            If mvarID = 0 Then mvarID = sqlInsert.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
        ' A row with ID 0 was never stored, so there is nothing to remove and True comes back
        ' without touching the database.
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

    ''' <summary>
    ''' Returning the name makes lists and combo boxes show Ten for each row.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen
    End Function
End Class
