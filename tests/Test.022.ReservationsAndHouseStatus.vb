''' <summary>
''' 022_BFOInHouseRoom05: reservations, the group summary cache, the booking engine and the house-status
''' facade, run through their Start commands against the stand-in.
''' </summary>
<TestFixture()> _
Public Class Test_022_2
    Inherits Test_022_Stand

    ''' <summary>
    ''' Running J022_9 with code GRP709, 2026/07/09 to 2026/07/11 and rate 90 saves a reservation
    ''' with one stay, prints its summary and code lookups, and then deletes it. The output is
    ''' parsed for the two IDs so the emptied tables can be checked afterwards.
    ''' </summary>
    <Test()> _
    Public Sub J022_9_ReservationSavedWithItsStayAndRatesThenDeletedWithThem()
        Dim out As String = Run(AddressOf Start.Jobs.J022_9, "GRP709", "2026/07/09", "2026/07/11", "90")
        StringAssert.Contains("Saved: True", out)
        ' The reservation ID is the number in the first "(ID n)" of the printed text.
        Dim nRes As Integer = CInt(Text.RegularExpressions.Regex.Match(out, "\(ID (\d+)\)").Groups(1).Value)
        ' Matching "Rate lines of stay n: 2" both finds the stay ID and checks that the two
        ' nights, 07/09 and 07/10, got one rate line each.
        Dim nStay As Integer = CInt(Text.RegularExpressions.Regex.Match(out, "Rate lines of stay (\d+): 2").Groups(1).Value)
        ' Room revenue 180 is rate 90 times two nights. With no guests and no fixed charges the
        ' total equals it, and the single stay is the group's master.
        StringAssert.Contains("Rooms 1, guests 0, room revenue 180, fixed charges 0, total 180, master " & nStay, out)
        StringAssert.Contains("Code in use: 1", out)
        StringAssert.Contains("Code of " & nRes & ": GRP709", out)
        StringAssert.Contains("Deleted: True", out)
        ' After the delete nothing of the booking remains: no header under its code, no stay under
        ' the reservation and no rate line under the stay.
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOReservation WHERE ReservCode = N'GRP709'"))
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOTransactRooms WHERE Parent = " & nRes))
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOTransactRoomsRateDetails WHERE Parent = " & nStay))
    End Sub

    ''' <summary>
    ''' The copy is made from a reservation loaded back from the database, so it starts from saved
    ''' rows and not from the object that did the save.
    ''' </summary>
    <Test()> _
    Public Sub ReservationCopySavedAsANewOneLeavesTheOriginalItsRoomAndTraces()
        Dim res As New BFOInHouseRoom05.BFOReservation
        res.DBWork = cn
        res.NguoiDung = Start.Program.UserLogin
        res.CreateDefault(#7/15/2026#, #7/17/2026#, "CPY715")
        ' The stay takes the dates CreateDefault gave the reservation, so it lies inside the
        ' booking's range.
        Dim stay As New BFOInHouseRoom05.BFOInHouseRoom With {.NguoiDung = Start.Program.UserLogin, .NguoiDung2 = Start.Program.UserLogin, .ArrivalDate = res.ArrivalDate, .DepartureDate = res.DepartureDate, .Rate = 90}
        res.ListInHouseRooms.Add(stay)
        ' Under Mono the reservation's own scope is completed inside a plain one, as the J022.9 job does.
        Using scope As New Transactions.TransactionScope()
            Assert.IsTrue(res.Save())
            scope.Complete()
        End Using
        ' A trace message is tied to the reservation by writing its ID directly; the last
        ' assertion checks that copying does not move it to the copy.
        Dim nTrace As Integer = Scalar("INSERT INTO DATA_FOTracerMessage (Reservation, MessageSubject) VALUES (" & res.ID & ", N'Late arrival'); SELECT SCOPE_IDENTITY()")
        Dim back As New BFOInHouseRoom05.BFOReservation
        back.DBWork = cn
        back.ID = res.ID
        Assert.IsTrue(back.Load())
        Dim c As BFOInHouseRoom05.BFOReservation
        Using scope As New Transactions.TransactionScope()
            c = back.Copy(False, True)
            scope.Complete()
        End Using
        ' The copy is a reservation row of its own with a new ID.
        Assert.AreNotEqual(res.ID, c.ID)
        ' The original keeps its room line and its trace; the copy has a room line of its own.
        Assert.AreEqual(stay.ID, Scalar("SELECT ID FROM DATA_FOTransactRooms WHERE Parent = " & res.ID))
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM DATA_FOTransactRooms WHERE Parent = " & c.ID))
        Assert.AreEqual(res.ID, Scalar("SELECT Reservation FROM DATA_FOTracerMessage WHERE ID = " & nTrace))
    End Sub

    <Test()> _
    Public Sub J022_9_MultiRoomTypeBookingPutsEachLineInItsOwnVacantRoom()
        ' Both rooms share parent 9731, which LoadByParent uses to fill the room list handed to
        ' CreateInHouseRooms.
        Dim n1 As Integer = Scalar("INSERT INTO DMUC_FOPhong (So, Floor, Parent) VALUES (N'M731', N'7', 9731); SELECT SCOPE_IDENTITY()")
        Dim n2 As Integer = Scalar("INSERT INTO DMUC_FOPhong (So, Floor, Parent) VALUES (N'M732', N'7', 9731); SELECT SCOPE_IDENTITY()")
        Dim rooms As New BLFOPhong05.BFOColPhongMini
        rooms.DBWork = cn
        rooms.LoadByParent(9731)
        Dim res As New BFOInHouseRoom05.BFOReservation
        res.DBWork = cn
        res.NguoiDung = Start.Program.UserLogin
        res.CreateDefault(#7/31/2026#, #8/2/2026#, "MRT731")
        ' One multi-room-type line asks for two rooms at rate 90.
        res.ColMultiRoomType.Add(New BFOInHouseRoom05.BFOReservMultiRoomType With {.NumberOfRoom = 2, .Rate = 90})
        Assert.IsTrue(res.CreateInHouseRooms(False, rooms, New BFOInHouseRoom05.BFORateCode, False, New BLFOPhong05.BFOPhong, New BLFOPhong05.BFOColPhong, BFOInHouseRoom05.BFOInHouseRoom.TypeFlag.Reservation))
        ' Two rooms asked for, two vacant: both lines are booked, each in its own room.
        Dim sBooked As String = BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation.ToString
        ' CollectionAssert.AreEqual compares in order, so the first stay must sit in M731 and the
        ' second in M732, each with the Reservation status.
        CollectionAssert.AreEqual({n1 & " " & sBooked, n2 & " " & sBooked}, res.ListInHouseRooms.Cast(Of BFOInHouseRoom05.BFOInHouseRoom)().Select(Function(s) s.Room.ID & " " & s.Status.ToString).ToArray())
    End Sub

    <Test()> _
    Public Sub J022_10_GroupSummaryCountsMainStaysGuestsRevenueAndMaster()
        Dim nRoom As Integer = Scalar("INSERT INTO DMUC_FOPhong (So, Floor) VALUES (N'G710', N'7'); SELECT SCOPE_IDENTITY()")
        ' Rows under reservation 9710: a stay without a room with 2 adults, 1 child and a deposit
        ' of 50; a master stay in G710; and a sharer tied to the master through ParentMe.
        Scalar("INSERT INTO DATA_FOTransactRooms (Parent, Audults, Childs, Rate, Nights, Deposit) VALUES (9710, 2, 1, 100, 2, 50)")
        Dim nMaster As Integer = Scalar("INSERT INTO DATA_FOTransactRooms (Parent, Room, Audults, Rate, Nights, GroupMaster, StatusAssign) VALUES (9710, " & nRoom & ", 1, 80, 2, 1, 1); SELECT SCOPE_IDENTITY()")
        Scalar("INSERT INTO DATA_FOTransactRooms (Parent, ParentMe, Audults, Rate, Nights) VALUES (9710, " & nMaster & ", 1, 30, 2)")
        Scalar("INSERT INTO DATA_FOExtraCharge (InHouse, ThanhTien) VALUES (" & nMaster & ", 25)")
        ' Expected figures: rooms 2 counts the two main stays and not the sharer. Guests 5 = 2 + 1
        ' + 1 + 1. Room revenue 360 = 100 × 2 + 80 × 2, leaving out the sharer's 30 × 2. The
        ' master's charge of 25 gives fixed charges 25 and a total of 385.
        Dim out As String = Run(AddressOf Start.Jobs.J022_10, "9710")
        StringAssert.Contains("Rooms 2, guests 5, room revenue 360, fixed charges 25, total 385, master " & nMaster & " (room G710, status 1), deposit 50", out)
    End Sub

    <Test()> _
    Public Sub J022_11_OneCallBookingWritesHeaderGuestsStayLinesAndCharges()
        Dim out As String = Run(AddressOf Start.Jobs.J022_11, "BE711", "2026/07/11", "2026/07/13", "100", "2", "7")
        StringAssert.Contains("Booked: True", out)
        StringAssert.Contains("Rooms 1, guests 2, room revenue 200, fixed charges 14, total 214", out)
        Assert.AreEqual(2, Scalar("SELECT COUNT(*) FROM DATA_FOGuest WHERE GuestName LIKE N'BE711 %'"))
        ' A room without guests is refused with the engine's message, and nothing is booked.
        StringAssert.StartsWith("Not booked: Lỗi khi thực thi CreateNewBooking_Advanced", Run(AddressOf Start.Jobs.J022_11, "BE712", "2026/07/11", "2026/07/13", "100", "0", "7"))
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOReservation WHERE ReservCode = N'BE712'"))
    End Sub

    <Test()> _
    Public Sub J022_12_LastNightAuditAndRoomCleanDirtyState()
        ' Of the two audit rows, only the one with status 0 is reported as the last audit, even
        ' though the status-1 row is dated later.
        Scalar("INSERT INTO DATA_FONightAuditor (NgayThang, Status) VALUES ('2031-03-10', 0)")
        Scalar("INSERT INTO DATA_FONightAuditor (NgayThang, Status) VALUES ('2031-03-12', 1)")
        Scalar("INSERT INTO DMUC_FOPhong (So, Floor) VALUES (N'H712', N'7')")
        ' The second argument sets the room's state: 1 prints Dirty, and the run with 0 below
        ' prints Sach.
        Dim out As String = Run(AddressOf Start.Jobs.J022_12, "H712", "1")
        StringAssert.Contains("Init: True", out)
        StringAssert.Contains("Last night audit: 2031/03/10", out)
        StringAssert.Contains("Room H712: " & BLFOPhong05.BFOPhongMini.TypePhongSachBan.Dirty.ToString, out)
        StringAssert.Contains("Room H712: " & BLFOPhong05.BFOPhongMini.TypePhongSachBan.Sach.ToString, Run(AddressOf Start.Jobs.J022_12, "H712", "0"))
    End Sub

    ''' <summary>The house-status counters of the facade's room plan: actual arrivals, stay-overs, vacant clean, vacant dirty.</summary>
    Private Shared Function Plan(ByVal api As BFOInHouseRoom05.TelviBexWebAPI) As Integer()
        ' All twelve counters must be passed by reference; only four of them are returned for
        ' comparison.
        Dim dRev As Double, nStay, nAct, nLTSG, nEA, nED, nEAED, nVC, nVD, nCOMP, nHSU, nOOO As Integer
        Assert.IsNotNull(api.GetAllRoomsAndGetStatus(dRev, nStay, nAct, nLTSG, nEA, nED, nEAED, nVC, nVD, nCOMP, nHSU, nOOO))
        Return New Integer() {nAct, nStay, nVC, nVD}
    End Function

    <Test()> _
    Public Sub HouseStatusCountsTodaysAfternoonArrivalAsArrivedAndAnInspectedRoomAsVacantClean()
        ' The audit row dated 2033-04-09 is removed in Finally so it outlives no test. The arrival
        ' below falls on the following day.
        Dim nAudit As Integer = Scalar("INSERT INTO DATA_FONightAuditor (NgayThang, Status) VALUES ('2033-04-09', 0); SELECT SCOPE_IDENTITY()")
        Try
            Dim api As New BFOInHouseRoom05.TelviBexWebAPI
            Assert.IsTrue(api.Init(StandIn.ConnectionString))
            ' The counters are read before any row is added and compared as deltas, so rooms left
            ' by other tests do not matter.
            Dim n() As Integer = Plan(api)
            Dim nRoom As Integer = Scalar("INSERT INTO DMUC_FOPhong (So, Floor) VALUES (N'T901', N'9'); SELECT SCOPE_IDENTITY()")
            ' T901's stay with status 1 arrives at 14:30 on 2033-04-10, the day after the audit
            ' row. It must count as an arrival and not as a vacant dirty room.
            Scalar("INSERT INTO DATA_FOTransactRooms (Room, ArrivalDate, DepartureDate, Status, Rate) VALUES (" & nRoom & ", '2033-04-10 14:30', '2033-04-12 12:00', 1, 90)")
            Scalar("INSERT INTO DMUC_FOPhong (So, Floor, Inspected) VALUES (N'T902', N'9', 1)")
            ' Expected deltas: arrivals +1 for T901, stay-overs unchanged, vacant clean +1 for the
            ' inspected T902, vacant dirty unchanged.
            Assert.AreEqual(New Integer() {n(0) + 1, n(1), n(2) + 1, n(3)}, Plan(api))
        Finally
            Scalar("DELETE FROM DATA_FONightAuditor WHERE ID = " & nAudit)
        End Try
    End Sub

End Class
