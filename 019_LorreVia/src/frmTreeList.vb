' Shows a hierarchical catalogue as a tree of top-level entries beside a list of the selected
' entry's children, and lets the user add, edit, copy, delete and pick entries. PrepareControls
' must run before the tree is used: it fills the tree and, when ColNhomHang is unset, picks the
' fallback collection that every handler reads. All work on entries is late bound through the
' collection and its objects (Parent, Ten, ShowToListView, Show, Save, Copy, Delete). Rows whose
' Tag is a String take the add path, and other rows are edited in place. The add, copy, delete and
' OK handlers each build a fresh collection of the shown collection's runtime type, and OK leaves
' the picked objects in ColSelected.
Imports vb = Microsoft.VisualBasic
Partial Friend Class frmTreeList
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        mCount = mCount + 1
    End Sub

    Public Shared mCount As Integer

    Private mvarColPhanLoaiSanPham As BLColPhanLoaiSanPham
    Public Property ColPhanLoaiSanPham() As BLColPhanLoaiSanPham
        Get
            Return mvarColPhanLoaiSanPham
        End Get
        Set(ByVal Value As BLColPhanLoaiSanPham)
            mvarColPhanLoaiSanPham = Value
        End Set
    End Property

    ''' <summary>
    ''' Filled only by mnuOK_Click, as a collection of the same runtime type as the shown one.
    ''' </summary>
    Public ReadOnly Property ColSelected() As Object
        Get
            Return (mvarColSelected)
        End Get
    End Property
    ''' <summary>
    ''' The catalogue shown: the group collection or, late bound, the account, quality class or
    ''' reserve time collection its caller set (they share the tree members).
    ''' </summary>
    Private mvarColNhomHang, mvarColSelected As Object
    ''' <summary>
    ''' Fallback sources: PrepareControls uses these only when ColNhomHang was never set.
    ''' </summary>
    Friend ColThoiGianDuTruVatTu As BLColThoiGianDuTruVatTu
    Friend ColHeThongTaiKhoan As BLColHeThongTaiKhoan
    Public Property ColNhomHang() As BLColNhomHang
        Get
            Return (mvarColNhomHang)
        End Get
        Set(ByVal Value As BLColNhomHang)
            mvarColNhomHang = Value
        End Set
    End Property

    ''' <summary>
    ''' Splits the list width 30/60 between the code and name columns. For example, a width of 400
    ''' gives columns of 120 and 240. On an exception it shows the message and returns the Boolean
    ''' default, False.
    ''' </summary>
    Friend Function CreateHeaderListview() As Boolean
        Dim mWidth As Integer = Me.lvListview.Width
        ' The columns below show only in the Details view.
        Me.lvListview.View = View.Details
        Try
            Me.lvListview.Columns.Add("Mã", CInt(3 * (mWidth / 10)), HorizontalAlignment.Left)
            Me.lvListview.Columns.Add("Tên", CInt(6 * (mWidth / 10)), HorizontalAlignment.Left)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Demo Base Class", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Adds one child node per entry of mColAll under nod, with no Parent filter. It does nothing
    ''' and returns False when nod is Nothing.
    ''' </summary>
    Private Function ShowAllChildOfNode(ByRef nod As TreeNode, ByRef mColAll As BLColNhomHang) As Boolean
        If Not nod Is Nothing Then
            Try
                For Each cls As BLNhomHang In mColAll
                    Dim mNode As New TreeNode
                    mNode.Text = cls.Ten
                    mNode.Tag = cls


                    nod.Nodes.Add(mNode)

                Next
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Function
    ''' <summary>
    ''' Serves double-click, Add and Edit. A String-tagged row means add, and any other row means
    ''' edit. The sender test stops Edit from adding and Add from editing.
    ''' </summary>
    Public Sub lvListview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.DoubleClick, mnuAddObject.Click, mnuEditObject.Click
        Try
            If lvListview.SelectedItems.Count = 0 Then
                Return ' selected is null 
            End If
            Dim mTag As Object = lvListview.SelectedItems(0).Tag
            If TypeOf mTag Is String Then
                ' thêm nhóm hàng loại 1.
                If sender Is mnuEditObject Then Exit Sub
                ' The new entries get the selected tree node's object as their parent. They are
                ' also appended to the main collection, so later tree selections see them.
                Dim mCol As Object = Me.CreateInputNhomHang(tvTree.SelectedNode.Tag, mvarColNhomHang)
                If Not mCol Is Nothing Then
                    For Each c As Object In mCol
                        c.ShowToListView(lvListview)
                    Next
                End If


            Else
                ' muc nay la sua chua
                If sender Is mnuAddObject Then Exit Sub
                Dim c As Object = lvListview.SelectedItems(0).Tag
                ' Show is the entry's own edit dialog. The row is redrawn at its own index only
                ' when both the dialog and Save return True.
                If c.Show(c.Title) Then


                    If c.Save Then

                        c.ShowToListView(lvListview, lvListview.SelectedItems(0).Index)

                    End If
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' FindAllChildOfObject and ShowAllChildOfNode here are the collection's own late-bound
    ''' methods, not this form's private function. The list is cleared first, so it holds only the
    ''' new node's children. The node's IsExpanded state is passed along.
    ''' </summary>
    Private Sub tvTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTree.AfterSelect
        Try
            Dim nod As TreeNode = tvTree.SelectedNode
            If Not nod Is Nothing Then
                ' may be have a col
                Dim mColCur As Object = mvarColNhomHang.FindAllChildOfObject(nod.Tag)
                If Not mColCur Is Nothing Then
                    Me.lvListview.Items.Clear()
                    mColCur.ShowToListView(lvListview, True)
                    mColCur.ShowAllChildOfNode(nod, nod.IsExpanded)

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub mnuDeleteObject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteObject.Click
        Try
            If lvListview.SelectedItems.Count = 0 Then Exit Sub
            If TypeOf lvListview.SelectedItems(0).Tag Is String Then Exit Sub
            ' A new collection of the same runtime type holds just the selected objects, so Delete
            ' is called on them alone. The type needs a parameterless constructor for
            ' Activator.CreateInstance.
            Dim Col As Object = Activator.CreateInstance(mvarColNhomHang.GetType)
            Dim i As Integer
            ' i walks SelectedItems in step with the For Each. With three rows selected, it reads
            ' indexes 0, 1 and 2, so each row's Tag is added once.
            For Each a As ListViewItem In lvListview.SelectedItems
                Col.Add(lvListview.SelectedItems(i).Tag)
                i += 1
            Next
            Col.Delete()
            Col = Nothing


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Try
            If lvListview.SelectedItems.Count = 0 Then Exit Sub
            Dim mTag As Object = lvListview.SelectedItems(0).Tag
            If TypeOf mTag Is String Then Exit Sub
            Dim Col As Object = Activator.CreateInstance(mvarColNhomHang.GetType)
            Dim i As Integer
            ' copy, with the ID reset
            For Each a As ListViewItem In lvListview.SelectedItems
                Dim c As Object = lvListview.SelectedItems(i).Tag.Copy
                ' A copy of the row's object, with ID 0, is saved, so the row keeps its own. Only
                ' copies whose Save returns True are listed again.
                If c.Save Then
                    Col.Add(c)
                End If

                i += 1
            Next
            ' The list is not cleared first, so the saved copies are shown with False alongside
            ' the rows already listed.
            Col.ShowToListView(lvListview, False)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Demo Base Class", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tvTree_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvTree.BeforeCollapse
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Demo Base Class", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Builds an empty collection of the shown type that shares its DBWork. UserCustomData is set
    ''' before InputData, which gathers the new entries under mObjParent. Each gathered entry is
    ''' also added to mColAdd when one is given. On an exception it returns Nothing, which the
    ''' caller checks.
    ''' </summary>
    Private Function CreateInputNhomHang(ByRef mObjParent As Object, Optional ByRef mColAdd As Object = Nothing) As Object

        Try
            Dim col As Object = Activator.CreateInstance(mvarColNhomHang.GetType)
            col.DBWork = mvarColNhomHang.DBWork
            col.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.UserCustomData
            col.InputData(col.Title, "", "", mObjParent)
            If Not mColAdd Is Nothing Then
                For Each c As Object In col
                    mColAdd.Add(c)
                    c = Nothing
                Next
            End If
            Return col
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Demo Base Class", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Collects the entries of mColFind whose Parent equals mObjFind.ID and adds a node for each
    ''' under nod. For example, entries with Parent 5 are listed under the node of the entry with ID
    ''' 5. Names are trimmed for display.
    ''' </summary>
    Private Function FindAndShowChildOfObject(ByRef mObjFind As BLNhomHang, ByRef mColFind As BLColNhomHang, ByRef nod As TreeNode, Optional ByVal bExpand As Boolean = True) As BLColNhomHang
        Try
            Dim mCol As New BLColNhomHang
            For Each c As BLNhomHang In mColFind
                If c.Parent = mObjFind.ID Then
                    ' add
                    mCol.Add(c)
                    Dim mNode As New TreeNode
                    mNode.Text = c.Ten.Trim
                    mNode.Tag = c
                    nod.Nodes.Add(mNode)
                    If bExpand Then
                        nod.Expand()
                    End If
                End If
            Next
            Return mCol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' With bFistOnly True, the loop stops after the first top-level entry, so the tree starts with
    ''' a single root. False adds every root.
    ''' </summary>
    Friend Function PrepareControls(Optional ByVal bFistOnly As Boolean = True) As Boolean

        Try
            Me.tvTree.Nodes.Clear()
            ' The first non-Nothing wins: accounts, then reserve times, then product classes. A
            ' ColNhomHang that was already set is kept.
            If mvarColNhomHang Is Nothing Then mvarColNhomHang = If(CObj(ColHeThongTaiKhoan), If(CObj(ColThoiGianDuTruVatTu), mvarColPhanLoaiSanPham))
            ' find the First object
            For Each c As Object In mvarColNhomHang
                ' Parent 0 marks a top-level entry.
                If c.Parent = 0 Then
                    Dim nodTop As New TreeNode
                    nodTop.Tag = c
                    nodTop.Text = c.Ten
                    ' show
                    tvTree.Nodes.Add(nodTop)
                    If bFistOnly Then Exit For
                End If

            Next
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub mnuOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOK.Click
        Try
            ' The collection is replaced before the count check. With nothing selected,
            ' ColSelected is empty, DialogResult stays unset and the form stays open.
            mvarColSelected = Activator.CreateInstance(mvarColNhomHang.GetType)
            If lvListview.SelectedItems.Count = 0 Then Exit Sub
            ' For a String-tagged row, ColSelected stays empty but OK is still returned.
            If Not TypeOf lvListview.SelectedItems(0).Tag Is String Then
                Dim i As Integer
                For Each a As ListViewItem In lvListview.SelectedItems
                    mvarColSelected.Add(lvListview.SelectedItems(i).Tag)
                    i += 1
                Next
            End If
            ' MsgBoxResult.Ok and DialogResult.OK share the value 1. Setting DialogResult closes a
            ' form shown with ShowDialog.
            Me.DialogResult = vb.MsgBoxResult.Ok
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mConts.sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCancel.Click
        ' Leaves ColSelected as the last OK left it, or Nothing if OK never ran.
        Me.DialogResult = vb.MsgBoxResult.Cancel
    End Sub
End Class
