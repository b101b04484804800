Partial Public Module Jobs

    ''' <summary>
    ''' The dates are parsed once and reused: they bound the per-night schedule, the arrival-day
    ''' extra-bed count and the peak search. CDate uses the current culture and throws
    ''' InvalidCastException on text it cannot read, so a bad date ends the job before anything is
    ''' saved.
    ''' </summary>
    <Job("J022.16", "Extra charges: J022.16 <stay ID> <account code> <quantity> <price> <arrival yyyy/MM/dd> <departure yyyy/MM/dd>: save an extra charge of the stay with its per-night schedule, read the schedule back, count the extra beds of the arrival day, find the stay's peak extra-bed night, delete the charge")> _
    Public Sub J022_16(ByVal args() As String)
        Dim dArr As Date = CDate(args(4)), dDep As Date = CDate(args(5))
        Dim charge As New BFOInHouseRoom05.DATA_FOExtraCharge_Cls
        ' The charge gets the program's work object, connection string and user before any call on
        ' it, because the preview, Save and Delete below all run on this same object.
        charge.DBWork = DBWork
        charge.ConnectStringPRIRELORServer = ConnectionString
        charge.NguoiDung = UserLogin
        charge.NguoiDung2 = UserLogin
        charge.InHouse = CInt(args(0))
        charge.MaTK = args(1)
        charge.SoLuong = CInt(args(2))
        charge.DonGia = CDbl(args(3))
        ' The line total is worked out here as quantity times price rather than left to the class,
        ' e.g. 2 x 150000 = 300000. SoLuong is an Integer and DonGia a Double, so the product is a
        ' Double.
        charge.ThanhTien = charge.SoLuong * charge.DonGia
        ' The header row is dated to the arrival day, the first night of the schedule.
        charge.NgayThang = dArr
        ' The schedule is built before Save, so the per-night lines already exist when the charge
        ' is written. The loop further down reads those lines back from the database by the
        ' charge's ID.
        charge.GenerateDetailsPreview(dArr, dDep)
        ' VB evaluates arguments left to right, so Save runs first and charge.ID is then read,
        ' showing the ID that Save gave the new row.
        Console.WriteLine("Saved: {0} (ID {1})", charge.Save(), charge.ID)
        ' A separate object is loaded by ID, so everything printed after this point comes from the
        ' stored row and not from the charge still held in memory.
        Dim back As New BFOInHouseRoom05.DATA_FOExtraCharge_Cls
        back.DBWork = DBWork
        back.ID = charge.ID
        back.Load()
        Console.WriteLine("Loaded: stay {0}, {1} x {2} = {3}, {4:yyyy/MM/dd}", back.InHouse, back.SoLuong, back.DonGia, back.ThanhTien, back.NgayThang)
        ' The loaded header's detail collection is a separate object. It is given the work object
        ' before LoadByParent, just as every other object here is before it loads.
        back.ColDetails.DBWork = DBWork
        back.ColDetails.LoadByParent(back.ID)
        For Each l As BFOInHouseRoom05.DATA_FOExtraCharge_Details_Cls In back.ColDetails
            Console.WriteLine("{0:yyyy/MM/dd}: {1} {2} x {3} = {4}, posted {5}", l.NgayThang, l.MaTK, l.SoLuong, l.DonGia, l.ThanhTien, l.AutoPost)
        Next
        ' Passing the arrival date as both bounds limits the count to that one day.
        Console.WriteLine("Extra beds: {0}", BFOInHouseRoom05.DATA_FOExtraCharge_Cls.CountExtraBed(DBWork, dArr, dArr))
        ' Unlike the other calls, this look-up takes the connection string rather than the work
        ' object. It searches the whole stay from arrival to departure and returns the peak count
        ' together with its date.
        Dim peak As BFOInHouseRoom05.DATA_FOExtraCharge_Cls.ExtraBedUsageInfo = BFOInHouseRoom05.DATA_FOExtraCharge_Cls.GetExtraBedMaxUsage(ConnectionString, dArr, dDep)
        Console.WriteLine("Peak: {0} on {1:yyyy/MM/dd}", peak.MaxUsage, peak.PeakDate)
        ' Delete runs on the loaded copy, which holds the saved ID. The original charge object is
        ' not used again after this point.
        Console.WriteLine("Deleted: {0}", back.Delete())
    End Sub

    <Job("J022.18", "Room queue: J022.18 <guest full name> <room no> <arrival yyyy/MM/dd HH:mm> <priority>: queue a room for assignment, load it back, delete it")> _
    Public Sub J022_18(ByVal args() As String)
        Dim q As New BFOInHouseRoom05.DATA_FOQueueRooms_Cls
        q.DBWork = DBWork
        q.NguoiDung = UserLogin
        q.GuestsFullName = args(0)
        q.RoomNo = args(1)
        ' CDate keeps the time part as well, so an argument such as "yyyy/MM/dd HH:mm" stores the
        ' hour and minute in NgayGioDen.
        q.NgayGioDen = CDate(args(2))
        q.SegPriority = CInt(args(3))
        ' Arguments are evaluated left to right, so q.ID is read after Save has assigned it.
        Console.WriteLine("Saved: {0} (ID {1})", q.Save(), q.ID)
        Dim back As New BFOInHouseRoom05.DATA_FOQueueRooms_Cls
        back.DBWork = DBWork
        back.ID = q.ID
        back.Load()
        Console.WriteLine("Loaded: {0}, room {1}, {2:yyyy/MM/dd HH:mm}, priority {3}", back.GuestsFullName, back.RoomNo, back.NgayGioDen, back.SegPriority)
        ' The loaded copy is given the run's user before Delete, in the same way the original was
        ' given it before Save.
        back.NguoiDung = UserLogin
        Console.WriteLine("Deleted: {0}", back.Delete())
    End Sub

    <Job("J022.21", "Licensee hotels: J022.21: add hotels through the hotel dialog (ZENNOLIX_DATA_KhachSan), list what was added")> _
    Public Sub J022_21(ByVal args() As String)
        ' The collection is not loaded before the dialog runs. The loop prints whatever it holds
        ' once InputData returns.
        Dim col As New BFOInHouseRoom05.ZENNOLIX_DATA_KhachSan_Coll
        col.DBWork = DBWork
        BFOInHouseRoom05.ZENNOLIX_DATA_KhachSan_Ctrl.InputData(DBWork, col)
        For Each h As BFOInHouseRoom05.ZENNOLIX_DATA_KhachSan_Cls In col
            Console.WriteLine("{0}: {1} {2}, from {3:yyyy/MM/dd}", h.ID, h.Ma, h.HotelName, h.NgayBatDau)
        Next
    End Sub

    <Job("J022.15", "Flight information and room allotment: J022.15 <stay ID> <arrival flight> <arrival yyyy/MM/dd HH:mm> <departure flight> <departure yyyy/MM/dd HH:mm> [<room type code> <rooms> <rate>]...: save the flights of a stay, load them back, delete them; fill an allotment line for each room type given and list the lines as the allotment combo box shows them")> _
    Public Sub J022_15(ByVal args() As String)
        Dim fly As New BFOInHouseRoom05.BFOFlyInformation
        fly.DBWork = DBWork
        ' Parent is the stay the flights belong to.
        fly.Parent = CInt(args(0))
        fly.FlyArrival = args(1)
        fly.Arrival = CDate(args(2))
        fly.FlyDeparture = args(3)
        fly.Departure = CDate(args(4))
        Console.WriteLine("Saved: {0} (ID {1})", fly.Save(), fly.ID)
        Dim back As New BFOInHouseRoom05.BFOFlyInformation
        back.DBWork = DBWork
        back.ID = fly.ID
        back.Load()
        Console.WriteLine("Loaded: stay {0}, {1} {2:yyyy/MM/dd HH:mm}, {3} {4:yyyy/MM/dd HH:mm}", back.Parent, back.FlyArrival, back.Arrival, back.FlyDeparture, back.Departure)
        ' The flight rows are deleted before the allotment part begins, so a failure later in the
        ' job leaves none of them behind.
        Console.WriteLine("Deleted: {0}", back.Delete())
        ' Every room type is loaded so the codes given on the command line can be turned into
        ' room-type objects.
        Dim types As New BLFOPhong05.BFOColRoomType
        types.DBWork = DBWork
        types.LoadAll()
        Dim lines As New BFOInHouseRoom05.BFOColRoomAllotment
        ' Triples start at index 5, and the loop runs while i <= Length - 3, so only complete
        ' triples are used. For example, 11 arguments give i = 5 and 8, which is two lines. With
        ' 10 arguments i stops at 5 and the last two arguments are ignored. With only 5 arguments
        ' no lines are added.
        For i As Integer = 5 To args.Length - 3 Step 3
            Dim a As New BFOInHouseRoom05.BFORoomAllotment
            ' First throws InvalidOperationException when no loaded type has the given code. By
            ' that point the flights have already been saved and deleted.
            a.RoomType = types.Cast(Of BLFOPhong05.BFORoomType)().First(Function(t) t.Ma = args(i))
            a.Quantity = CInt(args(i + 1))
            a.Rate = CDbl(args(i + 2))
            lines.Add(a)
        Next
        ' The ComboBox is never shown; it exists only so that ShowToComboBox can fill it.
        ' GetItemText then returns the same text the combo would display for each item.
        Dim cbo As New ComboBox
        lines.ShowToComboBox(cbo)
        For Each a As BFOInHouseRoom05.BFORoomAllotment In cbo.Items
            Console.WriteLine("Allotment: {0}, {1} rooms at {2}", cbo.GetItemText(a), a.Quantity, a.Rate)
        Next
    End Sub

    <Job("J022.17", "Occupancy statistics: J022.17 <stay ID> <room type code> <rooms> <rate> <date yyyy/MM/dd>: save an occupancy row of the stay, load it back, purge the stay's rows")> _
    Public Sub J022_17(ByVal args() As String)
        Dim occ As New BFOInHouseRoom05.DATA_FOOccupied_Cls
        occ.DBWork = DBWork
        ' TSRoomID carries the stay ID. It is the key the purge below uses.
        occ.TSRoomID = CInt(args(0))
        occ.RoomTypeCode = args(1)
        occ.SoLuong = CInt(args(2))
        occ.RoomRate = CDbl(args(3))
        occ.NgayThang = CDate(args(4))
        Console.WriteLine("Saved: {0} (ID {1})", occ.Save(), occ.ID)
        Dim back As New BFOInHouseRoom05.DATA_FOOccupied_Cls
        back.DBWork = DBWork
        back.ID = occ.ID
        back.Load()
        Console.WriteLine("Loaded: stay {0}, {1} x {2} at {3}, {4:yyyy/MM/dd}", back.TSRoomID, back.SoLuong, back.RoomTypeCode, back.RoomRate, back.NgayThang)
        ' The purge is keyed on the TSRoomID read back from the database, so it removes every row
        ' of that stay, not only the row saved here.
        Console.WriteLine("Purged: {0}", BFOInHouseRoom05.DATA_FOOccupied_Cls.DeleteByTSRoomId(DBWork, back.TSRoomID))
    End Sub

    <Job("J022.22", "Goods tree: J022.22: open the goods-group tree (frmTreeList) with every group and goods item; picking a group lists its goods")> _
    Public Sub J022_22(ByVal args() As String)
        ' The form's fields are filled directly before it is shown. mColAllNhom is the collection
        ' the form already holds, while mColHangBan is replaced by a fresh collection.
        Dim f As New BFOInHouseRoom05.frmTreeList
        f.DBW = DBWork
        f.mObjUserLogIn = UserLogin
        f.mColAllNhom.DBWork = DBWork
        f.mColAllNhom.LoadAll()
        f.mColHangBan = New BLKVatTu60.BLColVatTu1
        f.mColHangBan.DBWork = DBWork
        f.mColHangBan.LoadAll()
        ' Controls.Find with True searches nested containers as well. Taking element (0) throws
        ' IndexOutOfRangeException if no "tvTree" control exists. The tree is filled before
        ' ShowDialog, so the form opens with the groups already showing.
        f.mColAllNhom.ShowFirstObjectToTreeview(CType(f.Controls.Find("tvTree", True)(0), TreeView))
        f.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        f.Dispose()
    End Sub

    <Job("J022.14", "Banquet events: J022.14 <event date yyyy/MM/dd> <location code> <exchange rate> [<goods group code>] (dialog): book an event at the location in frmFOEvents (OK saves it with its restaurant bill and SET item), take its deposits (Add New... row), choose its set menu (show all, add), print; then list the day's events with their deposits, and the set menu chosen")> _
    Public Sub J022_14(ByVal args() As String)
        Dim dNgay As Date = CDate(args(0))
        ' The location catalogue serves twice: once to resolve the code given on the command line,
        ' and again as the location list passed to the dialog.
        Dim locations As BLData60.BLColMaTenParent = J022_DanhMuc("DMUC_FOEventLocation")
        Dim loc As BLData60.BLMaTenParent = locations.Cast(Of BLData60.BLMaTenParent)().FirstOrDefault(Function(l) l.Ma = args(1))
        If loc Is Nothing Then
            Console.WriteLine("No location {0}", args(1))
            Return
        End If
        Dim accounts As New NHTransferAccount.BFOColTaiKhoanThongKe With {.DBWork = DBWork}
        accounts.LoadAll()
        Dim options As New SyviVex.BLColHotelOptions With {.DBWork = DBWork}
        options.LoadAll()
        ' The goods-group code is the optional fourth argument.
        Dim nhom As New BLKVatTu60.DMUC_CHNhomHang_Cls With {.DBWork = DBWork, .Ma = If(args.Length > 3, args(3), "")}
        nhom.LoadByMa()
        Dim menu As New BLKVatTu60.BLColVatTu1 With {.DBWork = DBWork}
        menu.LoadAll()
        ' The event's restaurant bill and SET item go to the outlet of its location (the location's Parent).
        Dim ev As New BFOInHouseRoom05.BFOEvents With {.DBWork = DBWork, .mObjectTag = loc}
        ' The location reaches the dialog twice, as ev's tag and as the last argument. The date
        ' given on the command line is the event date the dialog starts from.
        BFOInHouseRoom05.BFOEvents_Control.Show(accounts, CDbl(args(2)), options, locations, nhom, menu, ev, J022_DanhMuc("DMUC_FOEventType"),
                                                J022_DanhMuc("DMUC_FOReservationSource"), J022_DanhMuc("DMUC_FOEventMarket"), "Banquet event", UserLogin, dNgay, loc)
        Dim col As New BFOInHouseRoom05.BFOColEvents With {.DBWork = DBWork}
        ' After the dialog closes, the events are reloaded with the same date as both bounds, so
        ' the list covers only that day.
        col.LoadByNgayThang(dNgay, dNgay)
        For Each e As BFOInHouseRoom05.BFOEvents In col
            Console.WriteLine("Event {0}: {1:yyyy/MM/dd} {2} at {3}, {4}, {5} pax x {6} = {7}, deposit {8}", e.ID, e.NgayThang, e.Title, e.DiaDiem, e.EventType.Ten, e.Pax, e.Price, e.Revenue, e.Deposit)
            ' Deposits are loaded separately for each event before DepositeCol is read.
            e.LoadCollectionDeposite()
            For Each d As BFOInHouseRoom05.DATA_FOEventDeposite_Cls In e.DepositeCol
                Console.WriteLine("  deposit {0}: {1:yyyy/MM/dd} {2} {3} by {4}", d.ID, d.NgayThang, d.NguoiDat, d.SoTien, d.PaymentBy)
            Next
        Next
        ' The set menu is read from ev, the object the dialog worked on, and not from the reloaded
        ' events.
        For Each m As BFOInHouseRoom05.DATA_FOSetMenu_Cls In ev.SetMenuCol
            Console.WriteLine("Set menu {0}: {1} {2} {3}", m.ID, m.mvarObejctSetmenuChils.Ma, m.mvarObejctSetmenuChils.Ten, m.mvarObejctSetmenuChils.DonGia)
        Next
    End Sub

    ''' <summary>The rows of a code/name/parent catalogue table.</summary>
    Private Function J022_DanhMuc(ByVal sTable As String) As BLData60.BLColMaTenParent
        ' Each call builds and loads a new collection. J022_14 calls this once for each of its
        ' four catalogue tables.
        Dim col As New BLData60.BLColMaTenParent(sTable) With {.DBWork = DBWork}
        col.LoadAll()
        Return col
    End Function

End Module
