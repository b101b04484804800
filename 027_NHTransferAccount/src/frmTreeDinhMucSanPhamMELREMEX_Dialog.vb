' Shows a tree of goods groups and goods and, for the selected goods item, lists its MELREMEX
' product norms in the list view, where they can be added, edited, deleted and sorted. Selecting a
' group node fills in its child groups and goods from the shared lists in mConts. Selecting a
' goods node loads that item's norms through LoadByParent on the SQLOpen connection. Adding goes
' through CreateInputDinhMuc and editing through each norm's own Show dialog. Deleting goes
' through DeleteDinhMucSanPham, which writes an action log entry for each removed norm. SQLOpen
' and mObjUserLogin are public fields the caller sets; the loads, input dialogs and logging here
' read them.
#Region "Imports"
Imports BLKVatTu60
Imports BLData60
Imports MELREMEX.Coms

Imports BSHotelSercurity
Imports BNH_SECURYTY05
#End Region

Public Class frmTreeDinhMucSanPhamMELREMEX_Dialog
    ''' <summary>
    ''' Shared across all instances; each constructor call adds one to it, and nothing here
    ''' decrements it.
    ''' </summary>
    Public Shared mCount As Integer
    ''' <summary>
    ''' Connection handed to each norm collection and log record through DBWork; it is set by the
    ''' caller and never opened here.
    ''' </summary>
    Public SQLOpen As SqlClient.SqlConnection
    ''' <summary>
    ''' Logged-in user passed to the input and edit dialogs and recorded as Parent of each delete
    ''' log entry.
    ''' </summary>
    Public mObjUserLogin As BSNguoiDung
    Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        mCount += 1
    End Sub 'New

    ''' <summary>
    ''' Builds four Details-view columns sized as fixed tenths of the list width at call time: 2, 4,
    ''' 1 and 2 tenths, leaving one tenth unused. With a width of 500 the columns get 100, 200, 50
    ''' and 100 pixels. Returns True on success, or the default False after the error is shown.
    ''' </summary>
    Friend Function CreateHeaderListview() As Boolean
        Dim nWidth As Integer = lvListview.Width
        lvListview.View = View.Details
        lvListview.Columns.Clear()
        Try


            lvListview.Columns.Add("Mã", CInt(nWidth / 10 * 2), HorizontalAlignment.Left)
            lvListview.Columns.Add("Tên", CInt(nWidth / 10 * 4), HorizontalAlignment.Left)
            lvListview.Columns.Add("Đơn vị", CInt(nWidth / 10 * 1), HorizontalAlignment.Left)
            lvListview.Columns.Add("Số lượng", CInt(nWidth / 10 * 2), HorizontalAlignment.Right)
            CreateHeaderListview = True

        Catch e As Exception
            MessageBox.Show(e.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try

    End Function

    ''' <summary>
    ''' The Try block is empty, so a collapse is never cancelled.
    ''' </summary>
    Private Sub tvTree_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvTree.BeforeCollapse
        Try

        Catch ee As Exception
            MessageBox.Show(ee.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub tvTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTree.AfterSelect
        Try
            Dim nod As System.Windows.Forms.TreeNode = tvTree.SelectedNode
            If nod Is Nothing Then Exit Sub
            ' An already expanded node only refreshes the norm list, and only when it is a goods
            ' item. The title keeps its old text, and group nodes are not refilled.
            If nod.IsExpanded Then
                nod.Expand()
                If TypeOf nod.Tag Is BLVatTu1 Then
                    ShowDinhMucCuaHang(nod.Tag)
                End If
                Exit Sub
            End If

            ' A group node that is not yet expanded first gets its child groups from
            ' mConts.mColAllNhomHang. Its goods are then appended from mConts.mColAllHangHoa.
            If TypeOf nod.Tag Is BLMaTenParent Then
                If Not nod.IsExpanded Then
                    mConts.mColAllNhomHang.FindAndShowChildOfObject(nod.Tag, nod, True)
                End If
                ShowHangHoaCuaNhom(nod, mConts.mColAllHangHoa)
            End If

            ' For a goods node, its norms are loaded by its ID and the list is redrawn. The window
            ' title then shows the item name and the collection Total.
            If TypeOf nod.Tag Is BLVatTu1 Then
                Dim mObj As BLVatTu1 = nod.Tag
                Dim mCol As New BLColDinhMucSanPhamMELREMEX
                mCol.DBWork = SQLOpen
                mCol.LoadByParent(mObj.ID)
                If Not mCol Is Nothing Then
                    lvListview.Items.Clear()
                    mCol.ShowToListView(lvListview)
                    Me.Text = "Quản lý định mức: " & mObj.Ten & " - Cost: " & mCol.Total
                End If
            End If

        Catch ee As Exception
            MessageBox.Show(ee.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Same load as the goods branch of tvTree_AfterSelect, but the window title is not updated.
    ''' </summary>
    Private Function ShowDinhMucCuaHang( _
    ByRef mObj As BLVatTu1) As Boolean


        Try

            Dim mCol As New BLColDinhMucSanPhamMELREMEX
            mCol.DBWork = SQLOpen
            mCol.LoadByParent(mObj.ID)
            If Not mCol Is Nothing Then
                lvListview.Items.Clear()
                mCol.ShowToListView(lvListview)
            End If


        Catch ee As Exception
            MessageBox.Show(ee.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function


    Private Sub frmTreeList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CreateHeaderListview()
    End Sub

    ''' <summary>
    ''' Adds one child node for each goods item whose NhomHang.ID equals the group's ID, with the
    ''' item's Ten as text and the item itself as Tag. For example, a group with ID 7 gets nodes
    ''' only for goods whose NhomHang.ID is 7. nod.Tag must hold a BLMaTenParent, or the cast throws
    ''' into the message box.
    ''' </summary>
    Private Function ShowHangHoaCuaNhom(ByRef nod As TreeNode, ByRef mColAll As BLColVatTu1) As Boolean

        If nod Is Nothing Then Exit Function
        Try
            Dim mParent As BLMaTenParent = nod.Tag
            For Each obj As BLVatTu1 In mColAll
                If obj.NhomHang.ID = mParent.ID Then
                    Dim mN As New TreeNode
                    mN.Text = obj.Ten
                    mN.Tag = obj
                    nod.Nodes.Add(mN)
                End If
            Next


            ShowHangHoaCuaNhom = True

        Catch ee As Exception
            MessageBox.Show(ee.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Only the first selected row's Tag decides what happens. If it is a String, the prompt row
    ''' also used for adding, nothing is deleted. Otherwise each selected row's Tag is collected in
    ''' selection order and passed to DeleteDinhMucSanPham together with the list view, so that
    ''' removed rows leave the display.
    ''' </summary>
    Sub mnuDeleteObject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteObject.Click
        Try
            ''xu ly doi tuong
            If lvListview.SelectedItems.Count = 0 OrElse lvListview.SelectedItems(0) Is Nothing Then Exit Sub
            Dim mTag As Object = lvListview.SelectedItems(0).Tag
            If TypeOf mTag Is String Then
            Else
                Dim mColDel As New BLColDinhMucSanPhamMELREMEX
                Dim lvId As Integer
                Dim mLvItem As ListViewItem
                For Each mLvItem In lvListview.SelectedItems
                    mColDel.Add(lvListview.SelectedItems(lvId).Tag)
                    lvId += 1
                Next

                DeleteDinhMucSanPham(mColDel, , lvListview)
                mColDel = Nothing
                mTag = Nothing

            End If

        Catch ee As Exception
            MessageBox.Show(ee.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

    End Sub
    ''' <summary>
    ''' Asks for confirmation once, with Cancel as the default button; on Cancel it returns False
    ''' and deletes nothing. Each norm whose Delete succeeds is removed from mColEffect when one is
    ''' given, logged, and has its row removed. A failed Delete only unselects its row. mColDel is
    ''' emptied at the end and True is returned, even if some deletes failed.
    ''' </summary>
    Public Function DeleteDinhMucSanPham( _
    ByRef mColDel As BLColDinhMucSanPhamMELREMEX, _
    Optional ByRef mColEffect As BLColDinhMucSanPhamMELREMEX = Nothing, _
    Optional ByRef lvShow As System.Windows.Forms.ListView = Nothing _
    ) As Boolean


        Try
            Dim StrAsk As String = "Xoá định lượng của hàng hoá này?" & vbCrLf & vbCrLf & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            ' Table ID written into each log entry; it is taken from BSEnumConstClientApp and
            ' assigned into the BSHotelSercurity enum type.
            Dim tableid As BSHotelSercurity.BSHotelEnumConst.SystemTableID = BSEnumConstClientApp.SystemTableID.BLKVatTu1
            If MessageBox.Show(StrAsk, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then
                Exit Function
            End If

            For Each obj As BLDinhMucSanPhamMELREMEX In mColDel
                If obj.Delete Then
                    If Not mColEffect Is Nothing Then
                        mColEffect.Remove(obj)
                    End If

                    ' Builds one delete log record for each successful delete, with the current
                    ' user and time, saved on the same connection.
                    Dim mLog As New BSTheoDoiHanhDong
                    mLog.DBWork = Me.SQLOpen
                    mLog.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.NH_DelData
                    mLog.ActionID = BSNHEnumConstantClientApp.ActivityID.NH_HOTEL_DELETE
                    mLog.Parent = mObjUserLogin
                    mLog.NgayThang = Now
                    mLog.TableID = tableid
                    mLog.ObjectID = obj.ID
                    mLog.Save()

                    If Not lvShow Is Nothing Then
                        ' Each pass removes the first still-selected row, and a failed delete unselects
                        ' its row instead, so each pass meets its own row in the order mColDel was filled.
                        lvShow.Items.RemoveAt(lvShow.SelectedItems(0).Index)
                    End If
                ElseIf Not lvShow Is Nothing Then
                    lvShow.SelectedItems(0).Selected = False
                End If
                obj = Nothing
            Next
            mColDel.RemoveAll()
            Return True
        Catch ee As Exception
            MessageBox.Show(ee.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function



    ''' <summary>
    ''' Handles both double-click and the Edit menu, and acts only when a goods node is selected. A
    ''' row tagged with a String opens the add-norm input and appends each new norm as a row; this
    ''' works on double-click only, and the Edit menu ignores such rows. Any other row is edited
    ''' with its own Show dialog against mConts.mColAllNguyenLieu. It is redrawn at its current
    ''' index only if the dialog is confirmed and Save succeeds.
    ''' </summary>
    Sub lvListview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditObject.Click, lvListview.DoubleClick
        Try
            If tvTree.SelectedNode.Tag Is Nothing Then Exit Sub
            If TypeOf tvTree.SelectedNode.Tag Is BLVatTu1 Then
                ''xu ly doi tuong
                If lvListview.SelectedItems.Count = 0 OrElse lvListview.SelectedItems(0) Is Nothing Then Exit Sub
                Dim mTag As Object = lvListview.SelectedItems(0).Tag
                Dim mObjPar As BLVatTu1 = CType(tvTree.SelectedNode.Tag, BLVatTu1)
                If TypeOf mTag Is String Then
                    If sender Is mnuEditObject Then Exit Sub

                    Dim mColInput As BLColDinhMucSanPhamMELREMEX = CreateInputDinhMuc(mObjPar)
                    Dim mObjAdd As BLDinhMucSanPhamMELREMEX
                    If Not mColInput Is Nothing AndAlso mColInput.Count > 0 Then
                        For Each mObjAdd In mColInput
                            mObjAdd.ShowToListView(lvListview)
                        Next
                    End If
                Else
                    Dim mObjEditEffect As BLDinhMucSanPhamMELREMEX = CType(lvListview.SelectedItems(0).Tag, BLDinhMucSanPhamMELREMEX)
                    If mObjEditEffect.Show(mConts.mColAllNguyenLieu, "Cập nhật định mức", mObjUserLogin) Then
                        If mObjEditEffect.Save() Then
                            mObjEditEffect.ShowToListView(lvListview, lvListview.SelectedItems(0).Index)
                        End If
                    End If
                End If
            End If

        Catch ee As Exception
            MessageBox.Show(ee.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Each click sets the clicked column and flips the shared sorter's direction. The flip is
    ''' relative to the previous sort, even when a different column is clicked. On any error the
    ''' cursor is still reset and no message is shown.
    ''' </summary>
    Private Sub lvListview_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvListview.ColumnClick
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Set the column number that is to be sorted and reverse the current sort direction.
            Me.lvwColumnSorter.SortColumn = e.Column
            If (Me.lvwColumnSorter.Order = SortOrder.Ascending) Then
                Me.lvwColumnSorter.Order = SortOrder.Descending
            Else
                Me.lvwColumnSorter.Order = SortOrder.Ascending
            End If
            ' Perform the sort with these new sort options.
            lvListview.ListViewItemSorter = Me.lvwColumnSorter
            lvListview.Sort()
            Me.Cursor = Cursors.Default
        Catch ee As Exception
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' A single sorter is kept for the form's lifetime, so its Order carries over between clicks.
    ''' </summary>
    Dim lvwColumnSorter As New BLData60.ListViewColumnSorter()

    ''' <summary>
    ''' Opens a new-data input for norms under mObjParent, offering mConts.mColAllNguyenLieu as
    ''' materials and titled "Định mức: " plus the item name. When InputData reports success and
    ''' mColAdd is given, the new norms are also added to mColAdd. The collection is returned even
    ''' when InputData returns False. After an error the result is Nothing, which is why callers
    ''' check for Nothing and Count &gt; 0.
    ''' </summary>
    Public Function CreateInputDinhMuc( _
    ByRef mObjParent As BLVatTu1, _
    Optional ByRef mColAdd As BLColDinhMucSanPhamMELREMEX = Nothing _
    ) As BLColDinhMucSanPhamMELREMEX
        Try
            Dim mCol As New BLColDinhMucSanPhamMELREMEX
            mCol.Title = "Định mức"
            mCol.DBWork = SQLOpen
            mCol.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.NH_AddData
            If mCol.InputData(mObjParent, mConts.mColAllNguyenLieu, mObjUserLogin, mCol.Title & ": " & mObjParent.Ten, True) Then
                If Not mColAdd Is Nothing Then
                    For Each obj As BLDinhMucSanPhamMELREMEX In mCol
                        mColAdd.Add(obj)
                        obj = Nothing
                    Next
                End If
            End If
            CreateInputDinhMuc = mCol

        Catch ee As Exception
            MessageBox.Show(ee.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Same add path as the String-row branch of lvListview_DoubleClick, but reached from the menu
    ''' without a prompt row being selected.
    ''' </summary>
    Private Sub mnuAddObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddObject.Click
        Try
            If TypeOf tvTree.SelectedNode.Tag Is BLVatTu1 Then
                ''xu ly doi tuong

                Dim mObjPar As BLVatTu1 = CType(tvTree.SelectedNode.Tag, BLVatTu1)
                Dim mColInput As BLColDinhMucSanPhamMELREMEX = CreateInputDinhMuc(mObjPar)
                If Not mColInput Is Nothing AndAlso mColInput.Count > 0 Then
                    For Each mObjAdd As BLDinhMucSanPhamMELREMEX In mColInput
                        mObjAdd.ShowToListView(lvListview)
                    Next
                End If

            End If
        Catch ee As Exception
            MessageBox.Show(ee.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Setting DialogResult closes the form when it is shown modally and reports OK to the
        ' caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lvListview_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListview.SelectedIndexChanged

    End Sub
End Class
