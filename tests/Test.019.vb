''' <summary>
''' 019_LorreVia: each catalogue command of Start worked as a user works it, typing into the real
''' dialogs and pressing their buttons; the rows are then read back from the stand-in.
''' </summary>
<TestFixture()> _
Public Class Test_019

    ''' <summary>
    ''' Shared because the timer ticks in the Shared Khi write to it; it collects every message box
    ''' and every failing form action, and TearDown fails the test unless it is empty.
    ''' </summary>
    Private Shared mLoi As New List(Of String)
    ''' <summary>
    ''' Each timer Khi starts is kept here so TearDown can dispose it, including watchers whose form
    ''' never appeared.
    ''' </summary>
    Private Shared mDongHo As New List(Of Timer)

    <SetUp()> _
    Public Sub MoKetNoi()
        ' Each test gets a fresh connection from StandIn.Open as the program's DBWork before any
        ' command runs; DongKetNoi closes it.
        Start.Program.DBWork = StandIn.Open()
        ' The list is Shared and outlives the test instance, so it is cleared before each test.
        mLoi.Clear()
        ' A message box would wait for a user: it is noted and closed, and fails the test.
        Khi("MessageBoxForm", Sub(f)
                                  ' The caption and the text of every control on the box are
                                  ' joined with spaces, so the failure shows what the box said.
                                  mLoi.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                  ' Closing the modal box lets the command under test go on
                                  ' instead of waiting on it.
                                  f.Close()
                              End Sub, True)
    End Sub

    <TearDown()> _
    Public Sub DongKetNoi()
        ' Disposing stops any watcher still waiting, so its Tick cannot act on a form opened by a
        ' later test.
        mDongHo.ForEach(Sub(t) t.Dispose())
        mDongHo.Clear()
        ' The connection is closed before the assertion, so a failed check still releases it.
        Start.Program.DBWork.Close()
        Assert.IsEmpty(mLoi)
    End Sub

    <Test()> _
    Public Sub J019_1_NhomConThemTuCayHienTrongCay()
        ' Filled inside the tree dialog while it is open, then compared after the command returns.
        Dim aCon As New List(Of String)
        ' The tree starts empty: groups other tests entered are taken out first.
        Doc("DELETE FROM DMUC_CHNhomHang WHERE Ma <> @p", "")
        ' Watchers are queued before the command runs, because the command shows its dialogs
        ' modally and only returns after they close; this one enters NH1 and then presses cmdNone.
        Khi("frmNhomHang", Sub(f) Go(f, "txtMa", "NH1", "txtTen", "Thực phẩm", "cmdOK", "cmdNone"))
        Khi("frmTreeList", Sub(f)
                               Dim tv As TreeView = O(f, "tvTree"), lv As ListView = O(f, "lvListview")
                               ' With the root and the first list row selected, the new group is
                               ' expected to go under that row; the Parent assertion at the end
                               ' checks this.
                               tv.SelectedNode = tv.Nodes(0)
                               lv.Items(0).Selected = True
                               ' Queued before the click, because mnuAddObject opens the entry
                               ' dialog modally and PerformClick returns only after it closes.
                               Khi("frmNhomHang", Sub(g) Go(g, "txtMa", "NH1.1", "txtTen", "Rau", "cmdOK", "cmdNone"))
                               ' The menu field is reached through CObj's late binding, since it
                               ' is not a member of Form.
                               CObj(f).mnuAddObject.PerformClick()
                               ' Assigning the node that is already selected raises no selection
                               ' event, so clearing it first makes the root's children be read
                               ' again.
                               tv.SelectedNode = Nothing
                               tv.SelectedNode = tv.Nodes(0)
                               ' Expected to hold exactly the one new child, "Rau", as the first
                               ' assertion checks.
                               aCon.AddRange(tv.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                               ' The second row is where the new group is expected after the
                               ' reload; it is picked before OK.
                               lv.Items(1).Selected = True
                               Menu(tv, "Đồng ý")
                           End Sub)
        Start.Jobs.J019_1(New String() {"them"})
        CollectionAssert.AreEqual(New String() {"Rau"}, aCon)
        ' The ID of NH1 must equal the Parent stored on NH1.1.
        Assert.AreEqual(Doc("SELECT ID FROM DMUC_CHNhomHang WHERE Ma = @p", "NH1"), Doc("SELECT Parent FROM DMUC_CHNhomHang WHERE Ma = @p", "NH1.1"))
    End Sub

    <Test()> _
    Public Sub J019_1_SaoChepNhomRoiSuaNhomGocSuaDungNhomGoc()
        ' The copy is saved as a row of its own; the copied row then still edits its own group.
        Doc("DELETE FROM DMUC_CHNhomHang WHERE Ma <> @p", "")
        Khi("frmNhomHang", Sub(f) Go(f, "txtMa", "NH2", "txtTen", "Đồ uống", "cmdOK", "cmdNone"))
        Khi("frmTreeList", Sub(f)
                               Dim tv As TreeView = O(f, "tvTree"), lv As ListView = O(f, "lvListview")
                               tv.SelectedNode = tv.Nodes(0)
                               lv.Items(0).Selected = True
                               Khi("frmNhomHang", Sub(g) Go(g, "txtMa", "NH2.1", "txtTen", "Bia", "cmdOK", "cmdNone"))
                               CObj(f).mnuAddObject.PerformClick()
                               ' Clearing first leaves only the second row selected, so the copy
                               ' acts on that row alone.
                               lv.SelectedItems.Clear()
                               lv.Items(1).Selected = True
                               Menu(tv, "Sao chép và dán đối tượng")
                               ' After the paste the selection is set again on the second row, so
                               ' the edit goes to the row that was copied.
                               lv.SelectedItems.Clear()
                               lv.Items(1).Selected = True
                               ' Only the name is changed, and the edit dialog closes on OK, so no
                               ' cmdNone follows.
                               Khi("frmNhomHang", Sub(g) Go(g, "txtTen", "Bia chai", "cmdOK"))
                               CObj(f).mnuEditObject.PerformClick()
                               Menu(tv, "Đồng ý")
                           End Sub)
        Start.Jobs.J019_1(New String() {"them"})
        ' The row saved first, with the smaller ID, carries the edit.
        Assert.AreEqual("Bia chai", Doc("SELECT Ten FROM DMUC_CHNhomHang WHERE ID = (SELECT MIN(ID) FROM DMUC_CHNhomHang WHERE Ma = @p)", "NH2.1"))
        ' The copy, with the larger ID, keeps the old name, which shows it was saved as a row of
        ' its own.
        Assert.AreEqual("Bia", Doc("SELECT Ten FROM DMUC_CHNhomHang WHERE ID = (SELECT MAX(ID) FROM DMUC_CHNhomHang WHERE Ma = @p)", "NH2.1"))
    End Sub

    <Test()> _
    Public Sub J019_2_TaiKhoanKhongMaVanLuuVaTaiKhoanConChonTrongCay()
        ' Filled inside the tree dialog, so the name of the root can be checked after the command
        ' returns.
        Dim sGoc As String = Nothing
        ' Only a name is typed, with no code.
        Khi("frmHeThongTaiKhoan", Sub(f) Go(f, "txtTen", "Tiền mặt", "cmdOK", "cmdNone"))
        Khi("frmTreeList", Sub(f)
                               ' The root of the tree is expected to be the account just entered.
                               sGoc = CType(O(f, "tvTree"), TreeView).Nodes(0).Text
                               ChonConMoi(f, "frmHeThongTaiKhoan", "1111", "Tiền Việt Nam")
                           End Sub)
        ' The child's code and name must appear, tab-separated, in the text Test_002.Run returns.
        StringAssert.Contains(vbTab & "1111" & vbTab & "Tiền Việt Nam", Test_002.Run(AddressOf Start.Jobs.J019_2, "them"))
        Assert.AreEqual("Tiền mặt", sGoc)
        ' The account entered without a code was still saved.
        Assert.AreEqual("", Doc("SELECT Ma FROM DMUC_CHHeThongTaiKhoan WHERE Ten = @p", "Tiền mặt"))
    End Sub

    <Test()> _
    Public Sub J019_3_PhanLoaiNhapRoiSua()
        Khi("frmPhanLoaiSanPham", Sub(f) Go(f, "txtMa", "L1", "txtTen", "Loại một", "cmdOK", "cmdNone"))
        Start.Jobs.J019_3(New String() {"them"})
        ' Adds L1.1 under the root of the tree dialog that the "cay" run shows.
        Khi("frmTreeList", Sub(f) ChonConMoi(f, "frmPhanLoaiSanPham", "L1.1", "Loại một A"))
        StringAssert.Contains(vbTab & "L1.1" & vbTab, Test_002.Run(AddressOf Start.Jobs.J019_3, "cay"))
        ' The list pick and then the edit dialog are queued before "sua", in the order the command
        ' shows them.
        Khi("frmListview", Sub(f) Chon(f, "L1"))
        Khi("frmPhanLoaiSanPham", Sub(f) Go(f, "txtTen", "Loại 1", "cmdOK"))
        Start.Jobs.J019_3(New String() {"sua"})
        Assert.AreEqual("Loại 1", Doc("SELECT Ten FROM DMUC_CHPhanLoaiThanhPham WHERE Ma = @p", "L1"))
    End Sub

    <Test()> _
    Public Sub J019_4_ThoiGianDuTruNhapRoiXoa()
        Khi("frmThoiGianDuTruVatTu", Sub(f) Go(f, "txtMa", "T30", "txtTen", "30 ngày", "cmdOK", "cmdNone"))
        Start.Jobs.J019_4(New String() {"them"})
        Assert.AreEqual("30 ngày", Doc("SELECT Ten FROM DMUC_CHThoiGianDuTru WHERE Ma = @p", "T30"))
        Khi("frmTreeList", Sub(f) ChonConMoi(f, "frmThoiGianDuTruVatTu", "T30.1", "30 ngày A"))
        StringAssert.Contains(vbTab & "T30.1" & vbTab, Test_002.Run(AddressOf Start.Jobs.J019_4, "cay"))
        Khi("frmListview", Sub(f) Chon(f, "T30"))
        Start.Jobs.J019_4(New String() {"xoa"})
        ' ExecuteScalar returns Nothing when no row matches, so a null here shows the row was
        ' deleted.
        Assert.IsNull(Doc("SELECT Ten FROM DMUC_CHThoiGianDuTru WHERE Ma = @p", "T30"))
    End Sub

    <Test()> _
    Public Sub J019_5_KhachHangNhapHienTrongDanhSach()
        Dim aDong As New List(Of String)
        ' The tax code does not appear in the list checked below, so it is read back from the
        ' table instead.
        Khi("frmKhachHang", Sub(f) Go(f, "txtMa", "KH1", "txtTen", "Công ty A", "txtMaSoThue", "0101", "cmdOk", "cmdNone"))
        Start.Jobs.J019_5(New String() {"them"})
        ' With Nothing the rows are noted and Cancel is pressed; with no arguments the command
        ' only shows its list.
        Khi("frmListview", Sub(f) Chon(f, Nothing, aDong))
        Start.Jobs.J019_5(New String() {})
        CollectionAssert.Contains(aDong, "KH1|Công ty A|")
        ' The tax code typed into txtMaSoThue was saved with the row.
        Assert.AreEqual("0101", Doc("SELECT MaSoThue FROM DMUC_CHKhachHang WHERE Ma = @p", "KH1"))
    End Sub

    <Test()> _
    Public Sub J019_6_KhoHangNhapSuaXoa()
        Khi("frmKhoHang", Sub(f) Go(f, "txtMa", "K01", "txtTen", "Kho chính", "cmdOk", "cmdNone"))
        Start.Jobs.J019_6(New String() {"them"})
        ' Each run of the command gets its own list watcher, since a watcher without bLap stops
        ' after the first form it finds.
        Khi("frmListview", Sub(f) Chon(f, "K01"))
        Khi("frmKhoHang", Sub(f) Go(f, "txtTen", "Kho tổng", "cmdOk"))
        Start.Jobs.J019_6(New String() {"sua"})
        Assert.AreEqual("Kho tổng", Doc("SELECT Ten FROM DMUC_KHKhoHang WHERE Ma = @p", "K01"))
        Khi("frmListview", Sub(f) Chon(f, "K01"))
        Start.Jobs.J019_6(New String() {"xoa"})
        Assert.IsNull(Doc("SELECT Ten FROM DMUC_KHKhoHang WHERE Ma = @p", "K01"))
    End Sub

    <Test()> _
    Public Sub J019_7_LyDoNhapHienTrongDanhSach()
        Dim aDong As New List(Of String)
        ' One dialog session enters two reasons: after each OK the dialog stays open for the next,
        ' and cmdNone ends it.
        Khi("frmLyDoXuatNhap", Sub(f) Go(f, "txtTen", "Nhập mua", "cmdOK", "txtTen", "Xuất bán", "cmdOK", "cmdNone"))
        Start.Jobs.J019_7(New String() {"them"})
        Khi("frmListview", Sub(f) Chon(f, "Xuất bán", aDong))
        Start.Jobs.J019_7(New String() {})
        ' Both reasons are listed in entry order, with the name in each of their two cells.
        CollectionAssert.AreEqual(New String() {"Nhập mua|Nhập mua", "Xuất bán|Xuất bán"}, aDong)
    End Sub

    <Test()> _
    Public Sub J019_8_PhuongThucNhapHienTrongDanhSach()
        ' The kind s chooses the entry dialog, the first argument of J019_8 and, in the later
        ' test, the table name.
        For Each s As String In New String() {"ThanhToan", "VanChuyen", "XuatHang", "DongGoi"}
            ' A new list for each kind, captured by that kind's watcher.
            Dim aDong As New List(Of String)
            Khi("frmPhuongThuc" & s, Sub(f) Go(f, "txtTen", s, "cmdOK", "cmdNone"))
            Start.Jobs.J019_8(New String() {s, "them"})
            Khi("frmListview", Sub(f) Chon(f, Nothing, aDong))
            Start.Jobs.J019_8(New String() {s})
            ' s is the assertion message, so a failure names the kind.
            CollectionAssert.AreEqual(New String() {s & "|" & s}, aDong, s)
        Next
    End Sub

    <Test()> _
    Public Sub J019_6_HuyChonSauKhiTimKhongXoa()
        Khi("frmKhoHang", Sub(f) Go(f, "txtMa", "K02", "txtTen", "Kho phụ", "cmdOk", "cmdNone"))
        Start.Jobs.J019_6(New String() {"them"})
        ' A code is typed into the pick list's search box, and then Cancel is pressed, so no row
        ' is picked.
        Khi("frmListview", Sub(f) Go(f, "txtMa", "K02", "cmdCancel"))
        Start.Jobs.J019_6(New String() {"xoa"})
        ' With nothing picked, "xoa" deleted nothing.
        Assert.AreEqual("Kho phụ", Doc("SELECT Ten FROM DMUC_KHKhoHang WHERE Ma = @p", "K02"))
    End Sub

    <Test()> _
    Public Sub J019_8_HuyChonSauKhiTimKhongXoa()
        For Each s As String In New String() {"ThanhToan", "VanChuyen", "XuatHang", "DongGoi"}
            ' The " 2" suffix keeps these rows apart from the single row per kind that
            ' J019_8_PhuongThucNhapHienTrongDanhSach expects.
            Dim sTen As String = s & " 2"
            Khi("frmPhuongThuc" & s, Sub(f) Go(f, "txtTen", sTen, "cmdOK", "cmdNone"))
            Start.Jobs.J019_8(New String() {s, "them"})
            Khi("frmListview", Sub(f) Go(f, "txtMa", sTen, "cmdCancel"))
            Start.Jobs.J019_8(New String() {s, "xoa"})
            Assert.AreEqual(sTen, Doc("SELECT Ten FROM DMUC_CHPhuongThuc" & s & " WHERE Ten = @p", sTen), s)
            ' The row is removed after the check, so it is not left behind for later listings.
            Doc("DELETE FROM DMUC_CHPhuongThuc" & s & " WHERE Ten = @p", sTen)
        Next
    End Sub

#Region " Helpers "
    ''' <summary>
    ''' Runs action on the next visible form whose class is named sForm (the forms of 019 are
    ''' Friend); bLap keeps watching after that. A failing action is noted and closes the form.
    ''' </summary>
    Private Shared Sub Khi(ByVal sForm As String, ByVal action As Action(Of Form), Optional ByVal bLap As Boolean = False)
        ' Windows Forms timer ticks are dispatched by the message loop, which a modal ShowDialog
        ' keeps running, so the action runs while the command is blocked in its dialog; the timer
        ' polls every 50 ms.
        Dim t As New Timer()
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               ' Matching is by class name and visibility, since the Friend forms
                               ' cannot be named as types here.
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = sForm)
                               If f Is Nothing Then Return
                               ' The timer stops before the action runs, because the action's own
                               ' modal dialogs keep ticks coming and would otherwise run it again
                               ' on the same form.
                               If Not bLap Then t.Stop()
                               Try
                                   action(f)
                               Catch ex As Exception
                                   ' The message is noted and the form closed, so the command
                                   ' under test returns and TearDown fails the test.
                                   mLoi.Add(sForm & ": " & ex.Message)
                                   f.Close()
                               End Try
                           End Sub
        ' Recorded for disposal in TearDown.
        mDongHo.Add(t)
        t.Start()
    End Sub

    Private Shared Function O(ByVal f As Form, ByVal sTen As String) As Control
        ' Searches nested containers too; if no control has that name, indexing the empty result
        ' throws.
        Return f.Controls.Find(sTen, True)(0)
    End Function

    ''' <summary>
    ''' Works a dialog: a box's name is followed by the text typed into it; a button's name
    ''' ("cmd...") presses it.
    ''' </summary>
    Private Shared Sub Go(ByVal f As Form, ByVal ParamArray aGo() As String)
        ' Example: ("txtMa", "NH1", "cmdOK") sets txtMa at i = 0, skips to i = 2 and presses
        ' cmdOK; a box name must always be followed by its text.
        Dim i As Integer = 0
        Do While i < aGo.Length
            If aGo(i).StartsWith("cmd") Then
                CType(O(f, aGo(i)), Button).PerformClick()
            Else
                O(f, aGo(i)).Text = aGo(i + 1)
                i += 1
            End If
            i += 1
        Loop
    End Sub

    ''' <summary>
    ''' Works the tree dialog f: selects its root, adds a child there through the entry dialog
    ''' sForm, then picks only that new row and presses OK.
    ''' </summary>
    Private Shared Sub ChonConMoi(ByVal f As Form, ByVal sForm As String, ByVal sMa As String, ByVal sTen As String)
        ' Adds the child through the add menu, as J019_1 does, but picks the last list row as the
        ' new one.
        Dim tv As TreeView = O(f, "tvTree"), lv As ListView = O(f, "lvListview")
        tv.SelectedNode = tv.Nodes(0)
        lv.Items(0).Selected = True
        Khi(sForm, Sub(g) Go(g, "txtMa", sMa, "txtTen", sTen, "cmdOK", "cmdNone"))
        CObj(f).mnuAddObject.PerformClick()
        ' Clearing first leaves only the new row selected when OK is chosen.
        lv.SelectedItems.Clear()
        lv.Items(lv.Items.Count - 1).Selected = True
        Menu(tv, "Đồng ý")
    End Sub

    Private Shared Sub Menu(ByVal c As Control, ByVal sMuc As String)
        ' First throws if no context-menu item has exactly that text, which Khi then notes as a
        ' failure.
        c.ContextMenu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = sMuc).PerformClick()
    End Sub

    ''' <summary>
    ''' Works the pick list: notes its rows (cells joined by |) into aDong when given, then picks the
    ''' row whose first cell is sText and presses OK, or presses Cancel when sText is Nothing.
    ''' </summary>
    Private Shared Sub Chon(ByVal f As Form, ByVal sText As String, Optional ByVal aDong As List(Of String) = Nothing)
        ' The pick list's view is named lvList, not lvListview as in the tree dialog.
        Dim lv As ListView = O(f, "lvList")
        ' Each row becomes its cells joined by "|", e.g. "Nhập mua|Nhập mua".
        If aDong IsNot Nothing Then aDong.AddRange(lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))))
        If sText Is Nothing Then
            Go(f, "cmdCancel")
        Else
            ' First throws if no row's first cell equals sText.
            lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = sText).Selected = True
            Go(f, "cmdOK")
        End If
    End Sub

    Private Shared Function Doc(ByVal sSQL As String, ByVal p As String) As Object
        ' Each call opens and closes its own connection, apart from the program's DBWork.
        Using cn As SqlConnection = StandIn.Open(), cmd As New SqlCommand(sSQL, cn)
            cmd.Parameters.AddWithValue("@p", p)
            ' Returns the first column of the first row, or Nothing when no row matches.
            Return cmd.ExecuteScalar()
        End Using
    End Function
#End Region

    <Test()> _
    Public Sub J019_5_6_TenXoaTrangThiKhongLuu()
        ' A name typed and then cleared leaves OK disabled, so nothing is saved.
        Khi("frmKhachHang", Sub(f) Go(f, "txtMa", "KH9", "txtTen", "Công ty B", "txtTen", "", "cmdOk", "cmdNone"))
        ' OK stays disabled once the name is cleared, so only cmdNone ends the dialog.
        Start.Jobs.J019_5(New String() {"them"})
        Khi("frmKhoHang", Sub(f) Go(f, "txtMa", "K09", "txtTen", "Kho phụ", "txtTen", "", "cmdOk", "cmdNone"))
        Start.Jobs.J019_6(New String() {"them"})
        ' Neither the customer nor the warehouse row exists.
        Assert.IsNull(Doc("SELECT ID FROM DMUC_CHKhachHang WHERE Ma = @p", "KH9"))
        Assert.IsNull(Doc("SELECT ID FROM DMUC_KHKhoHang WHERE Ma = @p", "K09"))
    End Sub

End Class
