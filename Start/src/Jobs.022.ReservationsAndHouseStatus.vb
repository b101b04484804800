Partial Public Module Jobs

    <Job("J022.9", "Reservation: J022.9 <group code> <arrival yyyy/MM/dd> <departure yyyy/MM/dd> <rate>: save a group reservation with one stay and its nightly rates, print its rate lines and group summary, read its code back by ID, delete it with its stays")> _
    Public Sub J022_9(ByVal args() As String)
        Dim res As New BFOInHouseRoom05.BFOReservation
        res.DBWork = DBWork
        res.NguoiDung = UserLogin
        ' The group code is args(0), yet it is passed third, after arrival and departure.
        res.CreateDefault(CDate(args(1)), CDate(args(2)), args(0))
        Dim stay As New BFOInHouseRoom05.BFOInHouseRoom
        stay.NguoiDung = UserLogin
        stay.NguoiDung2 = UserLogin
        stay.ArrivalDate = res.ArrivalDate
        stay.DepartureDate = res.DepartureDate
        stay.Rate = CDbl(args(3))
        ' CDate of yyyy/MM/dd gives midnight, so Days is the night count: arrival on the 3rd and
        ' departure on the 6th gives 3.
        stay.Nights = (stay.DepartureDate - stay.ArrivalDate).Days
        ' The preview is generated only after the dates, Rate and Nights are set.
        stay.GenerateRateDetailsPreview()
        res.ConnectStringPRIRELORServer = ConnectionString
        ' The stay reaches the reservation's Save only through ListInHouseRooms.
        res.ListInHouseRooms.Add(stay)
        ' Under Mono a completed TransactionScope(TransactionScopeAsyncFlowOption.Enabled), as the reservation's
        ' Save opens, throws "Commit has already been called" on Dispose; inside this plain scope it only joins.
        Using scope As New Transactions.TransactionScope()
            ' res.ID is read after Save, because the arguments are evaluated left to right.
            Console.WriteLine("Saved: {0} (ID {1})", res.Save(), res.ID)
            ' Without Complete, disposing the TransactionScope rolls back what Save wrote.
            scope.Complete()
        End Using
        Dim lines As New BFOInHouseRoom05.DATA_FOTransactRoomsRateDetails_Col
        lines.DBWork = DBWork
        ' The rate lines are read by stay.ID as it stands after the reservation's Save.
        lines.LoadByParent(stay.ID)
        Console.WriteLine("Rate lines of stay {0}: {1}", stay.ID, lines.Count)
        ' J022_10 is reused with the reservation ID as its one argument.
        J022_10(New String() {res.ID.ToString})
        Console.WriteLine("Code in use: {0}", BFOInHouseRoom05.BFOReservation.CheckExistGroupCode(DBWork, args(0)))
        Console.WriteLine("Code of {0}: {1}", res.ID, BFOInHouseRoom05.BFOReservation.GetGroupCodeByID(DBWork, res.ID))
        ' Delete comes last, so the code checks above run while the reservation still exists.
        Console.WriteLine("Deleted: {0}", res.Delete())
    End Sub

    <Job("J022.10", "Group summary: J022.10 <group (reservation) ID>: rooms, guests, revenue, master stay and deposit of the group, through the summary cache")> _
    Public Sub J022_10(ByVal args() As String)
        ' This group's cached entry is dropped first, so GetSummary does not return a summary from
        ' before recent changes.
        BFOInHouseRoom05.GroupSummaryCacheManager.Invalidate(CInt(args(0)))
        Dim s As BFOInHouseRoom05.GroupSummaryInfo = BFOInHouseRoom05.GroupSummaryCacheManager.GetSummary(CInt(args(0)), ConnectionString)
        Console.WriteLine("Rooms {0}, guests {1}, room revenue {2}, fixed charges {3}, total {4}, master {5} (room {6}, status {7}), deposit {8}", _
                          s.Rms, s.Gsts, s.RoomRev, s.FixChargeRev, s.TotalRev, s.MasterID, s.MasterRmsNo, s.MasterStatus, s.Deposit)
    End Sub

    <Job("J022.11", "Booking engine: J022.11 <code> <arrival yyyy/MM/dd> <departure yyyy/MM/dd> <rate> <guests in the room> <fixed charge a night>: book one room in one call, print its group summary")> _
    Public Sub J022_11(ByVal args() As String)
        Dim dArr As Date = CDate(args(1)), dDep As Date = CDate(args(2))
        Dim grp As New BFOInHouseRoom05.BookingRoomGroup With {.NumberOfRooms = 1, .DefaultRate = CDbl(args(3))}
        ' The guests are numbered from 1. Code "ABC" with 2 guests gives "ABC 1" and "ABC 2",
        ' first names Guest1 and Guest2. A count of 0 adds none.
        For i As Integer = 1 To CInt(args(4))
            grp.GuestsInEachRoom.Add(New BFOInHouseRoom05.BookingGuestInfo(args(0) & " " & i) With {.FirstName = "Guest" & i})
        Next
        Dim fix As New BFOInHouseRoom05.BookingFixCharge("BKF") With {.TenTK = "Breakfast"}
        Dim d As Date = dArr
        ' One breakfast item is added per night: the arrival day is included and the departure day
        ' excluded, so 3 nights give 3 items. A departure not after arrival gives none.
        Do While d < dDep
            fix.Details.Add(New BFOInHouseRoom05.FixChargeDetailItem With {.UseDate = d, .Price = CDbl(args(5))})
            d = d.AddDays(1)
        Loop
        grp.FixCharges.Add(fix)
        ' nID goes in as 0 and is used afterwards as the group ID for the summary.
        Dim nID As Integer = 0
        Try
            ' Each call passes a new Guid and the start's user ID. The room group list holds only
            ' grp.
            Console.WriteLine("Booked: {0}", BFOInHouseRoom05.BookingEngine.CreateNewBooking_Advanced(ConnectionString, Guid.NewGuid, 1, UserLogin.ID, nID, dArr, dDep, New List(Of BFOInHouseRoom05.BookingRoomGroup) From {grp}, reservationCode:=args(0)))
        Catch ex As ApplicationException
            ' The engine reports every failure, with its own message, as an ApplicationException.
            Console.WriteLine("Not booked: {0}", ex.Message)
            ' On failure no summary is printed, since nID holds no booked group.
            Return
        End Try
        J022_10(New String() {nID.ToString})
    End Sub

    <Job("J022.12", "House-status facade: J022.12 <room no> <0 clean|1 dirty>: business date from the last night audit, set and read the room's clean/dirty state")> _
    Public Sub J022_12(ByVal args() As String)
        Dim api As New BFOInHouseRoom05.TelviBexWebAPI
        ' The result of Init is only printed. The job continues whatever it returns.
        Console.WriteLine("Init: {0}", api.Init(ConnectionString))
        Dim lastAudit As New BFOInHouseRoom05.BFOCheckNightAuditor_WebAPI
        lastAudit.DBWork = DBWork
        lastAudit.LoadLastNightRun()
        Console.WriteLine("Last night audit: {0:yyyy/MM/dd}", lastAudit.NgayThang)
        ' args(1) goes through CInt to TypePhongSachBan. The Get that follows reads the state back
        ' for the same room number.
        Console.WriteLine("Set: {0}", api.SetTrangThaiPhong_SachBan(args(0), CType(CInt(args(1)), BLFOPhong05.BFOPhong.TypePhongSachBan)))
        Console.WriteLine("Room {0}: {1}", args(0), api.GetTrangThaiPhong_SachBan(args(0)))
    End Sub

End Module
