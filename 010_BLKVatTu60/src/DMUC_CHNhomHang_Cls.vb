''' <summary>
''' One goods group as the goods catalogue uses it: the code/name/parent row of BLData60 on the
''' group table (DMUC_CHNhomHang, the table of LorreVia.BLNhomHang), with its note, its GUID and the
''' look-up by code. Procedures TableName &amp; "_Load" (@mvarID), "_Load_ByMa" (@mvarMa),
''' "_Insert", "_Update", "_Delete"; columns 0 ID, 1 Parent, 2 Ma, 3 Ten, 4 GhiChu.
''' </summary>
Public Class DMUC_CHNhomHang_Cls
    Inherits BLData60.BLMaTenParent

    Private mvarGhiChu As String = ""
    Private mvarGuid As System.Guid = System.Guid.Empty

    Public Sub New()
        MyBase.New("DMUC_CHNhomHang")
    End Sub

    Public Sub New(ByVal TableName As String)
        MyBase.New(TableName)
    End Sub

    Public Property GhiChu() As String
        Get
            Return mvarGhiChu
        End Get
        Set(ByVal Value As String)
            mvarGhiChu = Value
        End Set
    End Property

    ''' <summary>
    ''' The group's GUID, handed on to the items of the group (NhomHangGUID). The group table keeps
    ''' none, so it stays empty unless a caller sets it.
    ''' </summary>
    Public Property Guid() As System.Guid
        Get
            Return mvarGuid
        End Get
        Set(ByVal Value As System.Guid)
            mvarGuid = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies the first row of a load procedure into this group. With no row the fields stay as
    ''' they were and False is returned.
    ''' </summary>
    Private Function GetObject(ByRef myCommand As SqlClient.SqlCommand) As Boolean
        Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
        If myReader.Read Then
            ID = IIf(myReader.IsDBNull(0), 0, myReader.GetValue(0))
            Parent = IIf(myReader.IsDBNull(1), 0, myReader.GetValue(1))
            Ma = IIf(myReader.IsDBNull(2), "", myReader.GetValue(2))
            Ten = IIf(myReader.IsDBNull(3), "", myReader.GetValue(3))
            mvarGhiChu = IIf(myReader.IsDBNull(4), "", myReader.GetValue(4))
            GetObject = True
        End If
        myReader.Close()
    End Function

    ''' <summary>
    ''' Loads by ID. Set ID first.
    ''' </summary>
    Public Overrides Function Load() As Boolean
        Dim myCommand As New SqlClient.SqlCommand(TableName & "_Load", DBWork)
        myCommand.CommandType = CommandType.StoredProcedure
        myCommand.Parameters.AddWithValue("@mvarID", ID)
        Return GetObject(myCommand)
    End Function

    ''' <summary>
    ''' Loads the group whose code is Ma. Set Ma first; with no such group ID stays as it was.
    ''' </summary>
    Public Function LoadByMa() As Boolean
        Try
            Dim myCommand As New SqlClient.SqlCommand(TableName & "_Load_ByMa", DBWork)
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarMa", Ma)
            Return GetObject(myCommand)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ID 0 inserts (the new ID comes back in @mvarID), any other ID updates; the note is written
    ''' with the code and the name.
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Try
            Dim myCommand As New SqlClient.SqlCommand
            If ID = 0 Then
                myCommand.CommandText = TableName & "_Insert"
                myCommand.Parameters.AddWithValue("@mvarID", ID)
                myCommand.Parameters("@mvarID").Direction = ParameterDirection.Output
            Else
                myCommand.CommandText = TableName & "_Update"
                myCommand.Parameters.AddWithValue("@mvarID", ID)
            End If
            myCommand.Connection = DBWork
            myCommand.CommandType = CommandType.StoredProcedure
            myCommand.Parameters.AddWithValue("@mvarParent", Parent)
            myCommand.Parameters.AddWithValue("@mvarMa", Ma)
            myCommand.Parameters.AddWithValue("@mvarTen", Ten)
            myCommand.Parameters.AddWithValue("@mvarGhiChu", mvarGhiChu)
            myCommand.ExecuteNonQuery()
            If ID = 0 Then ID = myCommand.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends a row (code, name) to a ListView, or rewrites the given ListViewItem; Tag holds the
    ''' group. A one-column list shows the name only.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As Object) As Boolean
        Try
            Dim Lvi As ListViewItem
            If TypeOf Lv Is ListView Then
                Lvi = CType(Lv, ListView).Items.Add("")
                For i As Integer = 1 To CType(Lv, ListView).Columns.Count
                    Lvi.SubItems.Add("")
                Next
            Else
                Lvi = CType(Lv, ListViewItem)
            End If
            If Lvi.ListView.Columns.Count = 1 Then
                Lvi.Text = Ten
            Else
                Lvi.Text = Ma
                Lvi.SubItems(1).Text = Ten
            End If
            Lvi.Tag = Me
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
End Class
