''' <summary>
''' 022_BFOInHouseRoom05, the stay's extras (charges, queue, flights, occupancy, pickup) and the events, through
''' the stay commands of Start: what they print and the rows they leave.
''' </summary>
<TestFixture()> _
Public Class Test_022_3
    Inherits Test_022_Stand

    <Test()> _
    Public Sub J022_16_ExtraChargeSavedWithItsNightsCountedAsExtraBedsAndDeleted()
        ' The hotel option ExtraBed is pointed at account EB16 so this charge counts as extra
        ' beds. Finally sets it back to '0' whatever the outcome.
        Scalar("UPDATE DMUC_CHHotelOptions SET GiaTri = N'EB16' WHERE Ten = N'ExtraBed'")
        Try
            ' Arguments: stay 77, account EB16, quantity 2, price 15, from 2026/07/04 to
            ' 2026/07/07.
            Dim out As String = Run(AddressOf Start.Jobs.J022_16, "77", "EB16", "2", "15", "2026/07/04", "2026/07/07")
            StringAssert.Contains("Loaded: stay 77, 2 x 15 = 30, 2026/07/04", out)
            ' Three nights are posted, 07/04, 07/05 and 07/06, each 2 × 15 = 30. The departure day
            ' 07/07 gets no line, and the extra-bed count is the quantity 2.
            StringAssert.Contains("2026/07/04: EB16 2 x 15 = 30, posted True" & vbLf & "2026/07/05: EB16 2 x 15 = 30, posted True" & vbLf & "2026/07/06: EB16 2 x 15 = 30, posted True" & vbLf & "Extra beds: 2", out)
            ' Every night holds the same 2 beds, and the peak is reported on the first of them,
            ' 07/04.
            StringAssert.Contains("Peak: 2 on 2026/07/04", out)
            StringAssert.Contains("Deleted: True", out)
            ' Deleting the charge also removes its per-night detail rows.
            Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOExtraCharge WHERE InHouse = 77"))
            Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOExtraCharge_Details WHERE InHouse = 77"))
        Finally
            Scalar("UPDATE DMUC_CHHotelOptions SET GiaTri = N'0' WHERE Ten = N'ExtraBed'")
        End Try
    End Sub

    ''' <summary>An extra bed charge of a stay saved with its per-night schedule built for the stay's dates.</summary>
    Private Function NewExtraBed(ByVal nStay As Integer, ByVal nBeds As Integer, ByVal nKieu As BFOInHouseRoom05.DATA_FOExtraCharge_Cls.TypeKieuNgay, ByVal dArr As Date, ByVal dDep As Date) As BFOInHouseRoom05.DATA_FOExtraCharge_Cls
        ' Every charge built here is for account EB17, which counts as an extra bed only while a
        ' test has pointed the ExtraBed option at EB17.
        Dim c As New BFOInHouseRoom05.DATA_FOExtraCharge_Cls
        c.DBWork = cn
        c.ConnectStringPRIRELORServer = StandIn.ConnectionString
        c.NguoiDung = Start.Program.UserLogin
        c.InHouse = nStay
        c.MaTK = "EB17"
        c.SoLuong = nBeds
        c.KieuNgay = nKieu
        ' The per-night details are generated from the dates before Save, so they are written with
        ' the header.
        c.GenerateDetailsPreview(dArr, dDep)
        Assert.IsTrue(c.Save())
        Return c
    End Function

    <Test()> _
    Public Sub ExtraChargeOfAnAfternoonArrivalPostsItsFirstNightAndIsAudited()
        ' The stay arrives at 14:00 on 10/04 and leaves at noon on 10/07; with FirstNight the
        ' auto-posted detail falls on the arrival date.
        Dim c As BFOInHouseRoom05.DATA_FOExtraCharge_Cls = NewExtraBed(173, 1, BFOInHouseRoom05.DATA_FOExtraCharge_Cls.TypeKieuNgay.FirstNight, #10/4/2026 2:00:00 PM#, #10/7/2026 12:00:00 PM#)
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM DATA_FOExtraCharge_Details WHERE AutoPost = 1 AND NgayThang = '2026-10-04' AND Parent = " & c.ID))
        ' One activity-log row under table 114, action 1, carries the new charge's ID.
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 114 AND ActionID = 1 AND ObjectID = " & c.ID))
    End Sub

    <Test()> _
    Public Sub ExtraBedPeakAddsUpThePostedNightsOfEveryStay()
        Scalar("UPDATE DMUC_CHHotelOptions SET GiaTri = N'EB17' WHERE Ten = N'ExtraBed'")
        Try
            ' Stay 171 gets 2 beds on every night from 08/04 to 08/06.
            NewExtraBed(171, 2, BFOInHouseRoom05.DATA_FOExtraCharge_Cls.TypeKieuNgay.AllNights, #8/4/2026#, #8/7/2026#)
            ' Of this charge's three nights only the last (the 6th) posts, and that night is the peak.
            Dim c As BFOInHouseRoom05.DATA_FOExtraCharge_Cls = NewExtraBed(172, 3, BFOInHouseRoom05.DATA_FOExtraCharge_Cls.TypeKieuNgay.LastNight, #8/4/2026#, #8/7/2026#)
            ' Every night of the stay gets a detail row, whether it posts or not.
            Assert.AreEqual(3, Scalar("SELECT COUNT(*) FROM DATA_FOExtraCharge_Details WHERE Parent = " & c.ID))
            Dim peak As BFOInHouseRoom05.DATA_FOExtraCharge_Cls.ExtraBedUsageInfo = BFOInHouseRoom05.DATA_FOExtraCharge_Cls.GetExtraBedMaxUsage(StandIn.ConnectionString, #8/1/2026#, #8/31/2026#)
            ' The figure 5 is 2 beds from stay 171 plus 3 from stay 172 on 08/06; 08/04 and 08/05
            ' hold only 2 each.
            Assert.AreEqual(5.0, peak.MaxUsage)
            Assert.AreEqual(#8/6/2026#, peak.PeakDate)
            ' No charge falls in September, so that range reports no usage.
            Assert.IsFalse(BFOInHouseRoom05.DATA_FOExtraCharge_Cls.GetExtraBedMaxUsage(StandIn.ConnectionString, #9/1/2026#, #9/30/2026#).HasUsage)
        Finally
            Scalar("UPDATE DMUC_CHHotelOptions SET GiaTri = N'0' WHERE Ten = N'ExtraBed'")
        End Try
    End Sub

    <Test()> _
    Public Sub J022_18_QueuedRoomSavedWithAuditLoadedBackAndDeleted()
        ' The activity-log count for table 131 is taken first; the Less assertion below needs at
        ' least one new row from the job.
        Dim nAudit As Integer = Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 131")
        ' Arguments: guest name, room 305, arrival time and priority 2, all of which the
        ' loaded-back line repeats.
        Dim out As String = Run(AddressOf Start.Jobs.J022_18, "Le Hoa", "305", "2026/08/01 14:30", "2")
        StringAssert.Contains("Loaded: Le Hoa, room 305, 2026/08/01 14:30, priority 2", out)
        StringAssert.Contains("Deleted: True", out)
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOQueueRooms WHERE GuestsFullName = N'Le Hoa'"))
        Assert.Less(nAudit, Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 131"))
    End Sub

    <Test()> _
    Public Sub J022_21_HotelTypedInTheDialogIsSavedAndListed()
        ' The dialog's handler is set up before the job runs, so the job's dialog gets the code,
        ' name and start date and is closed with OK and then cmdNone.
        Test_024.Khi("ZENNOLIX_DATA_KhachSan_Frm", Sub(f) Test_024.Go(f, "txtMa", "HN01", "txtHotelName", "Hanoi Lake", "txtNgayBatDau", "2026/01/15", "cmdOk", "cmdNone"))
        Dim out As String = Run(AddressOf Start.Jobs.J022_21)
        StringAssert.Contains(" HN01 Hanoi Lake, from 2026/01/15", out)
        Assert.AreEqual("Hanoi Lake", Scalar("SELECT HotelName FROM DATA_KhachSan WHERE Ma = N'HN01'"))
    End Sub

    <Test()> _
    Public Sub J022_15_FlightsSavedLoadedBackAndDeletedAllotmentLinesShownByRoomType()
        ' The room types are added first because the job's allotment lines name them by code, and
        ' the combo box prints their names.
        Scalar("INSERT INTO DMUC_FOLoaiPhong (Ma, Ten) VALUES (N'DX15', N'Deluxe 15')")
        Scalar("INSERT INTO DMUC_FOLoaiPhong (Ma, Ten) VALUES (N'ST15', N'Suite 15')")
        ' Arguments: stay 88, then the arrival flight and time, the departure flight and time, and
        ' two allotment lines of room type, room count and rate.
        Dim out As String = Run(AddressOf Start.Jobs.J022_15, "88", "VN123", "2026/09/01 07:45", "VN456", "2026/09/05 21:10", "DX15", "3", "95", "ST15", "1", "200")
        StringAssert.Contains("Loaded: stay 88, VN123 2026/09/01 07:45, VN456 2026/09/05 21:10", out)
        StringAssert.Contains("Deleted: True", out)
        ' The combo box shows each allotment line by its room type's name.
        StringAssert.Contains("Allotment: Deluxe 15, 3 rooms at 95" & vbLf & "Allotment: Suite 15, 1 rooms at 200", out)
        ' The job's delete removes every flight row of stay 88.
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOFlyInformation WHERE Parent = 88"))
        ' A line kept under its ID is read at its position.
        Dim lines As New BFOInHouseRoom05.BFOColRoomAllotment, a As New BFOInHouseRoom05.BFORoomAllotment With {.ID = 7}
        lines.Add(a, True)
        Assert.AreSame(a, lines(0))
    End Sub

    <Test()> _
    Public Sub J022_17_OccupancyRowSavedLoadedBackAndPurgedByStay()
        ' Arguments: stay 99, room type DLX, 3 rooms at 95.5, on 2026/10/02.
        Dim out As String = Run(AddressOf Start.Jobs.J022_17, "99", "DLX", "3", "95.5", "2026/10/02")
        StringAssert.Contains("Loaded: stay 99, 3 x DLX at 95.5, 2026/10/02", out)
        StringAssert.Contains("Purged: True", out)
        ' Purging by stay leaves no occupancy row with TSRoomID 99.
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOOccupied WHERE TSRoomID = 99"))
    End Sub

    <Test()> _
    Public Sub J022_22_PickingAGroupInTheTreeListsItsGoods()
        ' A goods group with one item in it, so the tree has a node "Banquet drinks" whose list
        ' holds JU22.
        Dim nNhom As Integer = Scalar("INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES (N'BQ22', N'Banquet drinks'); SELECT SCOPE_IDENTITY()")
        Scalar("INSERT INTO DMUC_CHVatTu (Ma, Ten, NhomHang) VALUES (N'JU22', N'Orange juice', " & nNhom & ")")
        Dim aThay As New List(Of String)
        ' The tree opens in the language saved for the user.
        Dim ci As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture, sNgonNgu As String = Nothing
        ' The language is written before the form opens. Finally restores the thread culture and
        ' deletes the registry key so later tests start without it.
        BFOInHouseRoom05.mSubFunction.WriteRegistryKeyLangauge("vi-VN")
        Test_024.Khi("frmTreeList", Sub(f)
                                        ' The culture is read inside the handler, while the form
                                        ' is open, and checked after the job has returned.
                                        sNgonNgu = Threading.Thread.CurrentThread.CurrentUICulture.Name
                                        Dim tv As TreeView = Test_024.O(f, "tvTree")
                                        tv.SelectedNode = tv.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Banquet drinks")
                                        For Each itm As ListViewItem In CType(Test_024.O(f, "lvListview"), ListView).Items
                                            ' Each list row is recorded as its text, the code,
                                            ' followed by its second column, the name.
                                            aThay.Add(itm.Text & " " & itm.SubItems(1).Text)
                                        Next
                                        Test_024.Go(f, "cmdClose")
                                    End Sub)
        Try
            Start.Jobs.J022_22(New String() {})
        Finally
            Threading.Thread.CurrentThread.CurrentUICulture = ci
            Microsoft.Win32.Registry.CurrentUser.DeleteSubKey("Software\ZennoLix\FOManagment\UILanguage")
        End Try
        CollectionAssert.Contains(aThay, "JU22 Orange juice")
        Assert.AreEqual("vi-VN", sNgonNgu)
    End Sub

    <Test()> _
    Public Sub GoodsCopiedInTheTreeIsANewRowAndTheListedOriginalKeepsItsOwn()
        Dim nNhom As Integer = Scalar("INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES (N'BQ16', N'Banquet snacks'); SELECT SCOPE_IDENTITY()")
        ' NEWID gives the original a GUID so the copy's GUID can be compared with it.
        Dim nHang As Integer = Scalar("INSERT INTO DMUC_CHVatTu (Ma, Ten, NhomHang, GUID) VALUES (N'NU16', N'Salted nuts', " & nNhom & ", NEWID()); SELECT SCOPE_IDENTITY()")
        Dim aID As New List(Of Integer)
        Test_024.Khi("frmTreeList", Sub(f)
                                        Dim tv As TreeView = Test_024.O(f, "tvTree")
                                        tv.SelectedNode = tv.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Banquet snacks")
                                        Dim lv As ListView = Test_024.O(f, "lvListview")
                                        ' Row 0 is the add-new row; row 1 holds the goods.
                                        lv.Items(1).Selected = True
                                        ' The Vietnamese menu caption must match exactly. Clicking
                                        ' it copies the selected goods and pastes it into the
                                        ' group.
                                        lv.ContextMenu.MenuItems.Cast(Of MenuItem)().First(Function(m) m.Text = "Sao chép và dán đối tượng").PerformClick()
                                        ' Only items tagged with goods objects yield IDs, so the
                                        ' list records the goods rows in the order they are
                                        ' displayed.
                                        aID.AddRange(lv.Items.Cast(Of ListViewItem)().Select(Function(i) i.Tag).OfType(Of BLKVatTu60.BLVatTu1)().Select(Function(v) v.ID))
                                        Test_024.Go(f, "cmdClose")
                                    End Sub)
        Start.Jobs.J022_22(New String() {})
        ' The copy has the same code and name; being inserted last, it has the highest ID.
        Dim nCopy As Integer = Scalar("SELECT MAX(ID) FROM DMUC_CHVatTu WHERE Ma = N'NU16' AND Ten = N'Salted nuts'")
        Assert.AreNotEqual(nHang, nCopy)
        ' The listed original keeps its row next to the copy's; the copy has a GUID of its own.
        CollectionAssert.AreEqual({nHang, nCopy}, aID)
        Assert.AreNotEqual(Scalar("SELECT GUID FROM DMUC_CHVatTu WHERE ID = " & nHang), Scalar("SELECT GUID FROM DMUC_CHVatTu WHERE ID = " & nCopy))
    End Sub

    <Test()> _
    Public Sub J022_14_EventBookedWithDepositAndSetMenuInTheDialog()
        ' Catalogue rows the dialog picks by displayed name: an outlet, a location in it, an event
        ' type, a reservation source and a menu item at 45.
        Dim nNhaHang As Integer = Scalar("INSERT INTO DMUC_NHNhaHang (Ten) VALUES (N'Lotus'); SELECT SCOPE_IDENTITY()")
        Scalar("INSERT INTO DMUC_FOEventLocation (Parent, Ma, Ten) VALUES (" & nNhaHang & ", N'HALL14', N'Grand Hall')")
        Scalar("INSERT INTO DMUC_FOEventType (Ma, Ten) VALUES (N'WED', N'Wedding')")
        Scalar("INSERT INTO DMUC_FOReservationSource (Ma, Ten) VALUES (N'DIR', N'Direct')")
        Scalar("INSERT INTO DMUC_CHVatTu (Ma, Ten, DonGia) VALUES (N'SP14', N'Lotus soup', 45)")
        Dim r As DataRow = Nothing
        Test_024.Khi("frmFOEvents", Sub(f)
                                        ' The figures typed here give the printed revenue later:
                                        ' 50 pax × 300 = 15000.
                                        Test_024.Go(f, "cboLocation", "Grand Hall", "cboType", "Wedding", "cboResSource", "Direct", "txtTitle", "Lan & Minh",
                                                    "txtNumberRef", "HD14", "txtPax", "50", "txtPrice", "300", "txtContactPerson", "Pham Minh", "cmdOk")
                                        ' The second tab is shown so the deposit list can be
                                        ' double-clicked. The deposit dialog's handler is set up
                                        ' before the double-click opens it.
                                        CType(Test_024.O(f, "TabControl1"), TabControl).SelectedIndex = 1
                                        Test_024.Khi("DATA_FOEventDeposite_frm", Sub(g) Test_024.Go(g, "txtNgayThang", "2026/11/20", "txtNguoiDat", "Pham Minh", "txtSoTien", "500", "txtPaymentBy", "CASH", "cmdOk", "cmdNone"))
                                        Test_024.KichDup(Test_024.O(f, "lvDeposite"), 0)
                                        Test_024.Go(f, "cmdOk")
                                        ' Showing all menu items makes SP14 selectable for
                                        ' cmdSetMenuAdd.
                                        CType(Test_024.O(f, "chkShowAllMenu"), CheckBox).Checked = True
                                        Dim lv As ListView = Test_024.O(f, "lvMenuAll")
                                        lv.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "SP14").Selected = True
                                        Test_024.Go(f, "cmdSetMenuAdd")
                                        ' The contract prints from the shipped template into the preview.
                                        mHoi = "Event"
                                        ' The preview's handler takes the first row of its grid's
                                        ' table for the contract check and then closes the
                                        ' preview.
                                        UI.WhenShown(Of PRINT_Reports.frmPreview)(Sub(v)
                                                                                      r = CType(v.Controls.OfType(Of DataGridView)().First().DataSource, DataTable).Rows(0)
                                                                                      v.Close()
                                                                                  End Sub)
                                        ' Printing comes first, and Cancel then closes the events
                                        ' dialog.
                                        Test_024.Go(f, "cmdPrint", "cmdCancel")
                                    End Sub)
        ' The job lists the events of 2026/11/28 at location HALL14.
        Dim out As String = Run(AddressOf Start.Jobs.J022_14, "2026/11/28", "HALL14", "25000")
        StringAssert.IsMatch("Event \d+: 2026/11/28 Lan & Minh at Grand Hall, Wedding, 50 pax x 300 = 15000, deposit 500", out)
        StringAssert.IsMatch("  deposit \d+: 2026/11/20 Pham Minh 500 by CASH", out)
        StringAssert.IsMatch("Set menu \d+: SP14 Lotus soup 45", out)
        ' The contract row carries the reference typed into txtNumberRef.
        Assert.AreEqual("HD14", r("SoHD"))
        ' The deposits are the restaurant bill of the event, at its location's outlet, and its SET item holds the menu.
        Assert.AreEqual(500, Scalar("SELECT TongSoThucThu_VND FROM DATA_FOGiaoDichNhaHang WHERE NhaHang = " & nNhaHang))
        ' The set menu is found through the SET item named after the event title; its child item
        ' is Lotus soup.
        Assert.AreEqual("Lotus soup", Scalar("SELECT V.Ten FROM DATA_FOSetMenu M INNER JOIN DMUC_CHVatTu V ON V.ID = M.IDChild INNER JOIN DMUC_CHHangHoaDichVu S ON S.ID = M.Parent WHERE S.Ten = N'Lan & Minh'"))
    End Sub

    <Test()> _
    Public Sub FlightCopiedAndSavedAsANewRowLeavesTheOriginal()
        Dim fly As New BFOInHouseRoom05.BFOFlyInformation
        fly.DBWork = cn
        fly.Parent = 89
        fly.FlyArrival = "VN789"
        fly.Arrival = #9/2/2026 8:00:00 AM#
        ' The original flight is saved first, so the copy has a row to leave behind.
        Assert.IsTrue(fly.Save())
        Dim nID As Integer = fly.ID
        ' The copy is written as a second row, while the original object keeps its ID.
        Dim c As BFOInHouseRoom05.BFOFlyInformation = fly.Copy(False, True)
        Assert.AreEqual(nID, fly.ID)
        ' Both rows share stay 89 and flight VN789; the copy, inserted last, has the highest ID.
        Assert.AreEqual(c.ID, Scalar("SELECT MAX(ID) FROM DATA_FOFlyInformation WHERE Parent = 89 AND FlyArrival = N'VN789'"))
        Assert.AreEqual(2, Scalar("SELECT COUNT(*) FROM DATA_FOFlyInformation WHERE Parent = 89 AND FlyArrival = N'VN789'"))
    End Sub

    ''' <summary>
    ''' A stay's pickup opened again in the pickup dialog, its vehicle edited there with a status typed, and
    ''' OK pressed: the coordinates are saved back as they were and the vehicle keeps the status.
    ''' </summary>
    <Test()> _
    Public Sub J022_19_PickupOpenedAgainKeepsItsCoordinatesAndItsVehicleTheStatusTyped()
        ' A catalogue vehicle is saved first, and its GUID links it to the pickup.
        Dim car As New BFOInHouseRoom05.DMUC_CHCarPickup_Cls
        car.DBWork = cn
        car.NguoiDung = Start.Program.UserLogin
        car.Ma = "C31"
        car.BienSo = "30F-31031"
        car.LaiXeTen = "Nam"
        Assert.IsTrue(car.Save())
        Dim pick As New BFOInHouseRoom05.DATA_FOTransactRooms_Pickup_Cls
        pick.DBWork = cn
        pick.NguoiDung = Start.Program.UserLogin
        pick.Parent = 31
        ' The coordinates are compared exactly after the dialog round trip, so any rounding of
        ' them would fail the test.
        pick.Longtitude = 105.804817
        pick.Latitude = 21.028511
        pick.PickUpVehicle = car.GUID
        Assert.IsTrue(pick.Save())
        Dim cars As New BFOInHouseRoom05.DMUC_CHCarPickup_Coll
        cars.DBWork = cn
        ' The catalogue passed to the dialog is loaded after the vehicle's save, so it includes
        ' C31.
        cars.LoadAll()
        Dim back As New BFOInHouseRoom05.DATA_FOTransactRooms_Pickup_Cls
        back.DBWork = cn
        back.ID = pick.ID
        ' The pickup is loaded back from its row, so the dialog edits what the database holds.
        Assert.IsTrue(back.Load())
        ' Both handlers are in place before Show. The pickup dialog presses cmdEdit and then OK,
        ' and the vehicle dialog's handler types status 1 and presses OK.
        Test_024.Khi("DMUC_CHCarPickup_Frm", Sub(f) Test_024.Go(f, "txtStatus", "1", "cmdOk"))
        Test_024.Khi("DATA_FOTransactRooms_Pickup_Frm", Sub(f) Test_024.Go(f, "cmdEdit", "cmdOk"))
        Assert.IsTrue(BFOInHouseRoom05.DATA_FOTransactRooms_Pickup_Ctr.Show(back, cars, "Pickup", Start.Program.UserLogin))
        ' Show returns True on OK. The pickup is saved afterwards, and the coordinates read back
        ' must equal those first saved.
        Assert.IsTrue(back.Save())
        Assert.AreEqual(105.804817, Scalar("SELECT Longtitude FROM DATA_FOTransactRooms_Pickup WHERE ID = " & pick.ID))
        Assert.AreEqual(21.028511, Scalar("SELECT Latitude FROM DATA_FOTransactRooms_Pickup WHERE ID = " & pick.ID))
        Assert.AreEqual(1, Scalar("SELECT Status FROM DMUC_CHCarPickup WHERE BienSo = N'30F-31031'"))
    End Sub

    <Test()> _
    Public Sub EventRevenueIsPaxTimesTheGroupedPriceBeyondTheIntegerRange()
        Dim nNhaHang As Integer = Scalar("INSERT INTO DMUC_NHNhaHang (Ten) VALUES (N'Orchid'); SELECT SCOPE_IDENTITY()")
        Scalar("INSERT INTO DMUC_FOEventLocation (Parent, Ma, Ten) VALUES (" & nNhaHang & ", N'HALL31', N'Orchid Hall')")
        Scalar("INSERT INTO DMUC_FOEventType (Ma, Ten) VALUES (N'GAL', N'Gala')")
        ' The price is typed with thousands separators, so the dialog must read "5,000,000" as
        ' 5000000.
        Test_024.Khi("frmFOEvents", Sub(f) Test_024.Go(f, "cboLocation", "Orchid Hall", "cboType", "Gala", "txtTitle", "Year end", "txtNumberRef", "HD31",
                                                       "txtPax", "500", "txtPrice", "5,000,000", "cmdOk", "cmdCancel"))
        ' 500 × 5,000,000 = 2,500,000,000, above the Int32 maximum of 2,147,483,647, so the
        ' printed total only matches if the product is not held in an Integer.
        StringAssert.Contains("2026/12/05 Year end at Orchid Hall, Gala, 500 pax x 5000000 = 2500000000,", Run(AddressOf Start.Jobs.J022_14, "2026/12/05", "HALL31", "25000"))
    End Sub

End Class
