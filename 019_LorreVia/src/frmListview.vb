' A Windows Forms dialog that shows lookup records of one category in lvList, lets the user add,
' edit, delete and search them, and returns the chosen record. The caller assigns the collection
' field that matches the category and sets TypeShow, which builds the list columns. Each row's Tag
' holds its record object, which Edit, Delete and the selection paths call late-bound. OK, a
' double-click or a txtMa match put that Tag into mObjSelected, and OK and double-click also close
' the dialog with DialogResult.OK.
Imports BLData60
Imports BLData60.BNHEnumData
Friend Class frmListview
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These values choose the branch in cmdAdd_Click and the column layout in CreateColumnHeader.
    ''' ClassPhanLoaiSanPham, ClassThoiGianDuTruVatTu and ClassHeThongTaiKhoan all equal 2, as
    ''' ClassNhomHang does, so at run time they cannot be told apart from it and take its branches.
    ''' CreateColumnHeader tests 10 to 14 with a single "&gt;= 10" comparison, so any added value of
    ''' 10 or more also gets the one-column layout.
    ''' </summary>
    Public Enum TypeClassShowInForm
        ClassNhomHang = 2
        ClassIndex = 1
        ClassData1 = 3
        ClassCoQuan = 4

        ClassPhuongThucDongGoi = 11
        ClassPhuongThucVanChuyen = 12
        ClassPhuongThucXuatHang = 13
        ClassPhuongThucThanhToan = 14

        ClassLyDoXuatNhap = 10

        ClassPhanLoaiSanPham = 2
        ClassThoiGianDuTruVatTu = 2
        ClassHeThongTaiKhoan = 2
    End Enum

    ''' <summary>
    ''' Backing field for TypeShow. CreateColumnHeader reads this field directly, so it must be
    ''' assigned before that method runs.
    ''' </summary>
    Dim mvarTypeShow As TypeClassShowInForm
    Public Property TypeShow() As TypeClassShowInForm
        Get
            TypeShow = mvarTypeShow
        End Get
        Set(ByVal value As TypeClassShowInForm)
            mvarTypeShow = value
            ' Columns.Add appends and nothing clears lvList.Columns, so setting TypeShow a second
            ' time adds a second set of headers. The widths come from lvList.Width at the moment
            ' of the set.
            CreateColumnHeader()
        End Set
    End Property

    ''' <summary>
    ''' The field that matches TypeShow must be assigned before Add is clicked. cmdAdd_Click reads
    ''' its TableName, DataIOMethod and ACCWork or DBWork, and a Nothing field throws a
    ''' NullReferenceException that ends in the error box.
    ''' </summary>
    Friend mColNhomHang As BLColNhomHang
    Friend mColIndex As BLColIndex
    Friend mColLyDoXuatNhap As BLColLyDoXuatNhap
    Friend mColPhuongThucDongGoi As BLColPhuongThucDongGoi
    Friend mColPhuongThucVanChuyen As BLColPhuongThucVanChuyen
    Friend mColPhuongThucXuatHang As BLColPhuongThucXuatHang
    Friend mColPhuongThucThanhToan As BLColPhuongThucThanhToan
    Friend mColData1 As BLColData1
    Friend mColCoQuan As BLColCoQuan

    ''' <summary>
    ''' Tag of the chosen row. OK, double-click, Edit, Delete and a txtMa match all overwrite it,
    ''' and Delete sets it back to Nothing after a successful delete.
    ''' </summary>
    Friend mObjSelected As Object
    Friend mColSelected As SortedList

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Builds an empty record of the type chosen by TypeShow and gives it the collection's table
    ''' name and data connection. It then opens the record's own Show editor, and saves and adds the
    ''' record only when Show returns True.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Try
            Select Case TypeShow
                Case TypeClassShowInForm.ClassNhomHang
                    Dim mObj As New BLNhomHang
                    mObj.TableName = mColNhomHang.TableName
                    ' The collection's storage mode picks the pairing: Access uses ACCWork with
                    ' Save(True), SQL uses DBWork with Save(). A DataIOMethod that matches neither
                    ' case leaves the object unsaved and not added.
                    Select Case mColNhomHang.DataIOMethod
                        Case BNHDatabeseIOMethod.BNHAccessDabase
                            mObj.ACCWork = mColNhomHang.ACCWork
                            ' When Show returns False, Exit Sub skips both the save and the Add.
                            ' This has the same effect as the If block used in the SQL branch.
                            If mObj.Show("") = False Then Exit Sub
                            mObj.Save(True)
                            mColNhomHang.Add(mObj)
                        Case BNHDatabeseIOMethod.BNHDatabaseSQL

                            mObj.DBWork = mColNhomHang.DBWork
                            If mObj.Show("") = True Then
                                mObj.Save()
                                mColNhomHang.Add(mObj)
                            End If
                    End Select

                Case TypeClassShowInForm.ClassIndex
                    Dim mobj As New BLIndex
                    mobj.TableName = mColIndex.TableName
                    Select Case mColIndex.DataIOMethod
                        Case BNHDatabeseIOMethod.BNHAccessDabase
                            mobj.ACCWork = mColIndex.ACCWork
                            If mobj.Show("", "") = False Then Exit Sub
                            mobj.Save(True)
                            mColIndex.Add(mobj)
                        Case BNHDatabeseIOMethod.BNHDatabaseSQL

                            mobj.DBWork = mColIndex.DBWork
                            If mobj.Show("", "") = True Then
                                mobj.Save()
                                mColIndex.Add(mobj)
                            End If
                    End Select

                ' Unlike the NhomHang, Index, Data1 and CoQuan branches, this branch and the four
                ' method branches copy no TableName to the new object.
                Case TypeClassShowInForm.ClassLyDoXuatNhap
                    Dim mObj As New BLLyDoXuatNhap
                    Select Case mColLyDoXuatNhap.DataIOMethod
                        Case BNHDatabeseIOMethod.BNHAccessDabase
                            mObj.ACCWork = mColLyDoXuatNhap.ACCWork
                            If mObj.Show("", "") = False Then Exit Sub
                            mObj.Save(True)
                            mColLyDoXuatNhap.Add(mObj)
                        Case BNHDatabeseIOMethod.BNHDatabaseSQL

                            mObj.DBWork = mColLyDoXuatNhap.DBWork
                            If mObj.Show("", "") = True Then
                                mObj.Save()
                                mColLyDoXuatNhap.Add(mObj)
                            End If
                    End Select

                Case TypeClassShowInForm.ClassPhuongThucDongGoi
                    Dim mObj As New BLPhuongThucDongGoi
                    Select Case mColPhuongThucDongGoi.DataIOMethod
                        Case BNHDatabeseIOMethod.BNHAccessDabase
                            mObj.ACCWork = mColPhuongThucDongGoi.ACCWork
                            If mObj.Show("", "") = False Then Exit Sub
                            mObj.Save(True)
                            mColPhuongThucDongGoi.Add(mObj)
                        Case BNHDatabeseIOMethod.BNHDatabaseSQL

                            mObj.DBWork = mColPhuongThucDongGoi.DBWork
                            If mObj.Show("", "") = True Then
                                mObj.Save()
                                mColPhuongThucDongGoi.Add(mObj)
                            End If
                    End Select

                Case TypeClassShowInForm.ClassPhuongThucVanChuyen
                    Dim mObj As New BLPhuongThucVanChuyen
                    Select Case mColPhuongThucVanChuyen.DataIOMethod
                        Case BNHDatabeseIOMethod.BNHAccessDabase
                            mObj.ACCWork = mColPhuongThucVanChuyen.ACCWork
                            If mObj.Show("", "") = False Then Exit Sub
                            mObj.Save(True)
                            mColPhuongThucVanChuyen.Add(mObj)
                        Case BNHDatabeseIOMethod.BNHDatabaseSQL

                            mObj.DBWork = mColPhuongThucVanChuyen.DBWork
                            If mObj.Show("", "") = True Then
                                mObj.Save()
                                mColPhuongThucVanChuyen.Add(mObj)
                            End If
                    End Select

                Case TypeClassShowInForm.ClassPhuongThucXuatHang
                    Dim mObj As New BLPhuongThucXuatHang
                    Select Case mColPhuongThucXuatHang.DataIOMethod
                        Case BNHDatabeseIOMethod.BNHAccessDabase
                            mObj.ACCWork = mColPhuongThucXuatHang.ACCWork
                            If mObj.Show("", "") = False Then Exit Sub
                            mObj.Save(True)
                            mColPhuongThucXuatHang.Add(mObj)
                        Case BNHDatabeseIOMethod.BNHDatabaseSQL

                            mObj.DBWork = mColPhuongThucXuatHang.DBWork
                            If mObj.Show("", "") = True Then
                                mObj.Save()
                                mColPhuongThucXuatHang.Add(mObj)
                            End If
                    End Select

                Case TypeClassShowInForm.ClassPhuongThucThanhToan
                    Dim mObj As New BLPhuongThucThanhToan
                    Select Case mColPhuongThucThanhToan.DataIOMethod
                        Case BNHDatabeseIOMethod.BNHAccessDabase
                            mObj.ACCWork = mColPhuongThucThanhToan.ACCWork
                            If mObj.Show("", "") = False Then Exit Sub
                            mObj.Save(True)
                            mColPhuongThucThanhToan.Add(mObj)
                        Case BNHDatabeseIOMethod.BNHDatabaseSQL

                            mObj.DBWork = mColPhuongThucThanhToan.DBWork
                            If mObj.Show("", "") = True Then
                                mObj.Save()
                                mColPhuongThucThanhToan.Add(mObj)
                            End If
                    End Select

                Case TypeClassShowInForm.ClassData1
                    Dim mobj As New BLData1
                    mobj.TableName = mColData1.TableName
                    Select Case mColData1.DataIOMethod
                        Case BNHDatabeseIOMethod.BNHAccessDabase
                            mobj.ACCWork = mColData1.ACCWork
                            ' Data1's Show takes three string arguments, while Index, LyDoXuatNhap
                            ' and the four methods take two, and NhomHang and CoQuan take one.
                            If mobj.Show("", "", "") = False Then Exit Sub
                            mobj.Save(True)
                            mColData1.Add(mobj)
                        Case BNHDatabeseIOMethod.BNHDatabaseSQL

                            mobj.DBWork = mColData1.DBWork
                            If mobj.Show("", "", "") = True Then
                                mobj.Save()
                                mColData1.Add(mobj)
                            End If
                    End Select

                Case TypeClassShowInForm.ClassCoQuan
                    Dim mobj As New BLCoQuan
                    mobj.TableName = mColCoQuan.TableName
                    Select Case mColCoQuan.DataIOMethod
                        Case BNHDatabeseIOMethod.BNHAccessDabase
                            mobj.ACCWork = mColCoQuan.ACCWork
                            If mobj.Show("") = True Then
                                mobj.Save(True)
                                mColCoQuan.Add(mobj)
                            End If
                        Case BNHDatabeseIOMethod.BNHDatabaseSQL

                            mobj.DBWork = mColCoQuan.DBWork
                            If mobj.Show("") = True Then
                                mobj.Save()
                                mColCoQuan.Add(mobj)
                            End If
                    End Select


            End Select
        Catch ex As Exception
            ' Any exception from Show, Save or Add ends here. If Add throws after Save succeeded,
            ' the saved record stays in the database without being added to the collection.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True on success. After an exception it returns the default False. The reasons and
    ''' the four methods (10 to 14) list their name in one column, as ClassIndex does.
    ''' </summary>
    Public Function CreateColumnHeader() As Boolean
        ' Every column width is a fraction of this width, and (mWidth / 10) is a Double division,
        ' so CInt rounds the result.
        Dim mWidth As Integer = lvList.Width

        lvList.View = View.Details
        Try
            ' Select Case True runs the first case whose condition is True. A TypeShow that
            ' matches no case, such as an undefined value between 5 and 9, adds no columns but
            ' still returns True.
            Select Case True
                Case mvarTypeShow = TypeClassShowInForm.ClassCoQuan
                    ' For example, a width of 400 gives a code column of 2 * 40 = 80 and a name
                    ' column of 7 * 40 - 10 = 270, leaving 50 pixels spare.
                    lvList.Columns.Add("Mã", CInt(2 * (mWidth / 10)), HorizontalAlignment.Left)
                    lvList.Columns.Add("Tên", CInt(7 * (mWidth / 10) - 10), HorizontalAlignment.Left)

                Case mvarTypeShow = TypeClassShowInForm.ClassNhomHang
                    lvList.Columns.Add("Mã", CInt(2 * (mWidth / 10)), HorizontalAlignment.Left)
                    lvList.Columns.Add("Tên", CInt(7 * (mWidth / 10) - 10), HorizontalAlignment.Left)

                Case mvarTypeShow = TypeClassShowInForm.ClassIndex, mvarTypeShow >= TypeClassShowInForm.ClassLyDoXuatNhap
                    lvList.Columns.Add("Tên", (mWidth - 10), HorizontalAlignment.Left)

                Case mvarTypeShow = TypeClassShowInForm.ClassData1
                    ' With a width of 388 the columns are 78 + 184 + 116 = 378, which fits
                    ' the list.
                    lvList.Columns.Add("Số", CInt(2 * mWidth / 10), HorizontalAlignment.Left)
                    lvList.Columns.Add("Tên", CInt(5 * mWidth / 10 - 10), HorizontalAlignment.Left)
                    lvList.Columns.Add("Ghi chú", CInt(3 * mWidth / 10), HorizontalAlignment.Left)

            End Select
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub lvList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvList.DoubleClick

        Try
            ' With no row selected, SelectedItems(0) throws ArgumentOutOfRangeException. The Catch
            ' shows it and the dialog stays open.
            mObjSelected = lvList.SelectedItems(0).Tag
            ' Setting DialogResult on a form opened with ShowDialog closes it and returns this
            ' value to the caller.
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub cmdCommnad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click, cmdDelete.Click, cmdOK.Click, cmdCancel.Click
        Try
            ' sender.name is late-bound, so this dispatch relies on the Name strings of the
            ' buttons listed in Handles. A renamed button no longer matches any case.
            Select Case sender.name
                Case "cmdOK"
                    mObjSelected = lvList.SelectedItems(0).Tag
                    Me.DialogResult = DialogResult.OK

                Case "cmdCancel"
                    Me.DialogResult = DialogResult.Cancel

                Case "cmdAdd"


                Case "cmdDelete"
                    ' Delete and Edit also overwrite mObjSelected; after Edit it can point at a record
                    ' acted on here even if the dialog is then cancelled. The Nothing check only
                    ' covers items without a Tag. An empty selection throws before reaching it.
                    mObjSelected = lvList.SelectedItems(0).Tag
                    If mObjSelected Is Nothing Then Exit Sub
                    ' The record is deleted only after the user presses OK in this confirmation
                    ' box.
                    If MessageBox.Show("Xoá đối tượng này khỏi cơ sở dữ liệu?" & vbCr & vbCr & "Nếu xoá, bạn sẽ không có cách nào khôi phục lại được!", "Xoá đối tượng", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                        ' Delete is called late-bound on the Tag object. The row is removed from
                        ' the list and mObjSelected is cleared only when Delete returns True.
                        If mObjSelected.Delete() Then
                            lvList.SelectedItems(0).Remove()
                            mObjSelected = Nothing
                        End If
                    End If

                Case "cmdEdit"
                    mObjSelected = lvList.SelectedItems(0).Tag
                    If mObjSelected Is Nothing Then Exit Sub
                    ' Show is called late-bound with no arguments on the stored record. It is
                    ' saved only when Show returns True, and the row's displayed text is not
                    ' updated here.
                    If mObjSelected.Show Then
                        ' The save pairing matches cmdAdd_Click: SQL calls save(), Access calls
                        ' save(True).
                        If mObjSelected.DataIOMethod = BNHDatabeseIOMethod.BNHDatabaseSQL Then mObjSelected.save()
                        If mObjSelected.DataIOMethod = BNHDatabeseIOMethod.BNHAccessDabase Then mObjSelected.save(True)
                    End If

            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ' =================================================================
    ' H?   SearchObject
    ' Mô t? :  Tìm ki?m d? li?u trong listview
    ' Tham s? : 
    ' - mStrSearch :   chu?i tìm ki?m
    ' - Lv :      listview ch?a d? li?u c?n tìm
    ' =================================================================
    Public Function SearchObject(ByRef mStrSearch As String, ByRef Lv As ListView, Optional ByVal FindNext As Boolean = False) As ListViewItem
        Dim Count As Integer
        ' A search string that is blank after trimming returns Nothing at once, and the current
        ' selection is left unchanged.
        If (mStrSearch.Trim() = "") Then Return Nothing
        Dim From As Integer

        If (FindNext) Then
            If ((Lv.SelectedItems IsNot Nothing) AndAlso (Lv.SelectedItems.Count > 0)) Then
                ' With FindNext, the search starts at the row after the first selected row, so
                ' calling it again steps through further matches.
                From = Lv.SelectedItems(0).Index + 1
            Else
                From = 0
            End If
        Else
            From = 0
        End If

        If From < 0 Then Exit Function
        ' bat dau tu vi tri
        Dim SearchItem As ListViewItem
        Dim SearchSubItem As ListViewItem.ListViewSubItem
        With Lv
            ' The selection is cleared only after From has been computed from it. Clearing it
            ' first would always make FindNext start at 0.
            .SelectedItems.Clear()
            ' There is no wrap-around. When no row from From onward matches, the function falls
            ' off its end and returns Nothing, and no row is left selected.
            For Count = From To Lv.Items.Count - 1
                SearchItem = Lv.Items(Count)

                ' SubItems includes the item's own text at index 0, so every column, the first one
                ' included, is searched.
                For Each SearchSubItem In SearchItem.SubItems
                    ' Kiem tra subitem voi tu khoa tim kiem
                    If (SearchSubItem.Text.Trim().IndexOf(mStrSearch) >= 0) Or _
                        (SearchSubItem.Text.Trim().ToUpper().IndexOf(mStrSearch.ToUpper()) >= 0) Or _
                        (SearchSubItem.Text.Trim().ToLower().IndexOf(mStrSearch.ToLower()) >= 0) Then


                        ' The exact, upper-case and lower-case tests together make the match
                        ' case-insensitive. For example, searching "AB" matches "xab " because
                        ' "XAB".IndexOf("AB") = 1. Only the row text is trimmed, not the search
                        ' string.
                        SearchItem.Selected = True
                        SearchItem.EnsureVisible()

                        ' Only the first matching row is returned, and it is the only row
                        ' selected.
                        Return SearchItem

                    End If

                    SearchSubItem = Nothing
                Next
                SearchItem = Nothing

            Next
        End With
    End Function

    ' =================================================================
    ' H?   SearchObjectInListview
    ' Mô t? :  Tìm ki?m d? li?u trong listview theo subitem
    ' Tham s? : 
    ' - mStrSearch :   chu?i tìm ki?m
    ' - Lv :      listview ch?a d? li?u c?n tìm
    ' - SubItemSearch : Column c?n tìm ki?m
    ' =================================================================
    Public Function SearchObjectInListview(ByRef mStrSearch As String, ByRef Lv As ListView, ByRef SubItemSearch As Integer, Optional ByVal FindNext As Boolean = False) As ListViewItem
        Dim Count, From As Integer
        Dim SearchItem As ListViewItem
        Dim SearchSubItem As ListViewItem.ListViewSubItem

        If (mStrSearch.Trim() = "") Then Return Nothing

        If (FindNext) Then
            If ((Lv.SelectedItems IsNot Nothing) AndAlso (Lv.SelectedItems.Count > 0)) Then
                From = Lv.SelectedItems(0).Index + 1
            Else
                From = 0
            End If
        Else
            From = 0
        End If

        If From < 0 Then Exit Function

        With Lv
            .SelectedItems.Clear()
            For Count = From To Lv.Items.Count - 1
                SearchItem = Lv.Items(Count)


                ' SubItemSearch must be lower than the row's SubItems count. Otherwise this line
                ' throws ArgumentOutOfRangeException, and the exception reaches the caller because
                ' this function has no Try.
                SearchSubItem = SearchItem.SubItems(SubItemSearch)

                ' Kiem tra subitem voi tu khoa tim kiem
                If (SearchSubItem.Text.Trim().IndexOf(mStrSearch) >= 0) Or _
                    (SearchSubItem.Text.Trim().ToUpper().IndexOf(mStrSearch.ToUpper()) >= 0) Or _
                    (SearchSubItem.Text.Trim().ToLower().IndexOf(mStrSearch.ToLower()) >= 0) Then

                    ' As in SearchObject, the match test is case-insensitive substring search on
                    ' the trimmed cell text. Only the first matching row is selected, and it is
                    ' scrolled into view.
                    SearchItem.Selected = True
                    SearchItem.EnsureVisible()

                    Return SearchItem

                End If

                SearchSubItem = Nothing
                SearchItem = Nothing

            Next
        End With
    End Function

    Private Sub txtMa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged
        Try
            Dim Itm As ListViewItem
            ' Column 0 is searched with FindNext False, so each keystroke finds the first matching
            ' row from the top of the list.
            Itm = Me.SearchObjectInListview(sender.Text.trim, lvList, 0)
            If Not Itm Is Nothing Then
                mObjSelected = Itm.Tag
                ' Ten is read late-bound from the row's Tag, so a row without a Tag throws and is
                ' reported. When nothing matches, txtTen and mObjSelected keep their earlier
                ' values, although the list selection has been cleared.
                txtTen.Text = mObjSelected.Ten
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
