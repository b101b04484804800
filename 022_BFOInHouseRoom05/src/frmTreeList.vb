' A form that shows a tree of goods groups beside a list of the goods in the selected group, and
' lets the user add, edit and delete groups and add, copy and edit goods. Tree nodes carry a
' DMUC_CHNhomHang_Cls in their Tag. List rows carry either a BLVatTu1 or a String, and the
' handlers branch on which one it is. Before the handlers run, the caller must set DBW,
' mObjUserLogIn and mColHangBan; mColAllNhom is the shared group list that the add and delete
' handlers change and that tree selection reads. Each handler first checks the user's rights, then
' goes through the business object's Show and Save, and refreshes the tree or list only when these
' succeed; any exception is shown in a message box.
Imports System.Globalization
Imports System.Threading
Imports System.Data.SqlClient
Imports BNH_SECURYTY05
Imports BLKVatTu60

Public Class frmTreeList
    ''' <summary>
    ''' Shared across all instances and increased once per constructed form; no shown code ever
    ''' lowers it.
    ''' </summary>
    Public Shared mCount As Integer
    Public mObjUserLogIn As BSNguoiDung
    ''' <summary>
    ''' Every group known to the form: new groups are appended here, deleted groups are removed, and
    ''' tree selection searches it for a node's child groups.
    ''' </summary>
    Public mColAllNhom As New DMUC_CHNhomHang_Coll(TABLE_NhomHang)
    ''' <summary>
    ''' Goods shown in the list, filtered by the selected group. The copy handler allows for it
    ''' being Nothing, but the other handlers use it as given.
    ''' </summary>
    Public mColHangBan As BLKVatTu60.BLColVatTu1
    ''' <summary>
    ''' Connection given to every collection and object this form creates before they read or save.
    ''' </summary>
    Public DBW As SqlConnection
    Public sPreferredUICulture As String
    Public Sub New()
        ' The language is read and applied before InitializeComponent, so the designer resources
        ' load in that UI culture. If the culture name is not valid, CultureInfo throws and the
        ' invariant culture is used instead.
        mSubFunction.ReadRegistryKeyLangauge()
        sPreferredUICulture = mLib.sPreferredUICulture
        Try
            Thread.CurrentThread.CurrentUICulture = New CultureInfo(sPreferredUICulture)
        Catch
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("", False)
        End Try
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        mCount += 1

    End Sub

    ''' <summary>
    ''' Splits the list's current width into tenths for four columns in the ratio 2:4:3:1. For a
    ''' width of 500 the columns are 100, 200, 150 and 50. Returns True on success. On an error it
    ''' shows a message and returns the default False.
    ''' </summary>
    Friend Function CreateHeaderListview() As Boolean
        Dim mListviewWidth As Integer
        mListviewWidth = Me.lvListview.Width
        Me.lvListview.View = View.Details
        Me.lvListview.Columns.Clear()
        Try
            Me.lvListview.Columns.Add("Mã", 2 * CInt(mListviewWidth / 10), HorizontalAlignment.Left)
            Me.lvListview.Columns.Add("Tên", 4 * CInt(mListviewWidth / 10), HorizontalAlignment.Left)
            Me.lvListview.Columns.Add("Quy cách", 3 * CInt(mListviewWidth / 10), HorizontalAlignment.Left)
            Me.lvListview.Columns.Add("Đơn vị tính", 1 * CInt(mListviewWidth / 10), HorizontalAlignment.Left)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Opens input for new child groups under mObjParent and returns the groups entered. When
    ''' mColAdd is given, each new group is also appended to it. After an error it returns Nothing.
    ''' </summary>
    Public Function CreateInputNhomHang(ByRef mObjParent As BLKVatTu60.DMUC_CHNhomHang_Cls, _
     Optional ByRef mColAdd As DMUC_CHNhomHang_Coll = Nothing) As DMUC_CHNhomHang_Coll
        Try

            Dim mCol As New DMUC_CHNhomHang_Coll
            mCol = New DMUC_CHNhomHang_Coll(TABLE_NhomHang)
            mCol.DBWork = DBW
            mCol.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNH_IO_QueryData
            DMUC_CHNhomHang_Ctrl.InputData(DBW, mObjParent, mCol, "", True)
            Dim mObj As DMUC_CHNhomHang_Cls
            If mColAdd IsNot Nothing Then
                For Each mObj In mCol
                    mColAdd.Add(mObj)
                    ' This only clears the loop variable; the object stays in both collections.
                    mObj = Nothing
                Next
            End If
            Return mCol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' The selected node's group becomes the parent. The new groups go into mColAllNhom and are
    ''' shown under the node, and the node is expanded only if that display succeeds.
    ''' </summary>
    Public Sub mnuGroupAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGroupAdd.Click
        Try
            If Me.tvTree.SelectedNode Is Nothing Then Exit Sub
            Dim mObj As DMUC_CHNhomHang_Cls = Me.tvTree.SelectedNode.Tag
            Dim mCol As DMUC_CHNhomHang_Coll = CreateInputNhomHang(mObj, mColAllNhom)
            If Not mCol Is Nothing AndAlso mCol.Count > 0 Then
                If mCol.ShowAllChildOfNode(Me.tvTree.SelectedNode) Then
                    Me.tvTree.SelectedNode.Expand()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Needs the delete right and a confirmation whose default button is Cancel. The order is: all
    ''' descendant groups, then the goods of the selected group, then the group itself.
    ''' </summary>
    Public Sub mnuGroupDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGroupDelete.Click
        Try
            If Me.tvTree.SelectedNode Is Nothing Then Exit Sub
            If Me.mObjUserLogIn.CheckRight(BNH_SECURYTY05.BSEnumAction.admin_C1_delete, True) = False Then Exit Sub
            Dim mObjCurrent As DMUC_CHNhomHang_Cls = Me.tvTree.SelectedNode.Tag
            If MessageBox.Show("Xoá nhóm và tất cả các nhóm con, các hàng hoá  của nhóm này?" + vbCr + vbCr + "Nếu xoá, sẽ không có cách nào khôi phục lại được!", "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Sub
            Dim mColDel As DMUC_CHNhomHang_Coll = Me.mColAllNhom.FindAllChildOfObject(mObjCurrent)
            Dim Obj As Object
            ' Each descendant is deleted and also removed from mColAllNhom, so the in-memory list
            ' no longer holds deleted groups.
            For Each mObjdel As BLData60.BLMaTenParent In mColDel
                mObjdel.Delete()
                Obj = mObjdel
                Me.mColAllNhom.Remove(Obj)
                mObjdel = Obj
            Next
            Dim mColHangHoa As BLKVatTu60.BLColVatTu1
            ' Goods are looked up for the selected group only, and each one is removed from
            ' mColHangBan so the list does not show it again.
            mColHangHoa = BLKVatTu60.BLColVatTu1.FindAllObjOfNhomHang(mObjCurrent, Me.mColHangBan)
            If mColHangHoa IsNot Nothing Then
                lvListview.Items.Clear()
                For Each mObjdel As BLKVatTu60.BLVatTu1 In mColHangHoa
                    mObjdel.Delete()
                    Me.mColHangBan.Remove(mObjdel)
                Next
            End If
            ' The tree node is removed only if the delete succeeds, but the group is dropped from
            ' mColAllNhom in both cases.
            If mObjCurrent.Delete Then
                Me.tvTree.Nodes.Remove(Me.tvTree.SelectedNode)
            End If
            Me.mColAllNhom.Remove(mObjCurrent)
            mColHangHoa = Nothing
            mColDel = Nothing
            mObjCurrent = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Needs the edit right. The node text changes only if the dialog is confirmed and the save
    ''' succeeds, and it uses the trimmed name.
    ''' </summary>
    Public Sub mnuGroupEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGroupEdit.Click
        Try
            If Me.tvTree.SelectedNode Is Nothing Then Exit Sub
            If Me.mObjUserLogIn.CheckRight(BNH_SECURYTY05.BSEnumAction.admin_C1_edit, True) = False Then Exit Sub
            Dim mObj As BLData60.BLMaTenParent
            mObj = Me.tvTree.SelectedNode.Tag
            If mObj.Show("Cập nhật nhóm") Then
                If mObj.Save Then
                    Me.tvTree.SelectedNode.Text = mObj.Ten.Trim
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmTreeList_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

    End Sub

    Private Sub tvTree_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvTree.BeforeCollapse

    End Sub

    ''' <summary>
    ''' Does the same group cascade as the delete menu, but with no rights check and without
    ''' touching the goods. Every path returns the default False.
    ''' </summary>
    Private Function DeleteMaTenParentOnTreeview() As Boolean
        Try
            If Me.tvTree.SelectedNode Is Nothing Then Exit Function
            Dim mObjCurrent As DMUC_CHNhomHang_Cls = Me.tvTree.SelectedNode.Tag
            If MessageBox.Show("Xoá đối tượng này và tất cả các đối tượng con của nó?" + vbCr + vbCr + "Nếu xoá, sẽ không có cách nào khôi phục lại được!", "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then Exit Function
            Dim mColDel As DMUC_CHNhomHang_Coll = Me.mColAllNhom.FindAllChildOfObject(mObjCurrent)
            Dim Obj As Object
            For Each mObjdel As BLData60.BLMaTenParent In mColDel
                mObjdel.Delete()
                Obj = mObjdel
                Me.mColAllNhom.Remove(Obj)
                mObjdel = Obj
            Next
            If mObjCurrent.Delete Then
                Me.tvTree.Nodes.Remove(Me.tvTree.SelectedNode)
            End If
            Me.mColAllNhom.Remove(mObjCurrent)
            ' Empties the temporary collection of descendants after they have been deleted.
            mColDel.RemoveAll()
            mColDel = Nothing
            mObjCurrent = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Shows the selected group's goods and loads its child groups on demand.
    ''' </summary>
    Private Sub tvTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTree.AfterSelect
        Try
            Dim node As TreeNode
            node = Me.tvTree.SelectedNode
            If node Is Nothing Then Exit Sub
            Dim mColSub As BLKVatTu60.BLColVatTu1 = BLKVatTu60.BLColVatTu1.FindAllObjOfNhomHang(node.Tag, Me.mColHangBan)
            ' The list is replaced only when the lookup returns a collection; otherwise the
            ' previous rows stay.
            If Not mColSub Is Nothing Then
                lvListview.Items.Clear()
                mColSub.ShowToListView(Me.lvListview, True, "")
            End If
            Dim mObjParentNhom As BLKVatTu60.DMUC_CHNhomHang_Cls
            ' Children are loaded only while the node is collapsed. Nodes that are already
            ' expanded are left as they are.
            If node.IsExpanded = False Then
                mObjParentNhom = Me.mColAllNhom.FindAndShowChildOfObject(node.Tag, node, "MNB", True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Columns are sized from the list's width at load time and are not resized later.
    ''' </summary>
    Private Sub frmTreeList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CreateHeaderListview()
    End Sub

    ''' <summary>
    ''' Opens goods input into a new collection, with Nhom as the default group. nPhanLoai is passed
    ''' as its default of 0. Items are appended to mColAdd only when InputData returns True. The new
    ''' collection is returned even when it is False, and Nothing is returned after an error.
    ''' </summary>
    Public Function CreateInputVatTu1(Optional ByRef mColAdd As BLKVatTu60.BLColVatTu1 = Nothing, Optional ByVal Nhom As BLKVatTu60.DMUC_CHNhomHang_Cls = Nothing) As BLKVatTu60.BLColVatTu1
        Try
            Dim nPhanLoai As Int32
            Dim mCol As New BLKVatTu60.BLColVatTu1(TABLE_HangHoaDichVu)
            mCol.DBWork = DBW
            mCol.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNH_IO_QueryData
            If mCol.InputData(nPhanLoai, Nhom, mCol.Title, "", "") Then
                Dim mObj As BLKVatTu60.BLVatTu1
                If mColAdd IsNot Nothing Then
                    For Each mObj In mCol
                        mColAdd.Add(mObj)
                        mObj = Nothing
                    Next
                End If
            End If
            Return mCol
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Needs the "new" right. The new goods are added to mColHangBan and shown in the list with
    ''' False, where tree selection passes True after clearing.
    ''' </summary>
    Public Sub mnuAddObject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddObject.Click
        Try
            If Me.tvTree.SelectedNode Is Nothing Then Exit Sub
            If Me.mObjUserLogIn.CheckRight(BNH_SECURYTY05.BSEnumAction.admin_C2_new, True) = False Then Exit Sub
            Dim mObjNhom As BLKVatTu60.DMUC_CHNhomHang_Cls = Me.tvTree.SelectedNode.Tag
            Dim mColAdd As BLKVatTu60.BLColVatTu1 = CreateInputVatTu1(Me.mColHangBan, mObjNhom)
            If mColAdd IsNot Nothing AndAlso mColAdd.Count > 0 Then
                mColAdd.ShowToListView(Me.lvListview, False, "")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Try
            If Me.lvListview.SelectedItems.Count = 0 Then Exit Sub
            If Me.mObjUserLogIn.CheckRight(BNH_SECURYTY05.BSEnumAction.admin_C2_new, True) = False Then Exit Sub
            ' A String tag on the first selected row marks a row that is not goods, and the copy
            ' stops there.
            If TypeOf Me.lvListview.SelectedItems.Item(0).Tag Is String Then
                Exit Sub
            Else
                Dim mCol As New BLKVatTu60.BLColVatTu1
                Dim I As Integer
                Dim mObjItem As ListViewItem
                Dim mObj As BLKVatTu60.BLVatTu1

                ' The loop reads rows through the counter I, which advances in step with the
                ' enumeration, so each pass handles the same selected row.
                For Each mObjItem In Me.lvListview.SelectedItems
                    ' The copy is a new object read from the selected goods' row, with ID 0 and no
                    ' GUID, so saving inserts a new row and the listed original keeps its own.
                    mObj = New BLKVatTu60.BLVatTu1(Me.lvListview.SelectedItems.Item(I).Tag.TableName)
                    mObj.DBWork = DBW
                    mObj.ID = Me.lvListview.SelectedItems.Item(I).Tag.ID
                    mObj.Load()
                    mObj.ID = 0
                    mObj.GUID = Guid.Empty
                    ' Only copies that save successfully join mColHangBan. Every copy is still
                    ' added to the collection that is shown in the list.
                    If mObj.Save Then
                        If Me.mColHangBan IsNot Nothing Then Me.mColHangBan.Add(mObj)
                    End If
                    mCol.Add(mObj)
                    I += 1
                Next
                mCol.ShowToListView(Me.lvListview, False, "")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub mnuDeleteObject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteObject.Click
    End Sub

    ''' <summary>
    ''' Double-click and the Edit menu share this handler.
    ''' </summary>
    Public Sub lvListview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.DoubleClick, mnuEditObject.Click
        Try
            If Me.lvListview.SelectedItems.Count = 0 Then Exit Sub
            If Me.mObjUserLogIn.CheckRight(BNH_SECURYTY05.BSEnumAction.admin_C2_edit, True) = False Then Exit Sub
            ' A String row is a placeholder. Double-clicking it adds new goods to the selected
            ' group and needs the "new" right as well. The Edit menu ignores it.
            If TypeOf Me.lvListview.SelectedItems.Item(0).Tag Is String Then
                If sender Is Me.mnuEditObject Then Exit Sub
                If Me.mObjUserLogIn.CheckRight(BNH_SECURYTY05.BSEnumAction.admin_C2_new, True) = False Then Exit Sub
                ' Reads the selected tree node's Tag. If no node is selected the exception goes to
                ' the message box.
                Dim mColAdd As BLKVatTu60.BLColVatTu1 = CreateInputVatTu1(Me.mColHangBan, Me.tvTree.SelectedNode.Tag)
                If Not mColAdd Is Nothing AndAlso mColAdd.Count > 0 Then
                    Dim mObj As BLKVatTu60.BLVatTu1
                    For Each mObj In mColAdd
                        mObj.ShowToListView(Me.lvListview)
                    Next
                End If
            Else
                If Me.mObjUserLogIn.CheckRight(BNH_SECURYTY05.BSEnumAction.admin_C2_edit, True) = False Then Exit Sub
                Dim mObj As BLKVatTu60.BLVatTu1 = Me.lvListview.SelectedItems.Item(0).Tag
                ' Edits the goods in place. After a successful save the row at the same index is
                ' redrawn.
                If mObj.Show(mObj.NhomHang, "Cập nhật hàng hoá", "", "") Then
                    If mObj.Save Then
                        mObj.ShowToListView(Me.lvListview, Me.lvListview.SelectedItems.Item(0).Index)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Menu", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Setting DialogResult closes the form when it is shown modally, and the caller receives
        ' OK.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lvListview_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.SelectedIndexChanged

    End Sub

End Class
