Option Explicit On 
Friend Class frmListview
    Inherits System.Windows.Forms.Form
    Friend mColShow As BLColVatTu
    Friend mColShow1 As BLColVatTu1
    Friend mObjSelected As BLVatTu
    Friend mObjSelected1 As BLVatTu1
    Friend mColSelected As SortedList

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            Dim mObjAddNew As BLVatTu = New BLVatTu
            ' The new item takes the table and connection settings from mColShow, so mColShow must
            ' be set before Add is clicked.
            mObjAddNew.TableName = Me.mColShow.TableName
            mObjAddNew.DataIOMethod = Me.mColShow.DataIOMethod
            mObjAddNew.DBWork = Me.mColShow.DBWork
            mObjAddNew.ACCWork = Me.mColShow.ACCWork
            ' Saves and adds to the collection only when Show returns True: Access items with
            ' Save(True), the others with Save().
            If (mObjAddNew.Show("")) Then
                If mObjAddNew.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.fAccess Then mObjAddNew.Save(True) Else mObjAddNew.Save()
                Me.mColShow.Add(mObjAddNew)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Khoi tao tieu de cac cot cua Listview
    Public Function CreateColumnHeader() As Boolean
        Try
            ' The width is read once, so this must run after the list view has its final size.
            Dim WidthLv As Integer = lvListview.Width
            lvListview.View = View.Details
            lvListview.GridLines = True
            lvListview.FullRowSelect = True

            ' Splits the width 25/75 and leaves 10 pixels spare, e.g. width 400 gives 100 and 290.
            lvListview.Columns.Add("Mã", CInt(2.5 * (WidthLv / 10)), HorizontalAlignment.Left)
            lvListview.Columns.Add("Tên", CInt(7.5 * (WidthLv / 10)) - 10, HorizontalAlignment.Left)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Matches any column, case-insensitively, by substring. A blank search returns Nothing and
    ''' leaves the selection as it was.
    ''' </summary>
    Public Function SearchObject(ByRef mStrSearch As String, ByRef Lv As System.Windows.Forms.ListView, Optional ByVal FindNext As Boolean = False) As ListViewItem
        'Hàm SearchObject dùng tìm kiếm một biểu tượng và đánh dấu nó
        'nếu tồn tại và trả về một đối tượng ListviewItem
        'Tham số:
        '        ByRef mStrSearch : Chuỗi tìm kiếm
        '        ByRef lv : Listview tham chiếu (listview lvWork chứa biểu tượng)
        '        Optional ByVal FindNext : Nếu giá trị bằng True thì tìm kiếm tiếp,
        '        ngược lại thì tìm kiếm mới, giá trị mặc định là False
        If mStrSearch.Trim() = "" Then Exit Function
        Dim i As Int32
        Dim ItemX As ListViewItem
        Dim SubItem As ListViewItem.ListViewSubItem
        Dim startSearch As Integer
        'Xác định vị trí cần tìm kếm
        If FindNext Then
            ' FindNext resumes after the first selected row and does not wrap. When nothing is
            ' found the selection has already been cleared and Nothing is returned.
            If (Not (Lv.SelectedItems) Is Nothing) AndAlso Lv.SelectedItems.Count > 0 Then
                startSearch = Lv.SelectedItems.Item(0).Index + 1
            Else
                startSearch = 0
            End If
        Else
            startSearch = 0
        End If
        If startSearch < 0 Then Exit Function
        'Hủy chọn tất cả các biểu tượng đang chọn
        Lv.SelectedItems.Clear()
        For i = startSearch To Lv.Items.Count - 1
            ItemX = Lv.Items.Item(i)
            For Each SubItem In ItemX.SubItems
                'Nếu tìm thấy chuỗi cần tìm
                If SubItem.Text.Trim.IndexOf(mStrSearch) >= 0 Or _
                    SubItem.Text.Trim.ToUpper.IndexOf(mStrSearch.ToUpper()) >= 0 Or _
                    SubItem.Text.Trim.ToLower.IndexOf(mStrSearch.ToLower) >= 0 Then
                    ItemX.Selected = True
                    ItemX.EnsureVisible()
                    Return ItemX
                End If
                SubItem = Nothing
            Next
            ItemX = Nothing
        Next i
    End Function

    Public Function SearchObjectInListview(ByRef mStrSearch As String, ByRef Lv As System.Windows.Forms.ListView, ByRef SubItemSearch As Integer, Optional ByVal FindNext As Boolean = False) As ListViewItem
        'Hàm SearchObjectInListview dùng tìm kiếm một biểu tượng và đánh dấu nó
        'nếu tồn tại và trả về một đối tượng ListviewItem
        'Tham số:
        '        ByRef mStrSearch : Chuỗi tìm kiếm
        '        ByRef lv : Listview tham chiếu (listview lvWork chứa biểu tượng)
        '        Optional ByVal FindNext : Nếu giá trị bằng True thì tìm kiếm tiếp,
        '        ngược lại thì tìm kiếm mới, giá trị mặc định là False
        If (mStrSearch.Trim() = "") Then Exit Function
        Dim i As Int32
        Dim ItemX As ListViewItem
        Dim SubItem As ListViewItem.ListViewSubItem
        Dim startSearch As Integer
        'Xác định vị trí cần tìm kếm
        If FindNext Then
            If (Not (Lv.SelectedItems) Is Nothing) AndAlso Lv.SelectedItems.Count > 0 Then
                startSearch = Lv.SelectedItems.Item(0).Index + 1
            Else
                startSearch = 0
            End If
        Else
            startSearch = 0
        End If
        If startSearch < 0 Then Exit Function

        'Hủy chọn tất cả các biểu tượng đang chọn
        Lv.SelectedItems.Clear()
        For i = startSearch To Lv.Items.Count - 1
            ItemX = Lv.Items.Item(i)
            ' SubItemSearch must be a valid column index, or this throws; 0 is the code column.
            SubItem = ItemX.SubItems(SubItemSearch)
            'Nếu tìm thấy chuỗi cần tìm
            If SubItem.Text.Trim.IndexOf(mStrSearch) >= 0 Or _
                SubItem.Text.Trim.ToUpper.IndexOf(mStrSearch.ToUpper()) >= 0 Or _
                SubItem.Text.Trim.ToLower.IndexOf(mStrSearch.ToLower) >= 0 Then
                ItemX.Selected = True
                ItemX.EnsureVisible()
                Return ItemX
            End If
            SubItem = Nothing
            ItemX = Nothing
        Next i
    End Function

    ''' <summary>
    ''' Dispatches on the late-bound control name, so renaming a button silently drops its case.
    ''' cmdAdd is not in the Handles list, so its empty case never runs; cmdAdd_Click handles it.
    ''' </summary>
    Private Sub cmdCommnad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdEdit.Click, cmdCancel.Click, cmdOK.Click, cmdDelete.Click
        Try
            Select Case sender.name
                Case "cmdOK"
                    ' With no row selected, SelectedItems(0) throws and the Catch shows the
                    ' message, so DialogResult stays unset and the dialog stays open.
                    SelectObject(Me.lvListview.SelectedItems(0).Tag)
                    Me.DialogResult = DialogResult.OK
                Case "cmdCancel"
                    Me.DialogResult = DialogResult.Cancel
                Case "cmdAdd"
                Case "cmdDelete"
                    Me.mObjSelected = Me.lvListview.SelectedItems(0).Tag

                    If Me.mObjSelected Is Nothing Then Exit Sub

                    ' Deletes only when the user answers OK; Cancel leaves the item untouched.
                    If DialogResult.OK = MessageBox.Show("Xoá đối tượng này khỏi cơ sở dữ liệu?" & vbCr & vbCr & "Nếu xoá, bạn sẽ không có cách nào khôi phục lại được!", "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) Then
                        If Me.mObjSelected.Delete() Then
                            Me.mColShow.Remove(Me.mObjSelected)
                            Me.lvListview.SelectedItems(0).Remove()
                            Me.mObjSelected = Nothing
                        End If
                    End If
                Case "cmdEdit"
                    Me.mObjSelected = Me.lvListview.SelectedItems(0).Tag
                    If Me.mObjSelected Is Nothing Then Exit Sub
                    If Me.mObjSelected.Show("") Then
                        ' Only SQL Server and Access items are saved, SQL Server with Save() and
                        ' Access with Save(True). An item with any other DataIOMethod is edited
                        ' but not saved.
                        If Me.mObjSelected.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.fSQLServer Then
                            Me.mObjSelected.Save()
                        End If
                        If Me.mObjSelected.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.fAccess Then
                            Me.mObjSelected.Save(True)
                        End If
                    End If
            End Select
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' A double-click acts like OK on the selected row.
    ''' </summary>
    Private Sub lvListview_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.DoubleClick
        Try
            SelectObject(Me.lvListview.SelectedItems(0).Tag)
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

   
    Private Sub txtMa_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged
        Try
            ' Each keystroke searches the code column again from the top. When there is no match,
            ' the previous selection and name are kept.
            Dim ItemX As ListViewItem = Me.SearchObjectInListview(sender.Text.trim, lvListview, 0)
            If Not ItemX Is Nothing Then
                SelectObject(ItemX.Tag)
                Me.txtTen.Text = ItemX.Tag.Ten
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the picked row's object in the field of its kind: mObjSelected1 for the goods of
    ''' BLColVatTu1, mObjSelected for the materials of BLColVatTu.
    ''' </summary>
    Private Sub SelectObject(ByVal mObj As Object)
        If TypeOf mObj Is BLVatTu1 Then mObjSelected1 = mObj Else mObjSelected = mObj
    End Sub

    Private Sub txtMa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMa.KeyPress
        e.KeyChar = Char.ToUpper(e.KeyChar)
    End Sub
End Class
