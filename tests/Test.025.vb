''' <summary>
''' 025_BLFOGiaoDichKhach: the guest-transaction commands of Start, the dialogs worked as a user works
''' them; the transactions are then read back through the part's own classes. Helpers: Test_024.
''' </summary>
<TestFixture()> _
Public Class Test_025

    ''' <summary>
    ''' Each fixture's setup runs the shared setup, so every test starts with a freshly opened
    ''' connection, the logged-in user and empty lists of message boxes.
    ''' </summary>
    <SetUp()> _
    Public Sub MoKetNoi()
        Test_024.MoKetNoi()
    End Sub

    ''' <summary>
    ''' The shared teardown fails a test whose message boxes do not match the entries added to
    ''' Test_024.mLoiCho, in count and in order.
    ''' </summary>
    <TearDown()> _
    Public Sub DongKetNoi()
        Test_024.DongKetNoi()
    End Sub

    ''' <summary>
    ''' A customer, and a transaction of code sMa for it through J025.1; gives the transaction's ID.
    ''' </summary>
    Private Function GiaoDichMoi(ByVal sMa As String) As Integer
        ' The customer code is "K" followed by sMa, its name "Công ty " followed by sMa and its
        ' contact "Ông " followed by sMa, so later asserts can predict these texts from the code
        ' alone.
        Test_024.Chay("INSERT INTO DMUC_CHKhachHang (Ma, Ten, NguoiGiaoDich) VALUES (N'K" & sMa & "', N'Công ty " & sMa & "', N'Ông " & sMa & "')")
        ' J025_1 is called with "new", the customer code and the transaction code; the new row is
        ' then found again by that code, so each test must use a code no other row has.
        Start.Jobs.J025_1(New String() {"new", "K" & sMa, sMa})
        ' Chay returns an Object, and it is converted to Integer implicitly on return.
        Return Test_024.Chay("SELECT ID FROM DATA_FOGiaoDichKhach WHERE Ma = N'" & sMa & "'")
    End Function

    ''' <summary>A stay "GD" &amp; sSo with room sSo booked through J026.1, a restaurant bill, a goods line and a paper.</summary>
    Private Function GiaoDichDayDu(ByVal sSo As String) As Integer
        ' The stay's code is "GD" followed by sSo, and the room number is sSo.
        Dim nID As Integer = GiaoDichMoi("GD" & sSo)
        Test_024.Chay("INSERT INTO DMUC_FOPhong (So) VALUES (N'" & sSo & "')")
        ' A room line at a price of 400000 goes through the room-stay command, so the stay is
        ' charged by its own code rather than written in directly.
        Start.Jobs.J026_1(New String() {nID.ToString(), "add", sSo, "2026-12-10 14:00", "2026-12-12 12:00", "400000"})
        ' With the 400000 room, this 120000 bill and the 30000 goods line, the expected total is
        ' 400000 + 120000 + 30000 = 550000.
        Test_024.Chay("INSERT INTO DATA_FOGiaoDichNhaHang (Parent, DonGia, TongSoTien) VALUES (" & nID & ", 120000, 120000)")
        Test_024.Chay("INSERT INTO DATA_GiaoDichHangHoaDichVu_KhachHang (Parent, SoLuong, TongSoTien) VALUES (" & nID & ", N'1', 30000)")
        Test_024.Chay("INSERT INTO DATA_CHThongTinGiayTo (Parent, So) VALUES (" & nID & ", N'P" & sSo & "')")
        Return nID
    End Function

    Private Function Nap(ByVal nID As Integer) As BLFOGiaoDichKhach.BFOGiaoDichKhach
        Dim mObj As New BLFOGiaoDichKhach.BFOGiaoDichKhach With {.DBWork = Start.Program.DBWork, .ID = nID}
        mObj.Load()
        Return mObj
    End Function

    <Test()> _
    Public Sub J025_1_TongTienTuCacChiTietVaXoaCaChiTiet()
        Dim nID As Integer = GiaoDichDayDu("251")
        Start.Jobs.J025_1(New String() {nID.ToString()})
        Dim mObj As BLFOGiaoDichKhach.BFOGiaoDichKhach = Nap(nID)
        ' The room list reads "251" because the only room line booked was room 251, and the paper
        ' count is 1 because one paper row was inserted.
        Assert.AreEqual("Công ty GD251 | 251 | 1", mObj.KhachHang.Ten & " | " & mObj.ChiTietPhong.DanhSachPhong & " | " & mObj.ChiTietGiayTo.Count)
        Assert.AreEqual(550000, mObj.TongSoTien)
        Start.Jobs.J025_1(New String() {nID.ToString(), "delete"})
        ' Each entry ends in a key column, so the query reads, for example, "SELECT COUNT(*) FROM
        ' DATA_FOGiaoDichPhong WHERE Parent = " followed by the ID. The delete must remove the
        ' transaction row and every child table's rows.
        For Each sBang As String In New String() {"DATA_FOGiaoDichKhach WHERE ID", "DATA_FOGiaoDichPhong WHERE Parent", "DATA_FOGiaoDichNhaHang WHERE Parent", "DATA_GiaoDichHangHoaDichVu_KhachHang WHERE Parent", "DATA_CHThongTinGiayTo WHERE Parent"}
            Assert.AreEqual(0, Test_024.Chay("SELECT COUNT(*) FROM " & sBang & " = " & nID), sBang)
        Next
    End Sub

    <Test()> _
    Public Sub J025_1_BanSaoLaDoiTuongRiengVaGiuNguyenBanGoc()
        Dim nID As Integer = GiaoDichDayDu("254")
        Dim mObj As BLFOGiaoDichKhach.BFOGiaoDichKhach = Nap(nID)
        ' The copy must get its own ID while the original keeps its ID.
        Dim mCopy As BLFOGiaoDichKhach.BFOGiaoDichKhach = mObj.Copy(False, True)
        Assert.AreEqual(nID, mObj.ID)
        Assert.AreNotEqual(nID, mCopy.ID)
        ' Both the original and the copy must have exactly one row in each child table, so the
        ' child rows are duplicated and not moved.
        For Each nParent As Integer In New Integer() {nID, mCopy.ID}
            For Each sBang As String In New String() {"DATA_FOGiaoDichPhong", "DATA_FOGiaoDichNhaHang", "DATA_GiaoDichHangHoaDichVu_KhachHang", "DATA_CHThongTinGiayTo"}
                Assert.AreEqual(1, Test_024.Chay("SELECT COUNT(*) FROM " & sBang & " WHERE Parent = " & nParent), sBang)
            Next
        Next
        ' Reloading the copy from the database must give the same 550000 total as the original.
        Assert.AreEqual(550000, Nap(mCopy.ID).TongSoTien)
    End Sub

    <Test()> _
    Public Sub J025_2_NhapTheoMaKhachRoiKetThucGiaoDich()
        Test_024.Chay("INSERT INTO DMUC_CHKhachHang (Ma, Ten) VALUES (N'K252', N'Khách Bình')")
        Test_024.Chay("INSERT INTO DMUC_NHNhaHang (Ten) VALUES (N'Nhà hàng Sen')")
        ' Khi is set up before J025_2 is called, because the command's dialog waits for input; the
        ' timer then works the form while that dialog is open.
        Test_024.Khi("frmGiaoDichKhach", Sub(f)
                                             ' The restaurant-bill dialog watcher is registered
                                             ' before the double-click that opens it.
                                             Test_024.Khi("frmGiaoDichNhaHang", Sub(g) Test_024.Go(g, "cboNhaHang", "Nhà hàng Sen", "txtDonGia", "120000", "txtTongSoTien", "120000", "cmdOk"))
                                             Test_024.KichDup(Test_024.O(f, "lvChiTietNhaHang"), 0)
                                             ' cmdOk saves the entry, and cmdNone leaves the blank
                                             ' entry that follows.
                                             Test_024.Go(f, "txtMaKH", "K252", "txtMa", "GD252", "cmdOk", "cmdNone")
                                         End Sub)
        Start.Jobs.J025_2(New String() {})
        ' The code box, cleared for the next entry, is looked up too and reported not found.
        CType(GetType(Test_024).GetField("mLoi", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), List(Of String)).RemoveAll(Function(s) s.StartsWith("Tìm khách hàng"))
        Dim nID As Integer = Test_024.Chay("SELECT ID FROM DATA_FOGiaoDichKhach WHERE Ma = N'GD252'")
        ' The guest's room, still taken, then the check-out dialog confirmed as it opens.
        Test_024.Chay("INSERT INTO DMUC_FOPhong (So, TrangThai) VALUES (N'252', 1)")
        ' The inner query gives the room's ID, which is put straight into the INSERT for the room
        ' line.
        Test_024.Chay("INSERT INTO DATA_FOGiaoDichPhong (Parent, Phong) VALUES (" & nID & ", " & Test_024.Chay("SELECT ID FROM DMUC_FOPhong WHERE So = N'252'") & ")")
        Test_024.Khi("frmGiaoDichKhach", Sub(f) Test_024.Go(f, "cmdOk"))
        Start.Jobs.J025_2(New String() {nID.ToString(), "end"})
        ' Ending the transaction must set the room's status back from 1 to 0.
        Assert.AreEqual(0, Test_024.Chay("SELECT TrangThai FROM DMUC_FOPhong WHERE So = N'252'"))
        Dim mObj As BLFOGiaoDichKhach.BFOGiaoDichKhach = Nap(nID)
        Dim oBill As GiaoDichNhaHang.BFOGiaoDichNhaHang = mObj.ChiTietNhaHang.Cast(Of GiaoDichNhaHang.BFOGiaoDichNhaHang)().Single()
        Assert.AreEqual("Khách Bình | Nhà hàng Sen | 120000 | 120000", mObj.KhachHang.Ten & " | " & oBill.NhaHang.Ten & " | " & oBill.TongSoTien & " | " & mObj.TSTienNhaHang)
        ' The reload must show the one 120000 bill as both the bill total and the restaurant
        ' total, and the flag must read DaKetThuc.
        Assert.AreEqual(BLFOGiaoDichKhach.BFOGiaoDichKhach.TypeFlag.DaKetThuc, mObj.FlagType)
    End Sub

    <Test()> _
    Public Sub J025_2_SuaMaNgayThangTrongThiKhongLuu()
        Dim nID As Integer = GiaoDichMoi("GD255")
        ' Exactly one message box is expected, and its text must contain "Date"; any more or fewer
        ' fails in the teardown.
        Test_024.mLoiCho.Add("Date")
        Test_024.Khi("frmGiaoDichKhach", Sub(f) Test_024.Go(f, "txtMa", "GD255B", "txtNgayThang", "", "cboKhachHang", "Công ty GD255", "cmdOk"))
        Start.Jobs.J025_2(New String() {nID.ToString()})
        ' The empty date blocks the save, so the code typed into the dialog is never stored.
        Assert.AreEqual("GD255", Nap(nID).Ma)
    End Sub

    <Test()> _
    Public Sub J025_3_HoaDonCoCacDongVaTongTienBangChu()
        Dim nID As Integer = GiaoDichMoi("GD253")
        Test_024.Chay("INSERT INTO DATA_FOGiaoDichNhaHang (Parent, DonGia, TongSoTien) VALUES (" & nID & ", 100000, 100000)")
        Test_024.Chay("INSERT INTO DATA_FOGiaoDichNhaHang (Parent, DonGia, TongSoTien) VALUES (" & nID & ", 50000, 50000)")
        Dim ds As DataSet = Nothing
        ' The preview is closed from inside the handler so the command can return. ds stays
        ' Nothing if the grid has no DataTable, and the next assert then fails.
        UI.WhenShown(Of PRINT_Reports.frmPreview)(Sub(f)
                                                      Dim tbl As DataTable = f.Controls.OfType(Of DataGridView)().First().DataSource
                                                      If tbl IsNot Nothing Then ds = tbl.DataSet
                                                      f.Close()
                                                  End Sub)
        Start.Jobs.J025_3(New String() {nID.ToString()})
        Assert.IsNotNull(ds)
        ' The first table has one row for each restaurant bill, two in this test.
        Assert.AreEqual(2, ds.Tables(0).Rows.Count)
        Dim r As DataRow = ds.Tables(1).Rows(0)
        ' HoTen comes from the customer's contact and CoQuan from its name. The total is 100000 +
        ' 50000 = 150000, and its words are BLSpeller's ReadNum of that sum followed by " đồng".
        Assert.AreEqual("Ông GD253 | Công ty GD253 | 150000 | " & New BLData60.BLSpeller().ReadNum(150000) & " đồng", r("HoTen") & " | " & r("CoQuan") & " | " & r("TongSoTien") & " | " & r("TongSoTienChu"))
    End Sub

End Class
