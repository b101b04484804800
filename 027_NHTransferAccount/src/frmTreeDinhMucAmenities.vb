' A Windows form lists rooms in a tree and shows the consumption-norm items of the selected room
' in a list view, where they can be added, edited, deleted, sorted and copied to other rooms.
' Selecting a room node loads that room's items from the database. Add and edit go through
' DMUC_CHDoTieuHaoPhong_Ctrl dialogs and draw rows with ShowToListView. Delete goes through
' DeleteDinhMucSanPham, which writes an action log entry for each removed item. DBW, UserLogin and
' ColPhong are shared by the handlers, so the caller has to set them before the form is used.
Imports System.Data.SqlClient
Imports BNH_SECURYTY05
Imports BLData60
Imports BLFOPhong05
Imports BNHGiaoDichNhaHang
Imports BSHotelSercurity
Imports BSHotelSercurity.BSHotelEnumConst

Public Class frmTreeDinhMucAmenities

    ''' <summary>
    ''' Kept for the form's lifetime so that each column click can flip the order left by the
    ''' previous click.
    ''' </summary>
    Dim lvwColumnSorter As New ListViewColumnSorter
    ''' <summary>
    ''' Each constructor call adds one, so this counts every instance ever created; no shown code
    ''' decrements it.
    ''' </summary>
    Public Shared mCount As Integer
    Public DBW As SqlConnection
   
    Public UserLogin As BSNguoiDung
  
    Sub New()
        InitializeComponent()
        frmTreeDinhMucAmenities.mCount += 1
    End Sub
    ''' <summary>
    ''' Copy All walks these rooms to find targets, so this must be assigned before that menu is
    ''' used.
    ''' </summary>
    Public Property ColPhong() As BFOColPhong
        Get
            Return mvarColPhong
        End Get
        Set(ByVal Value As BFOColPhong)
            mvarColPhong = Value
        End Set
    End Property
#Region "Constructor parameter"
    Private mvarColPhong As BFOColPhong
