''' <summary>
''' 026_BLFOGiaoDichPhong: the room-stay commands of Start, the dialog worked as a user works it; the
''' stays are then read back through the part's own collection. Helpers: Test_024.
''' </summary>
<TestFixture()> _
Public Class Test_026

    ''' <summary>
    ''' Setup and teardown go through Test_024, so these tests share its watch on message boxes and
    ''' its expected list.
    ''' </summary>
    <SetUp()> _
    Public Sub MoKetNoi()
        Test_024.MoKetNoi()
    End Sub

    <TearDown()> _
    Public Sub DongKetNoi()
        Test_024.DongKetNoi()
    End Sub

    <Test()> _
    Public Sub J026_1_LuuXoaVaLietKeGiaoDichPhong()
        Test_024.Chay("INSERT INTO DMUC_FOPhong (So) VALUES (N'201')")
        ' The arguments to J026_1 are the parent ID, "add", the room number, the check-in and
        ' check-out times, and the price; parent 77 groups this stay for LoadByParent.
        Start.Jobs.J026_1(New String() {"77", "add", "201", "2026-12-10 14:00", "2026-12-12 12:00", "400000"})
        Dim mCol As New BLFOGiaoDichPhong.BFOColGiaoDichPhong With {.DBWork = Start.Program.DBWork}
        mCol.LoadByParent(77)
        Assert.AreEqual("201", mCol.DanhSachPhong)
        ' A price of 400000 over this booking gives a room charge of 400000.
        Assert.AreEqual(400000, mCol.TinhTienPhong())
        Dim mObj As BLFOGiaoDichPhong.BFOGiaoDichPhong = mCol.Cast(Of BLFOGiaoDichPhong.BFOGiaoDichPhong)().Single()
        Start.Jobs.J026_1(New String() {"77", "delete", mObj.ID.ToString()})
        ' The loaded items are cleared first, so a count of zero after the reload can only come
        ' from the database.
        mCol.RemoveAll()
        mCol.LoadByParent(77)
        Assert.AreEqual(0, mCol.Count)
    End Sub

    <Test()> _
    Public Sub J026_1_LuuTruDuoiMotNgayTinhMotDonVi()
        ' The two times are twelve hours apart, less than one 24-hour unit.
        Dim mObj As New BLFOGiaoDichPhong.BFOGiaoDichPhong With {.NgayDat = #12/10/2026 8:00:00 AM#, .NgayTra = #12/10/2026 8:00:00 PM#, .DonGia = 300000, .DonViTinh = TimeSpan.FromHours(24)}
        ' A part unit is still charged as a whole unit, so 12 hours at 300000 per 24 hours costs
        ' 300000.
        Assert.AreEqual(300000, mObj.TinhTienPhong())
    End Sub

    <Test()> _
    Public Sub J026_2_PhongMoiTinhTienVaGhiMiniBar()
        Test_024.Chay("INSERT INTO DMUC_FOPhong (So) VALUES (N'202')")
        Test_024.Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia) VALUES (N'BI', N'Bia', 20000)")
        Test_024.Khi("frmGiaoDichPhong", Sub(f)
                                             Test_024.Go(f, "txtSoPhong", "202")
                                             ' Setting Text raises no Leave event, so OnLeave is
                                             ' called to make the form act on the typed room
                                             ' number.
                                             Test_024.SuKien(Test_024.O(f, "txtSoPhong"), "OnLeave")
                                             Test_024.Go(f, "txtNgayDat", "2026-12-10", "txtNgayTra", "2026-12-13", "txtDonGia", "500000", "txtTyLeGiamTru", "10")
                                             ' The mini-bar dialog watcher is registered before
                                             ' the double-click on the list's first row opens that
                                             ' dialog.
                                             Test_024.Khi("frmGiaoDichSLGiaVatTu1", Sub(g) Test_024.Go(g, "cboHangHoa", "Bia", "txtSoLuong", "3", "cmdOk", "cmdNone"))
                                             Test_024.KichDup(Test_024.O(f, "lvCacGiaoDichMiniBar"), 0)
                                             Test_024.Go(f, "cmdOk", "cmdNone")
                                         End Sub)
        Start.Jobs.J026_2(New String() {})
        Dim mCol As New BLFOGiaoDichPhong.BFOColGiaoDichPhong With {.DBWork = Start.Program.DBWork}
        ' A stay made by J026_2 without a parent ID is read back under parent 0, and the room
        ' number picks it out.
        mCol.LoadByParent(0)
        Dim mObj As BLFOGiaoDichPhong.BFOGiaoDichPhong = mCol.Cast(Of BLFOGiaoDichPhong.BFOGiaoDichPhong)().Single(Function(x) x.Phong.So = "202")
        ' Three days at 500000 gives 1500000; the 10 rate takes off 150000, leaving 1350000.
        Assert.AreEqual(New Double() {1500000, 150000, 1350000}, New Double() {mObj.ThanhTien, mObj.SoTienGiam, mObj.TongSoTien})
        ' Saving a new stay must mark its room with the Key status.
        Assert.AreEqual(BLFOPhong05.BFOPhong.TypeTrangThaiPhong.Key, mObj.Phong.TrangThai)
        CollectionAssert.AreEqual(New String() {"Bia x 3"}, mObj.CacGiaoDichMiniBar.Cast(Of BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1)().Select(Function(d) d.HangHoa.Ten & " x " & d.SoLuong))
    End Sub

    <Test()> _
    Public Sub J026_2_SuaGiaoDichGiuPhongCuaMinhVaTruTienGiamGo()
        ' Room 203 already has status 1, which the stay itself now holds.
        Test_024.Chay("INSERT INTO DMUC_FOPhong (So, TrangThai) VALUES (N'203', 1)")
        Start.Jobs.J026_1(New String() {"78", "add", "203", "2026-12-10 14:00", "2026-12-12 12:00", "400000"})
        Dim nID As Integer = Test_024.Chay("SELECT ID FROM DATA_FOGiaoDichPhong WHERE Parent = 78")
        ' The stay's own room, taken by the stay, is left as it is; a discount amount is typed in.
        Test_024.Khi("frmGiaoDichPhong", Sub(f)
                                             ' OnLeave is raised without retyping the number, so
                                             ' the form checks the stay's own room, which it must
                                             ' accept even though it is taken.
                                             Test_024.SuKien(Test_024.O(f, "txtSoPhong"), "OnLeave")
                                             ' A typed discount amount is used as it is: 3 ×
                                             ' 500000 = 1500000, minus 100000, gives 1400000.
                                             Test_024.Go(f, "txtNgayDat", "2026-12-10", "txtNgayTra", "2026-12-13", "txtDonGia", "500000", "txtSoTienGiam", "100000", "cmdOk")
                                         End Sub)
        Start.Jobs.J026_2(New String() {nID.ToString()})
        Dim mObj As New BLFOGiaoDichPhong.BFOGiaoDichPhong With {.DBWork = Start.Program.DBWork, .ID = nID}
        mObj.Load()
        Assert.AreEqual(New Double() {1500000, 100000, 1400000}, New Double() {mObj.ThanhTien, mObj.SoTienGiam, mObj.TongSoTien})
    End Sub

    <Test()> _
    Public Sub J026_2_PhongGoRoiDoiHoacBoDoKhongBiGiu()
        For Each sSo As String In New String() {"204", "205", "206"}
            Test_024.Chay("INSERT INTO DMUC_FOPhong (So) VALUES (N'" & sSo & "')")
        Next
        ' 204 is typed and then changed to 205, which is taken with OK; 206 is typed in the next
        ' blank entry, which is left with Dừng.
        Test_024.Khi("frmGiaoDichPhong", Sub(f)
                                             ' Each typed number is followed by Leave, just as a
                                             ' user leaving the box would cause it.
                                             For Each sSo As String In New String() {"204", "205"}
                                                 Test_024.Go(f, "txtSoPhong", sSo)
                                                 Test_024.SuKien(Test_024.O(f, "txtSoPhong"), "OnLeave")
                                             Next
                                             ' After cmdOk saves 205, the same form takes 206 as a
                                             ' new entry, and that entry is then left.
                                             Test_024.Go(f, "txtNgayDat", "2026-12-10", "txtNgayTra", "2026-12-11", "txtDonGia", "300000", "cmdOk", "txtSoPhong", "206")
                                             Test_024.SuKien(Test_024.O(f, "txtSoPhong"), "OnLeave")
                                             Test_024.Go(f, "cmdNone")
                                         End Sub)
        Start.Jobs.J026_2(New String() {})
        Dim aTrangThai = New String() {"204", "205", "206"}.Select(Function(s) CInt(Test_024.Chay("SELECT TrangThai FROM DMUC_FOPhong WHERE So = N'" & s & "'")))
        ' Only the room kept when OK was pressed is taken (status 1); the replaced room 204 and
        ' the abandoned room 206 stay at 0.
        CollectionAssert.AreEqual(New Integer() {0, 1, 0}, aTrangThai)
    End Sub

    <Test()> _
    Public Sub J026_2_NgayTraTrongThiKhongLuuGiaoDichMoi()
        Test_024.Chay("INSERT INTO DMUC_FOPhong (So) VALUES (N'207')")
        ' The empty check-out date must bring up one message box containing "Date".
        Test_024.mLoiCho.Add("Date")
        Test_024.Khi("frmGiaoDichPhong", Sub(f)
                                             Test_024.Go(f, "txtSoPhong", "207")
                                             Test_024.SuKien(Test_024.O(f, "txtSoPhong"), "OnLeave")
                                             Test_024.Go(f, "txtNgayDat", "2026-12-10", "txtNgayTra", "", "txtDonGia", "300000", "cmdOk", "cmdNone")
                                         End Sub)
        ' Test_002.Run gives the command's output as text, which must not mention room 207.
        Dim sRa As String = Test_002.Run(AddressOf Start.Jobs.J026_2)
        StringAssert.DoesNotContain("207", sRa)
        ' The room is not marked taken either, since nothing was saved.
        Assert.AreEqual(0, CInt(Test_024.Chay("SELECT TrangThai FROM DMUC_FOPhong WHERE So = N'207'")))
    End Sub

    <Test()> _
    Public Sub J026_2_SuaMaNgayTraTrongThiKhongLuu()
        Test_024.Chay("INSERT INTO DMUC_FOPhong (So, TrangThai) VALUES (N'208', 1)")
        ' Room 208 already has status 1, and the stay added for parent 79 is then edited.
        Start.Jobs.J026_1(New String() {"79", "add", "208", "2026-12-10 14:00", "2026-12-12 12:00", "400000"})
        Dim nID As Integer = Test_024.Chay("SELECT ID FROM DATA_FOGiaoDichPhong WHERE Parent = 79")
        Test_024.mLoiCho.Add("Date")
        Test_024.Khi("frmGiaoDichPhong", Sub(f) Test_024.Go(f, "txtNgayTra", "", "txtDonGia", "600000", "cmdOk"))
        ' The edit must not be reported as saved: the output may not contain "Saved: True".
        StringAssert.DoesNotContain("Saved: True", Test_002.Run(AddressOf Start.Jobs.J026_2, nID.ToString()))
    End Sub

End Class
