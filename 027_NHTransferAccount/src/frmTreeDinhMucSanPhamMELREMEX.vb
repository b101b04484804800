' Windows Forms screen that shows a tree of goods groups and goods, and lists the
' BLDinhMucSanPhamMELREMEX lines of the selected good in a list view. From there the user can add,
' edit, delete or import lines from Excel, sort the list, and search the tree. Each node's and
' row's object sits in its Tag: group nodes hold DMUC_CHNhomHang_Cls, goods nodes hold BLVatTu1,
' and list rows hold a line or a String. The caller must set SQLOpen and mObjUserLogin before use,
' because every load, save and log entry uses them. The shared lookup collections come from
' mConts.
Imports BLKVatTu60
Imports BNH_SECURYTY05.BSNguoiDung
Imports BLData60
Imports System.Data.SqlClient
Imports BSHotelSercurity
Imports Microsoft.Office.Interop
Imports BNH_SECURYTY05


Public Class frmTreeDinhMucSanPhamMELREMEX
    ''' <summary>
    ''' Shared across all instances, so it counts every form constructed in the process; nothing
    ''' here decreases it.
    ''' </summary>
    Public Shared mCount As Integer
    ''' <summary>
    ''' Handed as DBWork to every collection, line and log object this form creates, so it must be
    ''' set before any selection or edit.
    ''' </summary>
    Public SQLOpen As SqlClient.SqlConnection
    Public mObjUserLogin As BSNguoiDung
    ''' <summary>
    ''' Kept for the form's lifetime so the sort order from the previous column click can be read
    ''' and flipped.
    ''' </summary>
    Dim lvwColumnSorter As ListViewColumnSorter = New ListViewColumnSorter
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        mCount += 1
    End Sub

    ''' <summary>
    ''' Columns are cleared first, so calling this again does not duplicate them. Widths are tenths
    ''' of the list width: at 500 px they are 100, 200, 50 and 100, which uses nine tenths. Returns
    ''' True on success; after an error it shows the message and returns False.
    ''' </summary>
    Friend Function CreateHeaderListview() As Boolean
        Dim mWidth As Integer = lvListview.Width
        lvListview.View = View.Details
        lvListview.Columns.Clear()
        Try

            lvListview.Columns.Add("Mã", CInt(2 * (mWidth / 10)), HorizontalAlignment.Left)
            lvListview.Columns.Add("Tên", CInt(4 * (mWidth / 10)), HorizontalAlignment.Left)
            lvListview.Columns.Add("Đơn vị", CInt(1 * (mWidth / 10)), HorizontalAlignment.Left)
            lvListview.Columns.Add("Số lượng", CInt(2 * (mWidth / 10)), HorizontalAlignment.Right)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub tvTree_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles tvTree.BeforeCollapse
        Try

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Expanded goods nodes reload their lines and return early. Collapsed group nodes get their
    ''' child groups and goods added. Collapsed goods nodes fall through to the block below, which
    ''' also updates the caption. The shown nodes are not cleared first, so each selection of a
    ''' collapsed group adds its goods again.
    ''' </summary>
    Private Sub tvTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTree.AfterSelect
        Try
            Dim nod As System.Windows.Forms.TreeNode = tvTree.SelectedNode
            If nod Is Nothing Then Return
            Dim mObjParent As BLKVatTu60.BLVatTu1
            If nod.IsExpanded Then
                nod.Expand()
                If TypeOf nod.Tag Is BLVatTu1 Then
                    mObjParent = nod.Tag
                    Me.ShowDinhMucCuaHang(mObjParent)
                    ' The Tag is assigned back because ShowDinhMucCuaHang takes the object ByRef
                    ' and could replace it.
                    nod.Tag = mObjParent
                End If
                Return
            Else
                If TypeOf nod.Tag Is BLKVatTu60.DMUC_CHNhomHang_Cls Then
                    If nod.IsExpanded = False Then
                        mConts.mColAllNhomHang.FindAndShowChildOfObject(nod.Tag, nod, True)
                    End If
                    Me.ShowHangHoaCuaNhom(nod, mConts.mColAllHangHoa)
                End If
            End If

            ' Only goods nodes reach this load, since a group node's Tag is not BLVatTu1.
            If TypeOf nod.Tag Is BLVatTu1 Then
                Dim mCol As New BLColDinhMucSanPhamMELREMEX
                mCol.DBWork = Me.SQLOpen
                mObjParent = nod.Tag
                mCol.LoadByParent(mObjParent.ID)
                If mCol IsNot Nothing Then
                    Me.lvListview.Items.Clear()
                    mCol.ShowToListView(Me.lvListview, True)
                    ' The caption shows the good's name and the collection's Total for the lines
                    ' just loaded.
                    Me.Text = "Quản lý định mức: " & mObjParent.Ten & " - Cost: " & mCol.Total
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Does the same load as the goods branch of AfterSelect, but leaves the window caption
    ''' unchanged.
    ''' </summary>
    Private Function ShowDinhMucCuaHang(ByRef mObj As BLKVatTu60.BLVatTu1) As Boolean
        Try
            Dim mCol As New BLColDinhMucSanPhamMELREMEX
            mCol.DBWork = Me.SQLOpen
            mCol.LoadByParent(mObj.ID)
            If mCol IsNot Nothing Then
                Me.lvListview.Items.Clear()
                mCol.ShowToListView(Me.lvListview, True)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    Private Sub frmTreeList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CreateHeaderListview()
    End Sub

    ''' <summary>
    ''' Scans the full goods collection and adds one child node per good whose group ID equals the
    ''' node's group ID, with the good kept in the Tag. A null node returns Nothing, which is False
    ''' for a Boolean. Existing children are kept.
    ''' </summary>
    Private Function ShowHangHoaCuaNhom(ByRef nod As System.Windows.Forms.TreeNode, ByRef mColAll As BLKVatTu60.BLColVatTu1) As Boolean
        If nod Is Nothing Then Return Nothing
        Try
            Dim mNhomHang As BLKVatTu60.DMUC_CHNhomHang_Cls = nod.Tag
            For Each mObjChild As BLKVatTu60.BLVatTu1 In mColAll
                If mObjChild.NhomHang.ID = mNhomHang.ID Then
                    Dim mChildNod As New System.Windows.Forms.TreeNode
                    mChildNod.Text = mObjChild.Ten
                    mChildNod.Tag = mObjChild
                    nod.Nodes.Add(mChildNod)
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Collects every selected row's line and passes the list view along, so DeleteDinhMucSanPham
    ''' can drop the rows of lines it deletes. A String tag on the first selected row marks a
    ''' non-line row, and nothing is deleted then.
    ''' </summary>
    Public Sub mnuDeleteObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteObject.Click

        Try
            If lvListview.SelectedItems.Count = 0 Then Return
            Dim mTag As Object = lvListview.SelectedItems(0).Tag
            If TypeOf mTag Is String Then Return
            Dim mCol As New BLColDinhMucSanPhamMELREMEX
            Dim id As Integer
            Dim mObjDel As BLDinhMucSanPhamMELREMEX
            For Each itemSelect As ListViewItem In lvListview.SelectedItems
                ' id counts alongside the loop, so this reads the same row as itemSelect.
                mObjDel = lvListview.SelectedItems(id).Tag
                mCol.Add(mObjDel)
                itemSelect.Tag = mObjDel
                id += 1
            Next
            ' mColEffect is omitted, so no other collection is updated here.
            Me.DeleteDinhMucSanPham(mCol, , lvListview)
            mCol = Nothing
            mTag = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Asks once, then deletes each line. A successful delete removes the line from mColEffect,
    ''' writes a log entry with the user, time, table and object ID, and removes its row from lvShow.
    ''' A failed delete is neither logged nor removed. Returns False on cancel or on error.
    ''' </summary>
    Public Function DeleteDinhMucSanPham(ByRef mColDel As BLColDinhMucSanPhamMELREMEX, Optional ByRef mColEffect As BLColDinhMucSanPhamMELREMEX = Nothing, Optional ByRef lvShow As System.Windows.Forms.ListView = Nothing) As Boolean
        Try
            Dim noidung As String = "Xoá định lượng của hàng hoá này?" & ControlChars.Cr _
                                & ControlChars.Cr & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
            Dim mTableID As BSHotelEnumConst.SystemTableID = BSHotelEnumConst.SystemTableID.DINHMUC
            ' Button2 (Cancel) is the default, so pressing Enter does not delete. Jumping to Thoat
            ' skips the deletes and returns False.
            If MessageBox.Show(noidung, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Cancel Then GoTo Thoat
            For Each mDel As BLDinhMucSanPhamMELREMEX In mColDel
                If mDel.Delete Then
                    If mColEffect IsNot Nothing Then mColEffect.Remove(mDel)
                    'Xoa thanh cong thi ghi nhan log
                    Dim mLog As New BSHotelSercurity.BSTheoDoiHanhDong
                    mLog.DBWork = SQLOpen
                    mLog.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Delete
                    mLog.ActionID = BLData60.BNHEnumData.BNHUserActionID.DELETE
                    mLog.Parent = mObjUserLogin
                    ' Now is local time, so log entries carry the machine's local clock.
                    mLog.NgayThang = Now
                    mLog.TableID = mTableID
                    mLog.ObjectID = mDel.ID
                    mLog.Save()
                    ' This removes the row whose Tag is the deleted line.
                    If lvShow IsNot Nothing Then
                        For Each mItem As ListViewItem In lvShow.Items
                            ' Compares by reference, so only the row holding this exact object
                            ' instance is removed.
                            If mItem.Tag Is mDel Then
                                lvShow.Items.Remove(mItem)
                                ' Leaving the loop at once matters, because going on over Items
                                ' after Remove would make the For Each enumerator throw.
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
            ' Empties the passed collection even for lines whose Delete returned False.
            Call mColDel.RemoveAll()
            Return True
Thoat:
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Serves both double-click and the edit menu. A null SelectedNode throws here and is reported
    ''' through the catch.
    ''' </summary>
    Public Sub lvListview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.DoubleClick, mnuEditObject.Click
        Try
            If TypeOf tvTree.SelectedNode.Tag Is BLVatTu1 Then
                If lvListview.SelectedItems.Count = 0 Then Return
                Dim mTag As Object = lvListview.SelectedItems(0).Tag
                Dim mVTParent As BLVatTu1 = tvTree.SelectedNode.Tag
                ' A String-tagged row opens input for new lines on double-click, while the edit
                ' menu ignores it.
                If TypeOf mTag Is String Then
                    If sender Is mnuEditObject Then Return
                    Dim mColAdd As BLColDinhMucSanPhamMELREMEX = Me.CreateInputDinhMuc(mVTParent)
                    If mColAdd IsNot Nothing AndAlso mColAdd.Count > 0 Then
                        For Each mObj As BLDinhMucSanPhamMELREMEX In mColAdd
                            mObj.ShowToListView(lvListview)
                        Next
                    End If
                Else
                    Dim mObjDM As BLDinhMucSanPhamMELREMEX = lvListview.SelectedItems(0).Tag
                    ' Show returns True when the user confirms. The row is rewritten at the same
                    ' index only if Save also succeeds.
                    If mObjDM.Show(mConts.mColAllNguyenLieu, "Cập nhật định mức", Me.mObjUserLogin) Then
                        If mObjDM.Save Then mObjDM.ShowToListView(lvListview, lvListview.SelectedItems(0).Index)
                    End If

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The order flips on every click, even when the clicked column differs from the last one.
    ''' After a descending sort, the first click on any column sorts ascending.
    ''' </summary>
    Private Sub lvListview_ColumnClick(ByVal sender As Object, ByVal e As ColumnClickEventArgs) Handles lvListview.ColumnClick
        Try
            Me.Cursor = Cursors.WaitCursor
            lvwColumnSorter.SortColumn = e.Column
            ' Determine what the last sort order was and change it.
            If lvwColumnSorter.Order = Windows.Forms.SortOrder.Ascending Then
                lvwColumnSorter.Order = Windows.Forms.SortOrder.Descending
            Else
                lvwColumnSorter.Order = Windows.Forms.SortOrder.Ascending
            End If
            ' Perform the sort with these new sort options.
            Me.lvListview.ListViewItemSorter = lvwColumnSorter
            Me.lvListview.Sort()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Opens the input dialog in Add mode for a new collection. If the user confirms and mColAdd is
    ''' given, the entered lines are copied into it. The new collection is returned even when input
    ''' is cancelled, so callers check Count. After an exception it returns Nothing.
    ''' </summary>
    Public Function CreateInputDinhMuc(ByRef mObjParent As BLVatTu1, Optional ByRef mColAdd As BLColDinhMucSanPhamMELREMEX = Nothing) As BLColDinhMucSanPhamMELREMEX
        Try
            Dim mColDM As New BLColDinhMucSanPhamMELREMEX
            mColDM.Title = "Định mức"
            mColDM.DBWork = Me.SQLOpen
            mColDM.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.Add
            If mColDM.InputData(mObjParent, mConts.mColAllNguyenLieu, Me.mObjUserLogin, mColDM.Title & ": " & mObjParent.Ten, True) Then
                If mColAdd IsNot Nothing Then
                    For Each mObjAdd As BLDinhMucSanPhamMELREMEX In mColDM
                        mColAdd.Add(mObjAdd)
                    Next
                End If
            End If
            Return mColDM
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function
    ''' <summary>
    ''' Same add path as double-clicking a String-tagged row, but it does not need a selected row.
    ''' </summary>
    Private Sub mnuAddObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddObject.Click
        Try
            If TypeOf tvTree.SelectedNode.Tag Is BLVatTu1 Then
                Dim mVTparent As BLVatTu1 = tvTree.SelectedNode.Tag
                Dim mColAdd As BLColDinhMucSanPhamMELREMEX = Me.CreateInputDinhMuc(mVTparent)
                If mColAdd IsNot Nothing AndAlso mColAdd.Count > 0 Then
                    For Each mObj As BLDinhMucSanPhamMELREMEX In mColAdd
                        mObj.ShowToListView(lvListview)
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Created on the first import, reused by later imports, and quit when the form closes.
    ''' </summary>
    Dim xlApp As Excel.Application
    ''' <summary>
    ''' Reads the first worksheet from row 3 to row 30, so at most 28 lines, and stops at the first
    ''' row with an empty column A. Column A is the material code, D the unit price, E the quantity
    ''' and F the note. Rows whose code is not in mColAllNguyenLieu are skipped without stopping.
    ''' Each line is saved at once, then all of them are shown.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Try
            If TypeOf tvTree.SelectedNode.Tag Is BLVatTu1 Then
                Dim mVTparent As BLVatTu1 = tvTree.SelectedNode.Tag
                Dim mColAdd As New BLColDinhMucSanPhamMELREMEX
                Dim fdlg As New OpenFileDialog
                fdlg.Title = mVTparent.Ten
                fdlg.Filter = "Excel Files (*.xls, *.xlsx)|*.xls;*.xlsx"
                fdlg.Multiselect = False
                If fdlg.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                    Dim fileName As String = ""
                    fileName = fdlg.FileName
                    Me.Cursor = Cursors.WaitCursor
                    If xlApp Is Nothing Then
                        xlApp = New Excel.Application
                    End If
                    Dim xlBook As Excel.Workbook = xlApp.Workbooks.Open(fileName)
                    Try
                        Dim xlWorksheet As Excel.Worksheet = xlBook.Worksheets(1)
                        xlWorksheet.Activate()
                        Dim row As Integer = 1
                        Dim mStrMa_ As String = ""
                        For r = 3 To 30
                            mStrMa_ = ""
                            mStrMa_ = xlWorksheet.Cells(r, 1).Value
                            If mStrMa_ IsNot Nothing AndAlso mStrMa_.Trim <> "" Then
                                ' The new instance is replaced by the lookup result, which is
                                ' Nothing when the code is unknown.
                                Dim mObj As New MELREMEX_VIEW_DM_NVL
                                mObj = mConts.mColAllNguyenLieu.FindByMa_vt(mStrMa_)
                                If mObj IsNot Nothing Then
                                    Dim mObjDetail As New BLDinhMucSanPhamMELREMEX
                                    mObjDetail.DBWork = SQLOpen
                                    mObjDetail.MaVT = mStrMa_
                                    mObjDetail.HangHoa = mObj
                                    mObjDetail.HangHoa.ID = mObj.ID
                                    mObjDetail.HangHoa.GUID = mObj.GUID
                                    ' If reading price or quantity throws, the rest of that
                                    ' assignment is skipped and the product below uses whatever
                                    ' values are in place.
                                    Try
                                        mObjDetail.DonGia = xlWorksheet.Cells(r, 4).Value
                                        mObjDetail.SoLuong = xlWorksheet.Cells(r, 5).Value
                                    Catch ex As Exception

                                    End Try

                                    ' Example: price 12.5 and quantity 4 give 50.
                                    mObjDetail.ThanhTien = mObjDetail.DonGia * mObjDetail.SoLuong
                                    mObjDetail.GhiChu = xlWorksheet.Cells(r, 6).Value

                                    ' A line that is not yet saved (ID 0) also records the
                                    ' importing user in NguoiDung2.
                                    If mObjDetail.ID = 0 Then mObjDetail.NguoiDung2 = mObjUserLogin
                                    mObjDetail.NguoiDung = mObjUserLogin
                                    mObjDetail.Parent = mVTparent.ID
                                    mObjDetail.ParentGUID = mVTparent.GUID
                                    mObjDetail.DonViTinh = mObj.dvt
                                    mObjDetail.Save()
                                    mColAdd.Add(mObjDetail)
                                End If
                            Else
                                Exit For
                            End If
                        Next
                    Finally
                        ' Closing in Finally frees the workbook even if reading a row throws; the
                        ' Excel instance stays open for reuse.
                        xlBook.Close()
                    End Try
                    If mColAdd IsNot Nothing And mColAdd.Count > 0 Then
                        For Each mObj As BLDinhMucSanPhamMELREMEX In mColAdd
                            mObj.ShowToListView(lvListview)
                        Next
                    End If
                End If
                ' Also runs when the file dialog is cancelled.
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Quits the Excel instance started by an import, if any was started.
    ''' </summary>
    Private Sub frmTreeDinhMucSanPhamMELREMEX_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If xlApp IsNot Nothing Then
            xlApp.Quit()
            xlApp = Nothing
        End If
    End Sub

    Private Sub lvListview_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListview.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Collapsing and clearing come before searching so only current matches stay highlighted and
    ''' expanded. BeginUpdate and EndUpdate hold off repainting until all of it is done.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Me.tvTree.BeginUpdate()
        Me.tvTree.CollapseAll()
        ClearBackColor()
        FindByText()
        Me.tvTree.EndUpdate()
        tvTree.Refresh()


    End Sub


    Private Sub FindByText()
        Dim tNodes As TreeNodeCollection = tvTree.Nodes
        For Each tNode As TreeNode In tNodes
            FindRecursive(tNode)
        Next tNode
    End Sub

    ''' <summary>
    ''' Tests only descendants of the node passed in, so root nodes are never highlighted. The match
    ''' is a case-insensitive substring test on trimmed text, and EnsureVisible expands each match's
    ''' ancestors. The empty check uses the untrimmed box: a search of only spaces trims to an empty
    ''' string, which every node text contains, so every descendant is highlighted.
    ''' </summary>
    Private Sub FindRecursive(ByVal tNode As TreeNode)
        If txtSeach.Text = "" Then
            tvTree.CollapseAll()
            tvTree.BackColor = Color.White
        Else
            Dim ctNode As TreeNode
            For Each ctNode In tNode.Nodes
                If ctNode.Text.Trim.ToUpper.Contains(txtSeach.Text.Trim.ToUpper) Then
                    ctNode.BackColor = Color.Yellow
                    ctNode.EnsureVisible()
                End If
                FindRecursive(ctNode)
            Next
        End If
    End Sub
    Private Sub ClearBackColor()
        Dim tNodes As TreeNodeCollection = tvTree.Nodes
        For Each tNode As TreeNode In tNodes
            ClearRecursive(tNode)
        Next tNode
    End Sub
    ''' <summary>
    ''' Resets descendants only, which covers every node FindRecursive can highlight.
    ''' </summary>
    Private Sub ClearRecursive(ByVal treeNode As TreeNode)
        For Each t As TreeNode In treeNode.Nodes
            t.BackColor = Color.White
            ClearRecursive(t)
        Next t
    End Sub
End Class
