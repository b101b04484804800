Imports System.Data.OleDb
Imports System.Data.SqlClient

''' <summary>
''' A lookup row of a table with an ID and a name (currencies, payment methods, states, ...).
''' The table is given by TableName; its procedures are TableName &amp; "_Load", "_Insert",
''' "_Update" and "_Delete", and "_Load" returns the columns 0 ID, 1 Ten.
''' </summary>
Public Class BLIndex
    Inherits BNHBaseDataClass

    ''' <summary>
    ''' ID 0 means the row is not yet stored. Save inserts for it, and both Delete overloads return
    ''' True without a query.
    ''' </summary>
    Private mvarID As Integer
    Private mvarTen As String = ""

    Public Sub New()
        MyBase.New()
    End Sub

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

    Public Property Ten() As String
        Get
            Ten = mvarTen
        End Get
        Set(ByVal value As String)
            mvarTen = value
        End Set
    End Property

    ''' <summary>
    ''' Edit dialog for the name. The name is taken back only on OK.
    ''' </summary>
    Public Function Show(Optional ByRef frmCaption As String = "", Optional ByRef lblTen As String = "") As Boolean
        Dim mForm As New frmIndex
        Try
            ' Blank or all-space arguments keep the captions the form already has.
            If Trim(frmCaption) <> "" Then mForm.Text = frmCaption
            If Trim(lblTen) <> "" Then mForm.lblTen.Text = lblTen
            ' The dialog opens with the current name, so pressing OK without editing keeps it,
            ' apart from trimming.
            mForm.txtTen.Text = mvarTen
            mForm.ShowDialog()
            If mForm.DialogResult = DialogResult.OK Then
                ' The text is trimmed, so "  Euro " is stored as "Euro"; the name is left
                ' unchanged when the dialog is cancelled.
                mvarTen = mForm.txtTen.Text.Trim()
                Show = True
            Else
                Show = False
            End If
            ' The form is disposed only on the normal path, after its text has been read.
            mForm.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Show = False
        End Try
    End Function

    Public Overrides Function Load() As Boolean
        Dim sqlCmd As New SqlCommand, sqlRs As SqlDataReader
        Load = False
        sqlCmd.CommandText = TableName & "_Load"
        sqlCmd.Connection = DBWork
        sqlCmd.CommandType = CommandType.StoredProcedure
        sqlCmd.Parameters.AddWithValue("@mvarID", mvarID)
        sqlRs = sqlCmd.ExecuteReader()
        If sqlRs.Read Then
            ' ID and Ten are overwritten from the row, with NULL becoming 0 and "".
            mvarID = IIf(sqlRs.IsDBNull(0), 0, sqlRs.GetValue(0))
            mvarTen = IIf(sqlRs.IsDBNull(1), "", sqlRs.GetValue(1))
            Load = True
        End If
        sqlRs.Close()
    End Function

    ''' <summary>
    ''' This is the Access variant on ACCWork: IsAccess only selects the overload. Errors are shown
    ''' and the function returns False, because Load was set to False first.
    ''' </summary>
    Public Overloads Overrides Function Load(ByRef IsAccess As Boolean) As Boolean
        Dim oleCmd As New OleDbCommand, oleRs As OleDbDataReader
        Try
            Load = False
            oleCmd.CommandText = TableName & "_Load"
            oleCmd.Connection = ACCWork
            oleCmd.CommandType = CommandType.StoredProcedure
            oleCmd.Parameters.AddWithValue("@mvarID", mvarID)
            oleRs = oleCmd.ExecuteReader()
            If oleRs.Read Then
                mvarID = IIf(oleRs.IsDBNull(0), 0, oleRs.GetValue(0))
                mvarTen = IIf(oleRs.IsDBNull(1), "", oleRs.GetValue(1))
                Load = True
            End If
            oleRs.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' ID 0 inserts (the new ID comes back in @mvarID), any other ID updates.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim sqlInsert As New SqlCommand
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
            sqlInsert.Parameters.AddWithValue("@mvarTen", mvarTen)
            sqlInsert.ExecuteNonQuery()
            If mvarID = 0 Then mvarID = sqlInsert.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overloads Overrides Function Save(ByRef IsAccess As Boolean) As Boolean
        Try
            Dim oleInsert As New OleDbCommand
            If mvarID = 0 Then
                oleInsert.CommandText = TableName & "_Insert"
            Else
                oleInsert.CommandText = TableName & "_Update"
                ' OleDb binds by position, so the update procedure must take the ID first and the
                ' name second, in the order these Add calls make.
                oleInsert.Parameters.AddWithValue("@mvarID", mvarID)
            End If
            oleInsert.Connection = ACCWork
            oleInsert.CommandType = CommandType.StoredProcedure
            oleInsert.Parameters.AddWithValue("@mvarTen", mvarTen)
            oleInsert.ExecuteNonQuery()
            If mvarID = 0 Then
                ' @@IDENTITY returns the last identity value created on this connection, so
                ' ACCWork must stay open, with no other insert in between, from the insert to this
                ' query.
                Dim oleID As New OleDbCommand("SELECT @@IDENTITY", ACCWork)
                ' ExecuteScalar returns an Object, which is converted implicitly to Integer here.
                mvarID = oleID.ExecuteScalar()
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Public Overrides Function Delete() As Boolean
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
    ''' This is the same rule as the SQL Server Delete, carried out over ACCWork; ID keeps its value
    ''' after the row is removed.
    ''' </summary>
    Public Overloads Overrides Function Delete(ByRef IsAccess As Boolean) As Boolean
        If mvarID = 0 Then Return True
        Try
            Dim oleDelete As New OleDbCommand
            oleDelete.CommandText = TableName & "_Delete"
            oleDelete.Connection = ACCWork
            oleDelete.CommandType = CommandType.StoredProcedure
            oleDelete.Parameters.AddWithValue("@mvarID", mvarID)
            oleDelete.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>Combo boxes show the name and are searched by it.</summary>
    Public Overrides Function ToString() As String
        ' Because only the name is shown, two rows with the same Ten look identical in a combo,
        ' and a row with an empty name shows as a blank item.
        Return mvarTen
    End Function
End Class
