''' <summary>
''' 021_BLFOGiaoDichVatTu1: the charge commands of Start; the charge dialog and its goods-line
''' dialog worked as a user works them; the rows are then read back from the stand-in. Helpers:
''' Test_024.
''' </summary>
<TestFixture()> _
Public Class Test_021

    <SetUp()> _
    Public Sub MoKetNoi()
        ' Connection and watcher set-up are shared with Test_024.
        Test_024.MoKetNoi()
    End Sub

    <TearDown()> _
    Public Sub DongKetNoi()
        Test_024.DongKetNoi()
    End Sub

    <Test()> _
    Public Sub J021_1_ChargesOfAStayListedWithTheirLinesThenDeleted()
        ' TaoHang returns the largest goods ID, taken as the row just inserted.
        Dim nHang As Integer = TaoHang("B21", "Bia 21", 20000)
        ' Charges of 1 and 3 units at 20000 give 20000 and 60000, so a total of 80000.
        For Each n As Integer In New Integer() {1, 3}
            Dim mObj As New BLFOGiaoDichVatTu1.BFOGiaoDichVatTu1("DATA_FOGiaoDichVatTu1") With {.DBWork = Start.Program.DBWork, .Parent = 2101, .So = "T21-" & n, .NgayThang = Date.Today, .TongSoTien = 20000 * n}
            Dim mDong As New BLFOGiaoDichVatTu1.BFOChiTietGiaoDichVatTu1 With {.SoLuong = n, .DonGia = 20000, .ThanhTien = 20000 * n}
            mDong.HangHoa.ID = nHang
            mObj.ColChiTiet.Add(mDong)
            Assert.IsTrue(mObj.Save())
        Next
        Dim s As String = Xuat(Sub() Start.Jobs.J021_1(New String() {"stay", "2101"}))
        StringAssert.Contains("| T21-3 | stay 2101 | guest 0 | 0 | 60000 | free False | Bia 21 x 3", s)
        StringAssert.Contains("Total 80000", s)
        ' The "xoa" run deletes the stay's charges together with their goods lines.
        StringAssert.Contains("Deleted: True", Xuat(Sub() Start.Jobs.J021_1(New String() {"stay", "2101", "xoa"})))
        Assert.AreEqual(0, Test_024.Chay("SELECT COUNT(*) FROM DATA_FOGiaoDichVatTu1 WHERE Parent = 2101"))
        Assert.AreEqual(0, Test_024.Chay("SELECT COUNT(*) FROM DATA_FOChiTietGiaoDichMiniBar WHERE HangHoa = " & nHang))
    End Sub

    <Test()> _
    Public Sub J021_2_MinibarChargeWithCompanyDiscountScVatPostedToTheFolio()
        TaoHang("C21", "Coca 21", 50000)
        ' A room, a guest of company 2102, a minibar discount of 10 for that company, and a stay
        ' linking the room and guest.
        Test_024.Chay("INSERT INTO DMUC_FOPhong (So) VALUES (N'R21')")
        Test_024.Chay("INSERT INTO DATA_FOGuest (GuestName, FistName, Company) VALUES (N'Nguyen', N'An', 2102)")
        Test_024.Chay("INSERT INTO DATA_HDiscountComAgent (Company, MiniBar) VALUES (2102, 10)")
        Test_024.Chay("INSERT INTO DATA_FOTransactRooms (Room, Guest, Status) SELECT MAX(P.ID), MAX(G.ID), 1 FROM DMUC_FOPhong P, DATA_FOGuest G WHERE P.So = N'R21' AND G.Company = 2102")
        Dim nStay As Integer = Test_024.Chay("SELECT MAX(ID) FROM DATA_FOTransactRooms")
        Test_024.Khi("frmGiaoDichVatTu1", Sub(f)
                                               Test_024.Go(f, "txtRoomNo", "R21")
                                               ' The lost-focus event is raised by hand after the
                                               ' room number is typed, as leaving the box would do.
                                               Test_024.SuKien(Test_024.O(f, "txtRoomNo"), "OnLostFocus")
                                               ' Queued before the double-click that opens the
                                               ' goods-line dialog: 2 units at 50000 is 100000.
                                               Test_024.Khi("frmChiTietGiaoDichVatTu1", Sub(g) Test_024.Go(g, "cboHangHoa", "Coca 21", "txtSoLuong", "2", "cmdOk", "cmdCancel"))
                                               Test_024.KichDup(Test_024.O(f, "lvColChiTiet"), 0)
                                               Test_024.Go(f, "txtSo", "MB21", "cmdOk", "cmdNone")
                                           End Sub)
        StringAssert.Contains("| MB21 | stay " & nStay & " |", Xuat(Sub() Start.Jobs.J021_2(New String() {"minibar"})))
        ' 100000 less 10% company discount, 5% SC, VAT 10% on amount plus SC: 90000 + 4500 + 9450.
        Dim nID As Integer = Test_024.Chay("SELECT ID FROM DATA_FOGiaoDichVatTu1 WHERE So = N'MB21' AND TyLeGiamTru = 10 AND TongSoTien = 103950 AND Parent = " & nStay)
        Assert.AreEqual(1, Test_024.Chay("SELECT COUNT(*) FROM DATA_FOChiTietGiaoDichMiniBar WHERE SoLuong = 2 AND Parent = " & nID))
        Assert.AreEqual(103950.0, Test_024.Chay("SELECT ThanhTien FROM DATA_FOFolio WHERE FlagParent = 2 AND MaTK = N'202' AND InHouse = " & nStay & " AND ParentRoot = " & nID))
        ' A new charge is logged with the minibar insert code.
        Assert.AreEqual(1, Test_024.Chay("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 65 AND ActionID = 30 AND ObjectID = " & nID))
    End Sub

    Private Function TaoHang(ByVal sMa As String, ByVal sTen As String, ByVal nGia As Double) As Integer
        ' The values are written into the SQL text rather than passed as parameters.
        Test_024.Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia) VALUES (N'" & sMa & "', N'" & sTen & "', " & nGia & ")")
        Return Test_024.Chay("SELECT MAX(ID) FROM DMUC_CHHangHoaDichVu")
    End Function

    Private Function Xuat(ByVal lenh As Action) As String
        ' Same capture as Test_020's Chay: Console.Out is restored in Finally.
        Dim cu As IO.TextWriter = Console.Out
        Dim sw As New IO.StringWriter()
        Console.SetOut(sw)
        Try
            lenh()
        Finally
            Console.SetOut(cu)
        End Try
        Return sw.ToString()
    End Function

End Class
