''' <summary>
''' The goods groups (DMUC_CHNhomHang_Cls), keyed by count. LoadAll reads TableName &amp; "_Load_All"
''' (columns 0 ID, 1 Parent, 2 Ma, 3 Ten, 4 GhiChu); the tree functions follow Parent (0 = top).
''' </summary>
Public Class DMUC_CHNhomHang_Coll
    Inherits BLData60.BNHBaseDataClass
    Implements IEnumerable

    Private mCol As New SortedList

    Public Sub New()
        MyBase.New()
        TableName = "DMUC_CHNhomHang"
    End Sub

    Public Sub New(ByVal TableName As String)
        MyBase.New()
        Me.TableName = TableName
    End Sub

    Public Sub Add(ByRef mObj As DMUC_CHNhomHang_Cls)
        Try
            mCol.Add(If(mCol.Count = 0, 0, CInt(mCol.GetKey(mCol.Count - 1)) + 1), mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As DMUC_CHNhomHang_Cls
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
        Return mCol.Values.GetEnumerator
    End Function

    ''' <summary>
    ''' Removes the given group wherever it stands in the list (a key is also accepted).
    ''' </summary>
    Public Sub Remove(ByRef mObj As Object)
        Dim i As Integer = mCol.IndexOfValue(mObj)
        If i >= 0 Then
            mCol.RemoveAt(i)
        ElseIf TypeOf mObj Is Integer AndAlso mCol.ContainsKey(mObj) Then
            mCol.Remove(mObj)
        End If
    End Sub

    Public Sub RemoveAll()
        mCol.Clear()
    End Sub

    ''' <summary>
    ''' Reads every group on DBWork and appends them; the groups get this list's settings. prg, when
    ''' given, is a progress bar (late bound: Maximum, Value) moved on per group.
    ''' </summary>
    Public Function LoadAll(Optional ByRef prg As Object = Nothing) As Boolean
        Try
            Dim myCommand As New SqlClient.SqlCommand(TableName & "_Load_All", DBWork)
            myCommand.CommandType = CommandType.StoredProcedure
            Dim myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader
            Dim colValues As New ArrayList
            While myReader.Read
                Dim vRow(myReader.FieldCount - 1) As Object
                myReader.GetValues(vRow)
                colValues.Add(vRow)
            End While
            myReader.Close()
            If Not prg Is Nothing Then prg.Maximum = colValues.Count
            For Each vRow() As Object In colValues
                Dim mObj As New DMUC_CHNhomHang_Cls(TableName)
                mObj.DBWork = DBWork
                mObj.ACCWork = ACCWork
                mObj.DataIOMethod = DataIOMethod
                mObj.Title = Title
                mObj.ID = vRow(0)
                mObj.Parent = vRow(1)
                mObj.Ma = vRow(2).ToString
                mObj.Ten = vRow(3).ToString
                mObj.GhiChu = vRow(4).ToString
                Add(mObj)
                If Not prg Is Nothing Then prg.Value += 1
            Next
            If Not prg Is Nothing Then prg.Value = 0
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Every group below mObjFind (children, their children, ...), sharing the same objects.
    ''' </summary>
    Public Function FindAllChildOfObject(ByRef mObjFind As DMUC_CHNhomHang_Cls) As DMUC_CHNhomHang_Coll
        Dim mColFind As New DMUC_CHNhomHang_Coll(TableName)
        Try
            For Each mObj As DMUC_CHNhomHang_Cls In mCol.Values
                If mObj.Parent = mObjFind.ID Then
                    mColFind.Add(mObj)
                    For Each mCon As DMUC_CHNhomHang_Cls In FindAllChildOfObject(mObj)
                        mColFind.Add(mCon)
                    Next
                End If
            Next
            Return mColFind
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Adds a node for each top-level group (Parent 0) to the tree; Tag holds the group.
    ''' </summary>
    Public Function ShowFirstObjectToTreeview(ByRef tv As TreeView) As Boolean
        Try
            For Each mObj As DMUC_CHNhomHang_Cls In mCol.Values
                If mObj.Parent = 0 Then tv.Nodes.Add(TaoNode(mObj))
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Adds a node under nod for each direct child of mObjFind and returns the last child added
    ''' (Nothing when there is none); nod is expanded when bExpand. sMa names the caller's screen and
    ''' does not change the result.
    ''' </summary>
    Public Function FindAndShowChildOfObject(ByRef mObjFind As Object, ByRef nod As TreeNode, ByVal sMa As String, Optional ByVal bExpand As Boolean = True) As DMUC_CHNhomHang_Cls
        Dim mObjCon As DMUC_CHNhomHang_Cls = Nothing
        Try
            For Each mObj As DMUC_CHNhomHang_Cls In mCol.Values
                If mObj.Parent = mObjFind.ID Then
                    nod.Nodes.Add(TaoNode(mObj))
                    mObjCon = mObj
                End If
            Next
            If bExpand AndAlso nod.Nodes.Count > 0 Then nod.Expand()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return mObjCon
    End Function

    Public Function FindAndShowChildOfObject(ByRef mObjFind As Object, ByRef nod As TreeNode, ByVal bExpand As Boolean) As DMUC_CHNhomHang_Cls
        Return FindAndShowChildOfObject(mObjFind, nod, "", bExpand)
    End Function

    ''' <summary>
    ''' Adds every group of this list under nod (the list holds that node's children).
    ''' </summary>
    Public Function ShowAllChildOfNode(ByRef nod As TreeNode) As Boolean
        If nod Is Nothing Then Return False
        Try
            For Each mObj As DMUC_CHNhomHang_Cls In mCol.Values
                nod.Nodes.Add(TaoNode(mObj))
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function TaoNode(ByVal mObj As DMUC_CHNhomHang_Cls) As TreeNode
        TaoNode = New TreeNode(mObj.Ten.Trim)
        TaoNode.Tag = mObj
    End Function
End Class
