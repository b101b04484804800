Partial Public Module Jobs

    <Job("J022.1", "Stay record: J022.1 <guest name> <first name> <arrival yyyy/MM/dd> <departure yyyy/MM/dd> <rate>: save a new stay with its guest, load it back, delete it")> _
    Public Sub J022_1(ByVal args() As String)
        Dim stay As New BFOInHouseRoom05.BFOInHouseRoom
        stay.DBWork = DBWork
        stay.NguoiDung = UserLogin
        stay.NguoiDung2 = UserLogin
        ' The guest is an object held by the stay and is saved along with it; the printout shows
        ' its own ID after Save.
        stay.Guest.GuestName = args(0)
        stay.Guest.FistName = args(1)
        stay.ArrivalDate = CDate(args(2))
        stay.DepartureDate = CDate(args(3))
        stay.Rate = CDbl(args(4))
        stay.Status = BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation
        ' Left-to-right argument evaluation means stay.ID and stay.Guest.ID are read after Save
        ' has set them.
        Console.WriteLine("Saved: {0} (ID {1}, guest ID {2})", stay.Save(), stay.ID, stay.Guest.ID)
        Dim back As New BFOInHouseRoom05.BFOInHouseRoom
        back.DBWork = DBWork
        back.ID = stay.ID
        back.Load()
        ' After Load, NguoiDung is the stored user object, which is why its UserName can be
        ' printed.
        Console.WriteLine("Loaded: {0} {1}, {2:yyyy/MM/dd} - {3:yyyy/MM/dd}, rate {4}, status {5}, by {6}", back.Guest.FistName, back.Guest.GuestName, back.ArrivalDate, back.DepartureDate, back.Rate, back.Status, back.NguoiDung.UserName)
        ' The loaded copy is given the run's user before Delete, just as the new stay was given it
        ' before Save.
        back.NguoiDung = UserLogin
        Console.WriteLine("Deleted: {0}", back.Delete())
    End Sub

    <Job("J022.2", "Stay copies, moves, sharers: J022.2 <stay ID> [copy | shared | move <room ID> | combine <stay ID to join>]: add an adult sharer (no word), copy the stay, add a sharer of its data, move it to a room, or make another stay a sharer of its room; print what was saved and the stay's sharers")> _
    Public Sub J022_2(ByVal args() As String)
        ' J022_Stay has already printed the message when no stay has this ID, so the job only
        ' needs to stop.
        Dim stay As BFOInHouseRoom05.BFOInHouseRoom = J022_Stay(CInt(args(0)))
        If stay Is Nothing Then Return
        Dim saved As BFOInHouseRoom05.BFOInHouseRoom
        ' A missing second argument becomes "" and falls through to the adult-sharer case. ToLower
        ' makes the command word case-insensitive.
        Select Case If(args.Length > 1, args(1).ToLower(), "")
            Case "copy" : saved = stay.Copy(False, True)
            Case "shared" : saved = stay.CloneShared(stay.ID)
            Case "move"
                Dim room As New BLFOPhong05.BFOPhong
                room.DBWork = DBWork
                room.ID = CInt(args(2))
                room.Load()
                ' Only the move and combine branches call Save here. The copy and sharer branches
                ' print whatever their methods returned.
                saved = stay.CloneMove(room.Loai, room, UserLogin, stay.CompanyAgentObj)
                saved.Save()
            Case "combine"
                ' The second stay is loaded through the same helper. Combine then joins it to the
                ' first stay's room, and the joined stay is the one saved and printed.
                saved = J022_Stay(CInt(args(2)))
                If saved Is Nothing Then Return
                stay.Combine(saved)
                saved.Save()
            Case Else : saved = stay.CloneSharedAdult(stay.ID, stay.GUID)
        End Select
        Console.WriteLine("Saved: ID {0}, guest ID {1}, room {2}, rate {3}, sharer of {4}", saved.ID, saved.Guest.ID, saved.Room.So, saved.Rate, saved.ParentMe)
        Dim col As New BFOInHouseRoom05.BFOColInHouseRooms
        col.DBWork = DBWork
        ' The listing is always of the sharers of the stay named first, whichever branch ran.
        col.LoadByParentMe(CInt(args(0)))
        For Each s As BFOInHouseRoom05.BFOInHouseRoom In col
            Console.WriteLine("{0}: adults {1}, rate {2}, {3:yyyy/MM/dd} - {4:yyyy/MM/dd}", s.ID, s.Audults, s.Rate, s.ArrivalDate, s.DepartureDate)
        Next
    End Sub

    ''' <summary>The stay of nID with the user of the run, or Nothing (and says so) when no stay has that ID.</summary>
    Private Function J022_Stay(ByVal nID As Integer) As BFOInHouseRoom05.BFOInHouseRoom
        Dim stay As New BFOInHouseRoom05.BFOInHouseRoom
        stay.DBWork = DBWork
        stay.ID = nID
        stay.Load()
        ' The run's user is set before the check, so every stay returned already carries it.
        stay.NguoiDung = UserLogin
        ' An empty GUID left after Load is taken to mean that no row had this ID.
        If stay.GUID <> Guid.Empty Then Return stay
        Console.WriteLine("No stay {0}", nID)
        Return Nothing
    End Function

    <Job("J022.3", "Nightly rate lines: J022.3 <arrival yyyy/MM/dd> <departure yyyy/MM/dd> <rate>: a new stay gets one line a night, synced on save, read back")> _
    Public Sub J022_3(ByVal args() As String)
        Dim stay As New BFOInHouseRoom05.BFOInHouseRoom
        stay.DBWork = DBWork
        stay.ConnectStringToPRIRELORServer = ConnectionString
        stay.NguoiDung = UserLogin
        stay.NguoiDung2 = UserLogin
        stay.ArrivalDate = CDate(args(0))
        stay.DepartureDate = CDate(args(1))
        stay.Rate = CDbl(args(2))
        ' The rate lines are built in memory from the arrival date, departure date and rate before
        ' Save. Their count is printed so it can be compared with what the read-back below finds
        ' stored.
        stay.GenerateRateDetailsPreview()
        Console.WriteLine("Preview lines: {0}", stay.ColRateDetails.Count)
        Console.WriteLine("Saved: {0} (ID {1})", stay.Save(), stay.ID)
        Dim col As New BFOInHouseRoom05.DATA_FOTransactRoomsRateDetails_Col
        col.DBWork = DBWork
        ' A separate collection is loaded by the new stay's ID, so the lines printed are the ones
        ' Save actually wrote.
        col.LoadByParent(stay.ID)
        For Each l As BFOInHouseRoom05.DATA_FOTransactRoomsRateDetails_Cls In col
            Console.WriteLine("{0:yyyy/MM/dd}: {1}", l.NgayThang, l.Rate)
        Next
    End Sub

    <Job("J022.4", "Stay field updaters and look-ups: J022.4 <stay ID> <deposit> <rate>: confirm, set deposit and rate, read them back with the status")> _
    Public Sub J022_4(ByVal args() As String)
        Dim nID As Integer = CInt(args(0))
        ' These are shared calls that take the work object and the ID; no stay object is loaded.
        ' The three updates run before the two reads, so the reads show the new values.
        Console.WriteLine("Confirmed: {0}", BFOInHouseRoom05.BFOInHouseRoom.UpdateConfirmation(DBWork, True, nID))
        Console.WriteLine("Deposit set: {0}", BFOInHouseRoom05.BFOInHouseRoom.UpdateDeposit(DBWork, CDbl(args(1)), nID))
        ' Unlike the other updaters, UpdateRate is also given the run's user ID.
        Console.WriteLine("Rate set: {0}", BFOInHouseRoom05.BFOInHouseRoom.UpdateRate(DBWork, CDbl(args(2)), nID, UserLogin.ID))
        Console.WriteLine("Deposit: {0}", BFOInHouseRoom05.BFOInHouseRoom.GetDeposit(DBWork, nID))
        Console.WriteLine("Status: {0}", BFOInHouseRoom05.BFOInHouseRoom.CheckStatus(DBWork, nID))
    End Sub

    <Job("J022.5", "House statistics: J022.5 <night yyyy/MM/dd>: rooms and guests in house now and staying over that night")> _
    Public Sub J022_5(ByVal args() As String)
        ' The first two counts take no date and describe the house now. The last two are for the
        ' night given on the command line.
        Console.WriteLine("Rooms in house: {0}", BFOInHouseRoom05.BFOInHouseRoom.CountRoomOCC(DBWork))
        Console.WriteLine("Guests in house: {0}", BFOInHouseRoom05.BFOInHouseRoom.CountGuestsOCC(DBWork))
        Console.WriteLine("Rooms that night: {0}", BFOInHouseRoom05.BFOInHouseRoom.CountRoomStayOverToNight(DBWork, CDate(args(0))))
        Console.WriteLine("Guests that night: {0}", BFOInHouseRoom05.BFOInHouseRoom.CountGuestsStayOverToNight(DBWork, CDate(args(0))))
    End Sub

    <Job("J022.6", "Light stay lists: J022.6 <status>: the stays of a status (0 reservation, 1 checked in) as the light list")> _
    Public Sub J022_6(ByVal args() As String)
        Dim col As New BFOInHouseRoom05.BFOColInHouseMini
        col.DBWork = DBWork
        ' CInt throws on a status that is not a number.
        col.LoadByStatus(CInt(args(0)))
        Console.WriteLine("Stays: {0}", col.Count)
        For Each m As BFOInHouseRoom05.BFOInHouseMini In col
            ' The light list prints Room directly, while the full stay object prints the room
            ' through Room.So.
            Console.WriteLine("{0}: room {1} {2} {3}, {4:yyyy/MM/dd} - {5:yyyy/MM/dd}, rate {6}", m.ID, m.Room, m.GuestFirstName, m.GuestLastName, m.ArrivalDate, m.DepartureDate, m.Rate)
        Next
    End Sub

    <Job("J022.7", "Full stay collections: J022.7 <status>: the stays of a status with their guests")> _
    Public Sub J022_7(ByVal args() As String)
        Dim col As New BFOInHouseRoom05.BFOColInHouseRooms
        col.DBWork = DBWork
        col.LoadByStatus(CInt(args(0)))
        Console.WriteLine("Stays: {0}", col.Count)
        For Each s As BFOInHouseRoom05.BFOInHouseRoom In col
            Console.WriteLine("{0}: {1} {2}, {3:yyyy/MM/dd} - {4:yyyy/MM/dd}, rate {5}", s.ID, s.Guest.FistName, s.Guest.GuestName, s.ArrivalDate, s.DepartureDate, s.Rate)
        Next
    End Sub

    <Job("J022.8", "Occupied-room check: J022.8 <from yyyy/MM/dd> <to yyyy/MM/dd>: the rooms taken by reservations and stays in the period")> _
    Public Sub J022_8(ByVal args() As String)
        Dim col As New BFOInHouseRoom05.BFOColInHouseCheckRoomVacant
        ' This collection is given the work object as an argument; its DBWork property is never
        ' set.
        col.LoadRoomOccupied(DBWork, CDate(args(0)), CDate(args(1)))
        Console.WriteLine("Occupied: {0}", col.Count)
        For Each o As BFOInHouseRoom05.BFOInHouseCheckRoomVacant In col
            Console.WriteLine("Stay {0}: room {1}, room type {2}", o.ID, o.Room, o.RoomType)
        Next
    End Sub

    <Job("J022.13", "Rate codes: J022.13 (dialog): enter new rate codes in the rate-code dialog, then list the saved ones")> _
    Public Sub J022_13(ByVal args() As String)
        Dim col As New BFOInHouseRoom05.BFOColRateCode
        col.DBWork = DBWork
        col.Title = "Rate Code"
        ' The reservation-market catalogue is loaded so the dialog can offer it.
        Dim markets As New BLData60.BLColMaTenParent("DMUC_FOReservationMarket")
        markets.DBWork = DBWork
        markets.LoadAll()
        Console.WriteLine("Entered: {0}", BFOInHouseRoom05.BFORateCode_Ctrl.InputData(DBWork, col, UserLogin, markets, "Rate codes", True))
        ' A second collection is loaded from the database, so the listing shows every stored code,
        ' not only those entered in this run.
        Dim all As New BFOInHouseRoom05.BFOColRateCode
        all.DBWork = DBWork
        all.LoadAll()
        For Each r As BFOInHouseRoom05.BFORateCode In all
            Console.WriteLine("{0} {1}: FB -{2}%, laundry -{3}%", r.Ma, r.Ten, r.DiscountFB, r.DiscountLaundry)
        Next
    End Sub

    <Job("J022.19", "Stay pickup: J022.19 <stay ID> (dialog): enter the stay's pickup in the pickup dialog, choosing a vehicle of the catalogue or entering a new one; list the stay's pickups")> _
    Public Sub J022_19(ByVal args() As String)
        Dim cars As New BFOInHouseRoom05.DMUC_CHCarPickup_Coll
        cars.DBWork = DBWork
        cars.LoadAll()
        Dim pick As New BFOInHouseRoom05.DATA_FOTransactRooms_Pickup_Cls
        pick.DBWork = DBWork
        pick.Parent = CInt(args(0))
        ' Show returns True only when the dialog is accepted. Only then is the user set and the
        ' pickup saved; the stay's pickups are listed either way.
        If BFOInHouseRoom05.DATA_FOTransactRooms_Pickup_Ctr.Show(pick, cars, "Pickup", UserLogin) Then
            pick.NguoiDung = UserLogin
            Console.WriteLine("Saved: {0}", pick.Save())
        End If
        Dim col As New BFOInHouseRoom05.DATA_FOTransactRooms_Pickup_Coll
        col.DBWork = DBWork
        col.LoadByParent(CInt(args(0)))
        For Each p As BFOInHouseRoom05.DATA_FOTransactRooms_Pickup_Cls In col
            Console.WriteLine("{0} {1}, phone {2}, vehicle {3} ({4})", p.MaDiemDon, p.TenDiemDon, p.DienThoai, p.PickUpVehicleObj.BienSo, p.PickUpVehicleObj.LaiXeTen)
        Next
    End Sub

    <Job("J022.20", "Reservation types and packages: J022.20 <package code> <package name> (dialogs): enter reservation types in their dialog, then look each up by code; enter the package's lines (account, price) in the package-details dialog, then list them as saved")> _
    Public Sub J022_20(ByVal args() As String)
        Dim col As New BFOInHouseRoom05.DMUC_FOReservationType_Coll
        col.DBWork = DBWork
        col.Title = "Reservation Type"
        Console.WriteLine("Entered: {0}", BFOInHouseRoom05.DMUC_FOReservationType_Ctrl.InputData(DBWork, col, UserLogin, "Reservation types", True))
        ' Each entry the dialog left in the collection is read back by its code, so the printed ID
        ' and confirmation flag are the stored ones.
        For Each t As BFOInHouseRoom05.DMUC_FOReservationType_Cls In col
            Dim byMa As New BFOInHouseRoom05.DMUC_FOReservationType_Cls
            byMa.DBWork = DBWork
            byMa.Ma = t.Ma
            byMa.LoadByMa()
            Console.WriteLine("{0} {1}: ID {2}, confirmed {3}", byMa.Ma, byMa.Ten, byMa.ID, byMa.IsConfirm)
        Next
        ' The package of that code, or a new one.
        Dim pkg As BLData60.BLMaTenParent = J022_DanhMuc("DMUC_FOPackages").Cast(Of BLData60.BLMaTenParent)().FirstOrDefault(Function(p) p.Ma = args(0))
        ' A missing package is created from the code and name given on the command line and saved
        ' before the details dialog is opened for it.
        If pkg Is Nothing Then
            pkg = New BLData60.BLMaTenParent("DMUC_FOPackages")
            pkg.DBWork = DBWork
            pkg.Ma = args(0)
            pkg.Ten = args(1)
            pkg.Save()
        End If
        Dim accounts As New NHTransferAccount.DMUC_CHTaiKhoanThongKe_COLL
        accounts.DBWork = DBWork
        accounts.LoadAll()
        Dim lines As New BFOInHouseRoom05.DMUC_FOPackagesDetails_Coll
        lines.DBWork = DBWork
        lines.Title = "Package"
        ' Arguments are evaluated left to right, so the package's code, name and ID are read
        ' before InputData opens the dialog.
        Console.WriteLine("Package {0} {1} (ID {2}), lines entered: {3}", pkg.Ma, pkg.Ten, pkg.ID, BFOInHouseRoom05.DMUC_FOPackagesDetails_Ctrl.InputData(DBWork, pkg, lines, accounts, UserLogin, "Package details", True))
        For Each l As BFOInHouseRoom05.DMUC_FOPackagesDetails_Cls In lines
            ' Each line is reloaded by its ID, so the printout shows the stored account, quantity,
            ' price and total.
            Dim back As New BFOInHouseRoom05.DMUC_FOPackagesDetails_Cls
            back.DBWork = DBWork
            back.ID = l.ID
            back.Load()
            Console.WriteLine("{0}: {1} {2}, {3} x {4} = {5}", back.PackageCode, back.MaTK.Ma, back.MaTK.Ten, back.SoLuong, back.DonGia, back.ThanhTien)
        Next
    End Sub

    <Job("J022.23", "Tax-code look-up: J022.23 <tax code> <look-up URL ending in ?tax=>: the company of the code; a ticket code and a random code")> _
    Public Sub J022_23(ByVal args() As String)
        ' Task.Run starts the look-up on a thread-pool thread and Result blocks until it ends. If
        ' the call awaits internally, its continuations then do not need any synchronization
        ' context that the blocked thread holds. A failure surfaces as an AggregateException.
        Dim info As BFOInHouseRoom05.GetInfoFromTaxCode = Threading.Tasks.Task.Run(Function() BFOInHouseRoom05.BFOInHouseRoom.GetFromVATCode(args(0), args(1))).Result
        ' When the look-up returns Nothing, no company line is printed and the two codes are still
        ' generated.
        If info IsNot Nothing Then Console.WriteLine("Company: {0}, {1} ({2})", info.ten_cty, info.dia_chi, info.ten_tthai)
        Console.WriteLine("Ticket code: {0}", BFOInHouseRoom05.TicketCodeUtils.GenerateTicketCode())
        Console.WriteLine("Random code: {0}", BFOInHouseRoom05.BFOInHouseRoom.GenerateRandomCode(6))
    End Sub

End Module
