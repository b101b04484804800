''' <summary>
''' 023_LaundryDry: the housekeeping commands of Start, their dialogs worked as a user works them;
''' the rows are then read back from the stand-in. Helpers: Test_024.
''' </summary>
<TestFixture()> _
Public Class Test_023

    ''' <summary>
    ''' Runs before every test in the fixture, so each test begins after Test_024.MoKetNoi;
    ''' DongKetNoi in the TearDown below is its pair and runs after each test.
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
    Public Sub J023_1_GarmentsEnteredThenAPriceChanged()
        Test_024.Khi("frmDMUC_HSKPQuanAoGiatLa", Sub(f) Test_024.Go(f, "txtMa", "S231", "txtTen", "Shirt 231", "txtLaundryUSD", "2", "txtDryCleaningUSD", "3", "txtPressingOnlyUSD", "1.5", "cmdOk", "cmdNone"))
        ' With no arguments J023_1 prints the whole price list; the row must show the code, the
        ' name and then the laundry, dry-cleaning and pressing prices in that order.
        StringAssert.Contains("| S231 | Shirt 231 | 2 | 3 | 1.5", Xuat(Sub() Start.Jobs.J023_1(New String() {})))
        Dim nID As Integer = Test_024.Chay("SELECT ID FROM DMUC_HSKPQuanAoGiatLa WHERE Ma = N'S231'")
        ' Only the laundry price changes here, and cmdOk is pressed without cmdNone.
        Test_024.Khi("frmDMUC_HSKPQuanAoGiatLa", Sub(f) Test_024.Go(f, "txtLaundryUSD", "2.5", "cmdOk"))
        ' Passing the row's ID makes J023_1 edit that garment. Seeing 2.5 beside the same code and
        ' name shows the update reached the existing row and did not insert a second one.
        StringAssert.Contains("| S231 | Shirt 231 | 2.5 |", Xuat(Sub() Start.Jobs.J023_1(New String() {nID})))
        ' Insert and update are both logged (price-list table 87).
        Assert.AreEqual(2, Test_024.Chay("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 87 AND ObjectID = " & nID))
    End Sub

    <Test()> _
    Public Sub J023_2_VoucherFromTheGridWithLinesAndFolioPosting()
        Dim nHang As Integer = Hang("S232", 2)
        Dim nStay As Integer = Khach("R232")
        Test_024.Khi("frmGiaoDichQAGL", Sub(f) O(f, "Laundry", nHang, 3, "txtSo", "L232", "cmdOk", "cmdNone"))
        StringAssert.Contains("| L232 | " & nStay & " | 6 |", Xuat(Sub() Start.Jobs.J023_2(New String() {nStay})))
        Dim nID As Integer = Test_024.Chay("SELECT ID FROM DATA_GiaoDichQuanAoGiatLa WHERE So = N'L232'")
        ' The voucher line amount is the garment's laundry price of 2 times the quantity of 3
        ' typed into the grid, so 6; it is stored as a line with FlagType 0 under the voucher's
        ' ID.
        Assert.AreEqual(6.0, Test_024.Chay("SELECT ThanhTien FROM DATA_FOChiTietGiaoDichLaundry WHERE SoLuong = 3 AND FlagType = 0 AND HangHoa = " & nHang & " AND Parent = " & nID))
        ' The folio line under account 203 for this stay must carry the voucher's total, not a
        ' line amount, so the total is read back first.
        Dim nTong As Double = Test_024.Chay("SELECT TongSoTien FROM DATA_GiaoDichQuanAoGiatLa WHERE ID = " & nID)
        Assert.AreEqual(nTong, Test_024.Chay("SELECT ThanhTien FROM DATA_FOFolio WHERE MaTK = N'203' AND InHouse = " & nStay & " AND ParentRoot = " & nID))
        ' Edited, the voucher gets new lines and its folio line the new total.
        Test_024.Khi("frmGiaoDichQAGL", Sub(f) O(f, "Laundry", nHang, 4, "cmdOk"))
        ' Passing both the stay and the voucher ID opens the existing voucher; the form sets a
        ' quantity of 4, so the lines should now come to 8.
        StringAssert.Contains("Saved: True", Xuat(Sub() Start.Jobs.J023_2(New String() {nStay, nID})))
        ' One line in all, and that line with quantity 4, shows the edit replaces the old line of
        ' quantity 3 rather than adding to it.
        Assert.AreEqual(1, Test_024.Chay("SELECT COUNT(*) FROM DATA_FOChiTietGiaoDichLaundry WHERE Parent = " & nID))
        Assert.AreEqual(1, Test_024.Chay("SELECT COUNT(*) FROM DATA_FOChiTietGiaoDichLaundry WHERE SoLuong = 4 AND Parent = " & nID))
        Assert.Greater(Test_024.Chay("SELECT TongSoTien FROM DATA_GiaoDichQuanAoGiatLa WHERE ID = " & nID), nTong)
        ' The folio line is found by ParentRoot alone, so it must have been updated in place to
        ' the new, larger total, not left at 6.
        Assert.AreEqual(Test_024.Chay("SELECT TongSoTien FROM DATA_GiaoDichQuanAoGiatLa WHERE ID = " & nID), Test_024.Chay("SELECT ThanhTien FROM DATA_FOFolio WHERE MaTK = N'203' AND ParentRoot = " & nID))
    End Sub

    <Test()> _
    Public Sub VoucherWhoseSaveFailsStaysOnTheFormForAnotherOk()
        Dim nHang As Integer = Hang("S239", 2)
        Dim nStay As Integer = Khach("R239")
        ' "SqlDateTime" goes into Test_024.mLoiCho before the dialog runs, the same way the
        ' emptied-grid test below adds its expected message.
        Test_024.mLoiCho.Add("SqlDateTime")
        ' A year typed short (202) fails the save; the date put right, the second OK saves it.
        Test_024.Khi("frmGiaoDichQAGL", Sub(f)
                                            ' The form's default date is kept so it can be typed
                                            ' back after the bad year, letting the second OK
                                            ' succeed.
                                            Dim sNgay As String = Test_024.O(f, "txtNgayThang").Text
                                            O(f, "Laundry", nHang, 3, "txtSo", "L239", "txtNgayThang", "05/01/202", "cmdOk", "txtNgayThang", sNgay, "cmdOk", "cmdNone")
                                        End Sub)
        Start.Jobs.J023_2(New String() {nStay})
        ' Exactly one row shows the failed first OK left nothing behind and the second OK saved
        ' once.
        Assert.AreEqual(1, Test_024.Chay("SELECT COUNT(*) FROM DATA_GiaoDichQuanAoGiatLa WHERE So = N'L239' AND Parent = " & nStay))
    End Sub

    <Test()> _
    Public Sub VoucherEditedWithItsGridEmptiedAndCancelledKeepsItsLines()
        Dim nHang As Integer = Hang("S242", 2)
        Dim nStay As Integer = Khach("R242")
        ' A voucher with a total of 6 is built directly with one line of 3 at 2, so the dialog
        ' opens on existing data.
        Dim nID As Integer = Test_024.Chay("INSERT INTO DATA_GiaoDichQuanAoGiatLa (Parent, So, ThanhTien, TongSoTien) VALUES (" & nStay & ", N'E242', 6, 6); SELECT SCOPE_IDENTITY()")
        Test_024.Chay("INSERT INTO DATA_FOChiTietGiaoDichLaundry (Parent, HangHoa, SoLuong, DonGia, ThanhTien, FlagType) VALUES (" & nID & ", " & nHang & ", 3, 2, 6, 0)")
        Test_024.mLoiCho.Add("must input details")
        ' A quantity of 0 empties the only row. OK is then refused with the message registered
        ' above, and Cancel leaves the dialog.
        Test_024.Khi("frmGiaoDichQAGL", Sub(f) O(f, "Laundry", nHang, 0, "cmdOk", "cmdCancel"))
        Start.Jobs.J023_2(New String() {nStay, nID})
        ' After the refused save and the Cancel, the stored line must still be there.
        Assert.AreEqual(1, Test_024.Chay("SELECT COUNT(*) FROM DATA_FOChiTietGiaoDichLaundry WHERE Parent = " & nID))
    End Sub

    <Test()> _
    Public Sub J023_3_ListsAndAVoucherMovedToAnotherStay()
        Dim nStay As Integer = Khach("R233")
        ' Two March vouchers for one stay: L233 charged 12, and F233 marked free with a total of
        ' 0.
        Test_024.Chay("INSERT INTO DATA_GiaoDichQuanAoGiatLa (Parent, NgayThang, So, TongSoTien, FreeCharge) VALUES (" & nStay & ", '2031-03-05', N'L233', 12, 0)")
        Test_024.Chay("INSERT INTO DATA_GiaoDichQuanAoGiatLa (Parent, NgayThang, So, TongSoTien, FreeCharge) VALUES (" & nStay & ", '2031-03-06', N'F233', 0, 1)")
        ' "ngay" lists by date range. The total is 12 + 0 = 12, and one voucher counts as free of
        ' charge.
        Dim s As String = Xuat(Sub() Start.Jobs.J023_3(New String() {"ngay", "2031-03-01", "2031-03-31"}))
        StringAssert.Contains("Total: 12", s)
        StringAssert.Contains("Free of charge: 1", s)
        ' "mien" lists only the free vouchers, so F233 must appear.
        StringAssert.Contains("| F233 |", Xuat(Sub() Start.Jobs.J023_3(New String() {"mien", "2031-03-01", "2031-03-31"})))
        Dim nID As Integer = Test_024.Chay("SELECT ID FROM DATA_GiaoDichQuanAoGiatLa WHERE So = N'L233'")
        Dim nMoi As Integer = Khach("R233B")
        ' "chuyen" moves voucher nID to the stay nMoi; the printed row must then show the new stay
        ' beside L233.
        s = Xuat(Sub() Start.Jobs.J023_3(New String() {"chuyen", nID, nMoi}))
        StringAssert.Contains("Moved: True", s)
        StringAssert.Contains(nID & " | L233 | " & nMoi & " |", s)
    End Sub

    <Test()> _
    Public Sub J023_4_VoucherPrintedWithTheGarmentInItsSlot()
        ' The garment's code is "Shirt Long Sleeve", and the print assertion on column 2A below
        ' depends on that code.
        Dim nHang As Integer = Hang("Shirt Long Sleeve", 2)
        Dim nStay As Integer = Khach("R234")
        Dim nID As Integer = Test_024.Chay("INSERT INTO DATA_GiaoDichQuanAoGiatLa (Parent, So, ThanhTien, TongSoTien) VALUES (" & nStay & ", N'P234', 4, 4); SELECT SCOPE_IDENTITY()")
        Test_024.Chay("INSERT INTO DATA_FOChiTietGiaoDichLaundry (Parent, HangHoa, SoLuong, DonGia, ThanhTien, FlagType) VALUES (" & nID & ", " & nHang & ", 2, 2, 4, 0)")
        Dim r As DataRow = Nothing
        ' The preview handler reads row 0 of its grid's DataTable before closing. Only after the
        ' preview is closed does it arrange for the still-open voucher form to be cancelled.
        Test_024.Khi("frmPreview", Sub(p)
                                       r = CType(p.Controls.OfType(Of DataGridView)().First().DataSource, DataTable).Rows(0)
                                       p.Close()
                                       Test_024.Khi("frmGiaoDichQAGL", Sub(f) Test_024.Go(f, "cmdCancel"))
                                   End Sub)
        ' J023_4 opens the voucher form, and cmdPrint there raises the preview handled above.
        Test_024.Khi("frmGiaoDichQAGL", Sub(f) Test_024.Go(f, "cmdPrint"))
        Start.Jobs.J023_4(New String() {nID})
        ' Column 2A holds the quantity of 2, So holds the voucher number, and RoomNo holds the
        ' room set up by Khach.
        Assert.AreEqual(2, r("2A"))
        Assert.AreEqual("P234", r("So"))
        Assert.AreEqual("R234", r("RoomNo"))
    End Sub

    <Test()> _
    Public Sub VoucherCopiedAndSavedAsANewRowWithItsLinesLeavesTheOriginal()
        Dim nHang As Integer = Hang("S241", 2)
        Dim nStay As Integer = Khach("R241")
        Dim nID As Integer = Test_024.Chay("INSERT INTO DATA_GiaoDichQuanAoGiatLa (Parent, So, ThanhTien, TongSoTien) VALUES (" & nStay & ", N'C241', 6, 6); SELECT SCOPE_IDENTITY()")
        Dim nDong As Integer = Test_024.Chay("INSERT INTO DATA_FOChiTietGiaoDichLaundry (Parent, HangHoa, SoLuong, DonGia, ThanhTien, FlagType) VALUES (" & nID & ", " & nHang & ", 3, 2, 6, 0); SELECT SCOPE_IDENTITY()")
        ' The business object is loaded straight from the database by ID, outside any dialog.
        Dim o As New LaundryDry.BFOGiaoDichQAGL With {.DBWork = Start.Program.DBWork, .ID = nID}
        Assert.IsTrue(o.Load())
        ' The asserts after the copy check that the source object keeps its ID and its single
        ' detail line. They also check that the stored line still belongs to the original voucher,
        ' that a second C241 voucher now exists, and that the copy has its own line of quantity 3.
        Dim c As LaundryDry.BFOGiaoDichQAGL = o.Copy(False, True)
        Assert.AreEqual(nID, o.ID)
        Assert.AreEqual(nDong, o.ColChiTiet.Cast(Of LaundryDry.BFOChiTietGiaoDichQAGL)().Single().ID)
        Assert.AreEqual(nID, Test_024.Chay("SELECT Parent FROM DATA_FOChiTietGiaoDichLaundry WHERE ID = " & nDong))
        Assert.AreEqual(2, Test_024.Chay("SELECT COUNT(*) FROM DATA_GiaoDichQuanAoGiatLa WHERE So = N'C241'"))
        Assert.AreEqual(1, Test_024.Chay("SELECT COUNT(*) FROM DATA_FOChiTietGiaoDichLaundry WHERE SoLuong = 3 AND HangHoa = " & nHang & " AND Parent = " & c.ID))
    End Sub

    <Test()> _
    Public Sub J023_5_RoomBlockedOutOfOrderThenReleasedAtNightAudit()
        Dim nStay As Integer = Khach("R235")
        Test_024.Khi("frmBlockRooms", Sub(f)
                                          Test_024.Go(f, "txtRoom", "R235")
                                          ' The lost-focus event is raised on txtRoom after the
                                          ' room number is typed and before the dates are entered.
                                          Test_024.SuKien(Test_024.O(f, "txtRoom"), "OnLostFocus")
                                          Test_024.Go(f, "txtDateFrom", "2031-04-01", "txtDateTo", "2031-04-03", "cboTinhTrang", "OOO", "cmdOk", "cmdNone")
                                      End Sub)
        ' The block spans 1 to 3 April and shows status 3, matching the room's TinhTrang checked
        ' next.
        StringAssert.Contains("| R235 | 2031-04-01 | 2031-04-03 | 3", Xuat(Sub() Start.Jobs.J023_5(New String() {})))
        Assert.AreEqual(3, Test_024.Chay("SELECT TinhTrang FROM DMUC_FOPhong WHERE So = N'R235'"))
        ' The 2 April date falls inside the block, so GetOOOs counts this one room.
        Assert.AreEqual(1, LaundryDry.BHSKBlockRooms.GetOOOs(Start.Program.DBWork, #4/2/2031#))
        ' "dem" with the block's last day changes the block's Status and the room's TinhTrang from
        ' the values above to 1.
        Xuat(Sub() Start.Jobs.J023_5(New String() {"dem", "2031-04-03"}))
        Assert.AreEqual(1, Test_024.Chay("SELECT B.Status FROM DATA_HSKBlockRooms B INNER JOIN DMUC_FOPhong P ON B.Room = P.ID WHERE P.So = N'R235'"))
        Assert.AreEqual(1, Test_024.Chay("SELECT TinhTrang FROM DMUC_FOPhong WHERE So = N'R235'"))
    End Sub

    <Test()> _
    Public Sub J023_5_SavedBlockOpenedAgainAndConfirmed()
        Test_024.Chay("INSERT INTO DMUC_FOPhong (So, Floor) VALUES (N'R239', N'23')")
        ' The block is stored directly with TinhTrang 3 and Status 0, and its ID is passed to
        ' J023_5 to reopen it.
        Dim nID As Integer = Test_024.Chay("INSERT INTO DATA_HSKBlockRooms (Room, DateFrom, DateTo, TinhTrang, Status) SELECT ID, '2031-06-01', '2031-06-03', 3, 0 FROM DMUC_FOPhong WHERE So = N'R239'; SELECT SCOPE_IDENTITY()")
        ' The block's own record is no clash: OK closes the dialog and the room goes out of order.
        Test_024.Khi("frmBlockRooms", Sub(f)
                                          Test_024.Go(f, "txtRemark", "Leak", "cmdOk")
                                          ' If OK did not close the dialog, it is closed here so
                                          ' the job returns and the assertion can report.
                                          If f.DialogResult = DialogResult.None Then f.Close()
                                      End Sub)
        Start.Jobs.J023_5(New String() {nID})
        Assert.AreEqual(3, Test_024.Chay("SELECT TinhTrang FROM DMUC_FOPhong WHERE So = N'R239'"))
    End Sub

    <Test()> _
    Public Sub J023_6_RoomStatusSheetComputedAndSaved()
        ' R236 gets a checked-in stay and R236A an expected arrival, both on floor 23, the floor
        ' shown in the sheet.
        Khach("R236")
        Den("R236A")
        Test_024.Khi("frmHSKColRoomStatus", Sub(f) Test_024.Go(f, "txtFloor", "23", "cmdShow", "txtSections", "Hoa", "cmdSave", "cmdOk"))
        Start.Jobs.J023_6(New String() {})
        Assert.AreEqual(True, Test_024.Chay("SELECT OCC FROM DATA_HSKRoomStatus WHERE RoomNo = N'R236' AND Supervisor = N'Hoa'"))
        Assert.AreEqual(1, Test_024.Chay("SELECT COUNT(*) FROM DATA_HSKRoomStatus WHERE RoomNo = N'R236A' AND Supervisor = N'Hoa' AND EA = 1 AND VC = 0"))
        Assert.AreEqual(1, Test_024.Chay("SELECT TrangThai FROM DMUC_FOPhong WHERE So = N'R236'"))
    End Sub

    <Test()> _
    Public Sub J023_7_SupervisorCheckListSavedWithItsRooms()
        Khach("R237")
        Den("R237A")
        Test_024.Khi("frmSupervisorCheckList", Sub(f) Test_024.Go(f, "txtNgayThang", "2031-05-07", "txtFloor", "23", "cmdShow", "txtAMSupervisor", "Lan", "cmdOk", "cmdNone"))
        Start.Jobs.J023_7(New String() {})
        Dim nID As Integer = Test_024.Chay("SELECT ID FROM DATA_HSKSupervisorCheckList WHERE AMSupervisor = N'Lan' AND Floor = 23")
        ' The two status columns are joined with +, so together they must read OCC. A NULL in
        ' either would make the whole value NULL under SQL Server's default.
        Assert.AreEqual("OCC", Test_024.Chay("SELECT D.AMStatus + D.PMStatus FROM DATA_HSKDetailSupuvisorCheckList D INNER JOIN DMUC_FOPhong P ON D.Room = P.ID WHERE P.So = N'R237' AND D.Parent = " & nID))
        Assert.AreEqual("EA", Test_024.Chay("SELECT D.AMStatus + D.PMStatus FROM DATA_HSKDetailSupuvisorCheckList D INNER JOIN DMUC_FOPhong P ON D.Room = P.ID WHERE P.So = N'R237A' AND D.Parent = " & nID))
        ' A night-auditor row is inserted so that "dem" has dates to print.
        Test_024.Chay("INSERT INTO FO_NightAuditor (NgayThang, NgayCharge) VALUES ('2031-05-08', '2031-05-08')")
        StringAssert.Contains("Night audit 2031-05-08 | Night charge 2031-05-08", Xuat(Sub() Start.Jobs.J023_7(New String() {"dem"})))
    End Sub

    <Test()> _
    Public Sub J023_7_OtherStatusesLeaveTheRoomAndAnotherDayStartsBlank()
        Khach("R240")
        ' The room's TrangThai is set to 1 first, so the assert after the sheet shows that OOO did
        ' not change it.
        Test_024.Chay("UPDATE DMUC_FOPhong SET TrangThai = 1 WHERE So = N'R240'")
        Dim sAM As String = Nothing, bHuy As Boolean
        Test_024.Khi("frmSupervisorCheckList", Sub(f)
                                                   Test_024.Go(f, "txtNgayThang", "2031-05-09", "txtFloor", "23", "cmdShow")
                                                   Dim g As Xceed.Grid.GridControl = Test_024.O(f, "Grid"), v As DataGridView = g.View
                                                   ' Rows without a Tag are skipped. The row whose
                                                   ' Tag's room is R240 gets the AM Status cell.
                                                   v.CurrentCell = v.Rows(Enumerable.Range(0, g.DataRows.Count).First(Function(i) g.DataRows(i).Tag IsNot Nothing AndAlso g.DataRows(i).Tag.Room.So = "R240")).Cells("AM Status")
                                                   v.CurrentCell.Value = "OOO"
                                                   ' After saving, the same day is shown again and then
                                                   ' 10 May, a day with no sheet.
                                                   Test_024.Go(f, "txtAMSupervisor", "Mai", "cmdOk", "txtNgayThang", "2031-05-09", "txtFloor", "23", "cmdShow", "txtNgayThang", "2031-05-10", "cmdShow")
                                                   ' The supervisor field and the Cancel button are
                                                   ' read while the 10 May view is showing.
                                                   sAM = Test_024.O(f, "txtAMSupervisor").Text
                                                   bHuy = Test_024.O(f, "cmdCancel").Enabled
                                                   f.Close()
                                               End Sub)
        Start.Jobs.J023_7(New String() {})
        ' OOO is not a status the sheet writes to the room; a day with no sheet starts blank.
        Assert.AreEqual(1, Test_024.Chay("SELECT TrangThai FROM DMUC_FOPhong WHERE So = N'R240'"))
        Assert.AreEqual("", sAM)
        Assert.IsTrue(bHuy)
    End Sub

    <Test()> _
    Public Sub J023_8_LostItemRecordedReturnedAndDeleted()
        ' "them" adds an item with a code, description, place and finder, and the listing must
        ' show the first three.
        Dim s As String = Xuat(Sub() Start.Jobs.J023_8(New String() {"them", "LF238", "Black umbrella", "Lobby", "Lan"}))
        StringAssert.Contains("| LF238 | Black umbrella | Lobby |", s)
        Dim nID As Integer = Test_024.Chay("SELECT ID FROM DATA_HSKPLostFound WHERE Code = N'LF238'")
        ' "tra" returns the item to Minh; the row then shows Minh and Deactive.
        StringAssert.Contains(nID & " | LF238 | Black umbrella | Lobby | Minh | Deactive", Xuat(Sub() Start.Jobs.J023_8(New String() {nID, "tra", "Minh"})))
        Assert.AreEqual(1, Test_024.Chay("SELECT NguoiDung2 FROM DATA_HSKPLostFound WHERE ID = " & nID))
        ' "xoa" deletes the item, and the count below must drop to 0.
        StringAssert.Contains("Deleted: True", Xuat(Sub() Start.Jobs.J023_8(New String() {nID, "xoa"})))
        Assert.AreEqual(0, Test_024.Chay("SELECT COUNT(*) FROM DATA_HSKPLostFound WHERE ID = " & nID))
    End Sub

    ''' <summary>
    ''' Types a quantity into the service column of a garment's row of the voucher grid, then works
    ''' the rest of the dialog.
    ''' </summary>
    Private Shared Sub O(ByVal f As Form, ByVal sCot As String, ByVal nHang As Integer, ByVal nSo As Double, ByVal ParamArray aGo() As String)
        ' The helper finds the grid row whose Tag.ID equals the garment ID. It puts nSo into
        ' column sCot of that row, then passes the remaining names and values on to Test_024.Go.
        Dim g As Xceed.Grid.GridControl = Test_024.O(f, "Grid"), v As DataGridView = g.View
        ' First throws InvalidOperationException if no grid row carries the garment.
        Dim nRow As Integer = Enumerable.Range(0, g.DataRows.Count).First(Function(i) g.DataRows(i).Tag.ID = nHang)
        v.CurrentCell = v.Rows(nRow).Cells(sCot)
        v.CurrentCell.Value = nSo
        Test_024.Go(f, aGo)
    End Sub

    ''' <summary>A garment of the price list with its laundry price in USD.</summary>
    Private Function Hang(ByVal sMa As String, ByVal nGia As Double) As Integer
        ' The garment's name is the same as its code, and only the laundry price is set; the
        ' dry-cleaning and pressing prices are 0. The new ID is returned.
        Return Test_024.Chay("INSERT INTO DMUC_HSKPQuanAoGiatLa (Ma, Ten, LaundryUSD, DryCleaningUSD, PressingOnlyUSD) VALUES (N'" & sMa & "', N'" & sMa & "', " & nGia & ", 0, 0); SELECT SCOPE_IDENTITY()")
    End Function

    ''' <summary>A checked-in stay of a new guest in a new room.</summary>
    Private Function Khach(ByVal sPhong As String) As Integer
        ' Every room is put on floor 23, which the sheets above select with txtFloor.
        Test_024.Chay("INSERT INTO DMUC_FOPhong (So, Floor) VALUES (N'" & sPhong & "', N'23')")
        Test_024.Chay("INSERT INTO DATA_FOGuest (GuestName, FistName) VALUES (N'Tran', N'" & sPhong & "')")
        ' The guest's first name is the room number, so the MAX over the filtered rooms and guests
        ' pairs this room with this guest. The stay's ID is returned.
        Return Test_024.Chay("INSERT INTO DATA_FOTransactRooms (Room, Guest, Status) SELECT MAX(P.ID), MAX(G.ID), 1 FROM DMUC_FOPhong P, DATA_FOGuest G WHERE P.So = N'" & sPhong & "' AND G.FistName = N'" & sPhong & "'; SELECT SCOPE_IDENTITY()")
    End Function

    ''' <summary>A vacant clean room whose assigned stay arrives today: an expected arrival (EA).</summary>
    Private Function Den(ByVal sPhong As String) As Integer
        Dim nID As Integer = Khach(sPhong)
        ' The stay built by Khach is switched to an assigned arrival dated today.
        Test_024.Chay("UPDATE DATA_FOTransactRooms SET Status = 0, StatusAssign = 1, ArrivalDate = GETDATE() WHERE ID = " & nID)
        Return nID
    End Function

    Private Function Xuat(ByVal lenh As Action) As String
        ' Console output is redirected to a StringWriter while the action runs, and Finally
        ' restores the old writer even when the action throws.
        Dim cu As IO.TextWriter = Console.Out, w As New IO.StringWriter
        Console.SetOut(w)
        Try
            lenh()
        Finally
            Console.SetOut(cu)
        End Try
        Return w.ToString()
    End Function

End Class