#End Region
    ''' <summary>
    ''' Column widths are tenths of the current list width. For a width of 500, CInt(500/10) is 50,
    ''' giving 100, 200 and 50 and leaving 3/10 unused. CInt rounds halves to even, so 525 gives 52
    ''' rather than 53. The function returns True only when all columns are added, and False after
    ''' showing the error.
    ''' </summary>
    Public Function CreateHeaderListview() As Boolean
        Dim nWidth As Integer
        nWidth = Me.lvListview.Width
        Me.lvListview.View = View.Details
        Me.lvListview.Columns.Clear()
        Try
            Me.lvListview.Columns.Add("Mã", 2 * CInt(nWidth / 10), HorizontalAlignment.Left)
            Me.lvListview.Columns.Add("Tên", 4 * CInt(nWidth / 10), HorizontalAlignment.Left)
            Me.lvListview.Columns.Add("Số lượng", 1 * CInt(nWidth / 10), HorizontalAlignment.Left)
            Me.lvListview.ContextMenu = Me.mnuContextTreeList
            CreateHeaderListview = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Create Header Listview", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function
    Private Sub lvListview_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvListview.ColumnClick
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The order flips on every click, even when a different column is clicked, so a new
            ' column may be sorted descending first.
            lvwColumnSorter.SortColumn = e.Column
            ' Determine what the last sort order was and change it.
            If lvwColumnSorter.Order = SortOrder.Ascending Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
            ' Perform the sort with these new sort options.
            lvListview.ListViewItemSorter = lvwColumnSorter
            lvListview.Sort()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ' Resetting the cursor here stops a failed sort from leaving the wait cursor on; the
            ' error itself is not shown.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuAddObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAddObject.Click
        Dim oPhong As BLFOPhong05.BFOPhong
        Dim ItemAdd As DMUC_CHDoTieuHaoPhong_Cls
        Dim ColNew As DMUC_CHDoTieuHaoPhong_Col
        Try
            ' Only room nodes accept new items; nodes with other tags do nothing.
            If TypeOf Me.tvTree.SelectedNode.Tag Is BLFOPhong05.BFOPhong Then
                oPhong = Me.tvTree.SelectedNode.Tag
                ColNew = New DMUC_CHDoTieuHaoPhong_Col
                ColNew.DBWork = DBW
                ' InputData fills ColNew with the items entered for the room in oPhong. Only those
                ' new items are added to the list.
                DMUC_CHDoTieuHaoPhong_Ctrl.InputData(DBW, mConts.mColAllNguyenLieu, oPhong, ColNew, UserLogin, "", True)
                If Not ColNew Is Nothing And ColNew.Count > 0 Then
                    ' New rows are appended after the rows already shown, without reloading the
                    ' room.
                    For Each ItemAdd In ColNew
                        DMUC_CHDoTieuHaoPhong_Ctrl.ShowToListView(ItemAdd, Me.lvListview)
                    Next
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức trong phòng", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try

    End Sub

    Private Sub tvTree_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTree.AfterSelect
        Dim Trv As TreeNode, oPhong As BLFOPhong05.BFOPhong, Item As BLFOPhong05.BFOPhong
        Dim Col As DMUC_CHDoTieuHaoPhong_Col
        Try
            Trv = Me.tvTree.SelectedNode
            If Trv Is Nothing Then
                Exit Sub
            End If
            ' Nodes tagged with a String are not rooms, so the list keeps whatever it showed
            ' before.
            If TypeOf Trv.Tag Is String Then
                Exit Sub
            End If
            Col = New DMUC_CHDoTieuHaoPhong_Col
            oPhong = Trv.Tag
            With Col
                .DBWork = Me.DBW
                .LoadByRoom(oPhong.ID, Nothing)
            End With
            ' The list is cleared before the room's items are drawn, so rows from the previous
            ' room never mix in.
            Me.lvListview.Items.Clear()
            DMUC_CHDoTieuHaoPhong_Ctrl.ShowToListView(Col, Me.lvListview, True)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub

    ''' <summary>
    ''' A row tagged with a String acts as a placeholder and opens the add flow for the selected
    ''' room, as mnuAddObject does. Any other row holds an item, which is edited in a dialog, saved
    ''' only when the dialog returns True, and redrawn at its own index.
    ''' </summary>
    Public Sub lvListview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.DoubleClick
        Dim it As DMUC_CHDoTieuHaoPhong_Cls
        Dim oT As Object
        Dim oPhong As BLFOPhong05.BFOPhong, mcol As DMUC_CHDoTieuHaoPhong_Col
        Dim Item As DMUC_CHDoTieuHaoPhong_Cls
        Try
            If Me.lvListview.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            If Me.lvListview.SelectedItems(0) Is Nothing Then
                Exit Sub
            End If
            oT = Me.lvListview.SelectedItems(0).Tag
            If TypeOf oT Is String Then
                If TypeOf Me.tvTree.SelectedNode.Tag Is BLFOPhong05.BFOPhong Then
                    If Me.lvListview.SelectedItems(0) Is Nothing Then
                        Exit Sub
                    End If
                    oPhong = Me.tvTree.SelectedNode.Tag
                    mcol = New DMUC_CHDoTieuHaoPhong_Col
                    mcol.DBWork = Me.DBW
                    DMUC_CHDoTieuHaoPhong_Ctrl.InputData(DBW, mConts.mColAllNguyenLieu, oPhong, mcol, UserLogin, "", True)
                    If Not mcol Is Nothing And mcol.Count > 0 Then
                        For Each Item In mcol
                            DMUC_CHDoTieuHaoPhong_Ctrl.ShowToListView(Item, Me.lvListview)
                        Next
                    End If
                End If
            Else
                it = Me.lvListview.SelectedItems(0).Tag
                If DMUC_CHDoTieuHaoPhong_Ctrl.Show(DBW, it, "", UserLogin) Then
                    it.Save()
                    ' Passing the row index replaces that row in place instead of appending a
                    ' duplicate.
                    DMUC_CHDoTieuHaoPhong_Ctrl.ShowToListView(it, Me.lvListview, Me.lvListview.SelectedItems(0).Index)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub


    Private Sub mnuEditObject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditObject.Click
        ' Passing Nothing works because the double-click handler never reads sender or e.
        lvListview_DoubleClick(Nothing, Nothing)
    End Sub

    Public Sub mnuDeleteObject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteObject.Click
        Dim oT As Object
        Dim mColDel As DMUC_CHDoTieuHaoPhong_Col
        Dim Item As ListViewItem, iCount As Integer
        Try
            If Me.lvListview.SelectedItems.Count = 0 Then
                Exit Sub
            End If
            If Me.lvListview.SelectedItems(0) Is Nothing Then
                Exit Sub
            End If
            oT = Me.lvListview.SelectedItems(0).Tag
            ' Only the first selected row is checked, so a placeholder there cancels the whole
            ' delete.
            If TypeOf oT Is String Then
                Exit Sub
            End If
            mColDel = New DMUC_CHDoTieuHaoPhong_Col
            ' iCount walks SelectedItems in step with the loop, so every selected row's item goes
            ' into the collection in selection order.
            For Each Item In Me.lvListview.SelectedItems
                mColDel.Add(Me.lvListview.SelectedItems(iCount).Tag)
                iCount += 1
            Next
            DeleteDinhMucSanPham(mColDel, Nothing, Me.lvListview)
            mColDel = Nothing
            oT = Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
    ''' <summary>
    ''' The user confirms once for the whole batch, and Cancel is the default button. Returns False
    ''' if the user cancels or an error occurs, and True after every item has been tried. Items that
    ''' fail Delete stay in the table and have their rows unselected. mColDel is emptied at the end.
    ''' </summary>
    Public Function DeleteDinhMucSanPham(ByRef mColDel As DMUC_CHDoTieuHaoPhong_Col, Optional ByRef mColEffect As BLColDinhMucSanPhamMELREMEX = Nothing, Optional ByRef lvShow As ListView = Nothing) As Boolean
        Dim Item As DMUC_CHDoTieuHaoPhong_Cls
        Dim str As String = "Xoá định mức tiêu hao này?" _
         & vbCr & vbCr & "Nếu xoá sẽ không có cách nào khôi phục lại được!"
        Dim bChoose As Windows.Forms.DialogResult
        Dim mLog As BSTheoDoiHanhDong
        Try
            bChoose = MessageBox.Show(str, "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If bChoose = Windows.Forms.DialogResult.Cancel Then Exit Function
            For Each Item In mColDel
                ' Only an item that Delete removed is logged and taken off the list.
                If Item.Delete Then
                    If Not mColEffect Is Nothing Then
                        mColEffect.Remove(Item)
                    End If
                    ' Each successful delete gets its own log entry, holding the current user, the
                    ' current time, the table ID and the deleted item's ID.
                    mLog = New BSTheoDoiHanhDong
                    mLog.DBWork = Me.DBW
                    mLog.DataIOMethod = BNHEnumData.BNHDatabeseIOMethod.ExecCommand
                    mLog.ActionID = 5
                    mLog.Parent = Me.UserLogin
                    mLog.NgayThang = Now
                    mLog.TableID = SystemTableID.DMUC_CHiDoTieuHaoTheoPhong
                    mLog.ObjectID = Item.ID
                    mLog.Save()
                    If Not lvShow Is Nothing Then
                        ' Removing a selected row moves the next selected row to SelectedItems(0), and a
                        ' failed delete unselects its row, so each pass removes the row for the current item.
                        lvShow.Items.RemoveAt(lvShow.SelectedItems(0).Index)
                    End If
                ElseIf Not lvShow Is Nothing Then
                    ' Unselecting the failed item's row moves the next item's row to
                    ' SelectedItems(0), keeping rows in step with the loop.
                    lvShow.SelectedItems(0).Selected = False
                End If
                Item = Nothing
            Next
            ' Emptied because mColDel is ByRef, so the caller is not left holding deleted items.
            mColDel.RemoveAll()
            DeleteDinhMucSanPham = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Function

    Private Sub lvListview_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvListview.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' Copies every item of the selected room to each other room in ColPhong that has Parent 0 and
    ''' the same Loai ID. Each copy is a new object saved at once. For example, 3 source items and 4
    ''' matching rooms give 12 saves. The target rooms' existing items are not loaded or removed
    ''' here.
    ''' </summary>
    Private Sub mnuCopyAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopyAll.Click
        Dim Trv As TreeNode, oPhong As BLFOPhong05.BFOPhong, Item As BLFOPhong05.BFOPhong
        Dim Col As DMUC_CHDoTieuHaoPhong_Col, ItemGoc As DMUC_CHDoTieuHaoPhong_Cls
        Dim ItemNew As DMUC_CHDoTieuHaoPhong_Cls

        Try
            If TypeOf Me.tvTree.SelectedNode.Tag Is BLFOPhong05.BFOPhong Then
                oPhong = Me.tvTree.SelectedNode.Tag
                Col = New DMUC_CHDoTieuHaoPhong_Col()
                Col.DBWork = DBW
                Col.LoadByRoom(oPhong.ID, Nothing)
                ' With no source items there is nothing to copy, so the user is told and no room
                ' is touched.
                If Col.Count <= 0 Then
                    MessageBox.Show("Không tìm thấy các đồ tiêu hao trong phòng!", "Truyền số liệu", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                For Each Item In Me.mvarColPhong
                    '04/12/2006
                    If Item.Parent = 0 And Item.ID <> oPhong.ID And Item.Loai.ID = oPhong.Loai.ID Then
                        'Khong phai chinh no
                        'Khong nam trong Lux
                        'Cung loai
                        For Each ItemGoc In Col
                            ' Parent and Room are both set to the target room's ID, and RoomNo is
                            ' set from its So.
                            ItemNew = New DMUC_CHDoTieuHaoPhong_Cls
                            ItemNew.DBWork = DBW
                            ItemNew.Parent = Item.ID
                            ItemNew.Room = Item.ID
                            ItemNew.RoomNo = Item.So
                            ItemNew.Ma_VT_MELREMEX = ItemGoc.Ma_VT_MELREMEX
                            ItemNew.Ten_VT_MELREMEX = ItemGoc.Ten_VT_MELREMEX
                            ItemNew.SoLuong = ItemGoc.SoLuong
                            ' Both user and time pairs come from the source item, so copies keep
                            ' its entries; UserLogin is not used.
                            ItemNew.NguoiDung.ID = ItemGoc.NguoiDung.ID
                            ItemNew.TGTN = ItemGoc.TGTN
                            ItemNew.NguoiDung2.ID = ItemGoc.NguoiDung2.ID
                            ItemNew.TGTN2 = ItemGoc.TGTN2
                            ' Saving item by item means an error part way leaves the earlier
                            ' copies saved before the message is shown.
                            ItemNew.Save()
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Sao chép định mức MELREMEX", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End Try
    End Sub
End Class
