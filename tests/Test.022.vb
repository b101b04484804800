''' <summary>
''' 022_BFOInHouseRoom05: the stay commands of Start run against the stand-in; what they print and
''' the rows they leave are read back.
''' </summary>
''' <summary>
''' What the 022 fixtures share: a connection handed to Start as its DBWork with the seeded user, and a
''' message box (which would wait for a user) noted, closed and failing the test.
''' </summary>
Public MustInherit Class Test_022_Stand

    ''' <summary>
    ''' Texts of the message boxes the watcher closed; TearDown fails the test when any remain.
    ''' </summary>
    Protected mLoi As New List(Of String)
    ''' <summary>
    ''' The handle returned by Test_024.Khi for the message-box watcher, disposed in TearDown.
    ''' </summary>
    Private mCanh As Timer
    ''' <summary>
    ''' Opened anew for every test and also handed to Start, so the test's queries and the jobs
    ''' share one connection.
    ''' </summary>
    Protected cn As SqlConnection
    ''' <summary>
    ''' Title of the one OK/Cancel question a test lets through; it is reset to Nothing before each
    ''' test.
    ''' </summary>
    Protected mHoi As String

    <SetUp()> _
    Public Sub MoKetNoi()
        ' Start.Program gets the connection, its connection string and the seeded user, so every
        ' job writes as that user on this connection.
        cn = StandIn.Open()
        Start.Program.DBWork = cn
        Start.Program.ConnectionString = StandIn.ConnectionString
        Start.Program.UserLogin = StandIn.User(cn)
        ' Both are reset so nothing carries over from the previous test.
        mLoi.Clear()
        mHoi = Nothing
        ' A message box would wait for a user: it is noted and closed, and fails the test; only the
        ' question (OK/Cancel) titled mHoi, which the test asks for, is answered OK.
        mCanh = Test_024.Khi("MessageBoxForm", Sub(f)
                                                    Dim b As List(Of Button) = f.Controls.OfType(Of Button)().ToList()
                                                    ' A box is answered only when its title equals mHoi
                                                    ' and it has a Cancel button; its OK button is then
                                                    ' clicked. Every other box is recorded below.
                                                    If f.Text = mHoi AndAlso b.Any(Function(x) x.Text.Contains("Cancel")) Then
                                                        b.First(Function(x) x.Text.Contains("OK")).PerformClick()
                                                        Return
                                                    End If
                                                    ' The record holds the title and the texts of all
                                                    ' the box's controls, so a failure shows what the
                                                    ' box said.
                                                    mLoi.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                                    f.Close()
                                                End Sub, True)
    End Sub

    <TearDown()> _
    Public Sub DongKetNoi()
        ' The watcher is stopped and the connection closed before the assertion, so a failing test
        ' still releases both.
        mCanh.Dispose()
        cn.Close()
        Assert.IsEmpty(mLoi)
    End Sub

    ''' <summary>Runs a job and returns what it printed.</summary>
    Protected Function Run(ByVal job As Action(Of String()), ByVal ParamArray args() As String) As String
        ' Console output goes to a StringWriter while the job runs. Finally restores the previous
        ' writer even when the job throws, and the exception then reaches the test.
        Dim sw As New IO.StringWriter, old As IO.TextWriter = Console.Out
        Console.SetOut(sw)
        Try
            job(args)
        Finally
            Console.SetOut(old)
        End Try
        Return sw.ToString()
    End Function

    Protected Function Scalar(ByVal sql As String) As Object
        ' ExecuteScalar gives the first column of the first row, so "INSERT ...; SELECT
        ' SCOPE_IDENTITY()" yields the new ID. The Object is converted wherever it is assigned to
        ' an Integer.
        Return New SqlCommand(sql, cn).ExecuteScalar()
    End Function

End Class

<TestFixture()> _
Public Class Test_022
    Inherits Test_022_Stand

    ''' <summary>A stay saved through the stay's own Save, in a new room So when one is given.</summary>
    Private Function NewStay(ByVal sGuest As String, ByVal dArr As Date, ByVal dDep As Date, ByVal nStatus As BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom, Optional ByVal So As String = "") As BFOInHouseRoom05.BFOInHouseRoom
        ' Both user fields are the logged-in user, and the guest's first name is Lan, which list
        ' outputs print as "Lan <surname>".
        Dim s As New BFOInHouseRoom05.BFOInHouseRoom
        s.DBWork = cn
        s.NguoiDung = Start.Program.UserLogin
        s.NguoiDung2 = Start.Program.UserLogin
        s.Guest.GuestName = sGuest
        s.Guest.FistName = "Lan"
        s.ArrivalDate = dArr
        s.DepartureDate = dDep
        s.Rate = 80
        s.Status = nStatus
        ' When a room number is given, the room is inserted on floor 2 and its new ID is put on
        ' the stay; otherwise the stay has no room.
        If So <> "" Then s.Room.ID = Scalar("INSERT INTO DMUC_FOPhong (So, Floor) VALUES (N'" & So & "', N'2'); SELECT SCOPE_IDENTITY()")
        Assert.IsTrue(s.Save())
        Return s
    End Function

    <Test()> _
    Public Sub J022_1_StaySavedWithGuestAndAuditLoadedBackAndDeleted()
        ' Baselines for the activity log of table 21 and for trace rows naming Binh Tran, compared
        ' after the job.
        Dim nAudit As Integer = Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 21")
        Dim nTrace As Integer = Scalar("SELECT COUNT(*) FROM DATA_FOTraceInHouse WHERE NewString = N'' AND OldString LIKE N'%Binh Tran'")
        ' Arguments: surname, first name, arrival, departure and rate 120. The job saves, loads
        ' back, prints and deletes.
        Dim out As String = Run(AddressOf Start.Jobs.J022_1, "Tran", "Binh", "2026/06/01", "2026/06/03", "120")
        StringAssert.Contains("Loaded: Binh Tran, 2026/06/01 - 2026/06/03, rate 120, status " & BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation.ToString & ", by", out)
        StringAssert.Contains("Deleted: True", out)
        ' The newest guest named Tran is the one the job created.
        Dim nGuest As Integer = Scalar("SELECT MAX(ID) FROM DATA_FOGuest WHERE GuestName = N'Tran'")
        Assert.AreEqual(nGuest, Scalar("SELECT IDFix FROM DATA_FOGuest WHERE ID = " & nGuest), "the guest's first record")
        ' The deleted stay leaves no row pointing at the guest, although the guest row itself is
        ' still there to be read above.
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOTransactRooms WHERE Guest = " & nGuest))
        ' Insert and delete are both in the activity log; the insert also leaves a trace row.
        Assert.AreEqual(nAudit + 2, Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 21"))
        Assert.AreEqual(nTrace + 1, Scalar("SELECT COUNT(*) FROM DATA_FOTraceInHouse WHERE NewString = N'' AND OldString LIKE N'%Binh Tran'"))
    End Sub

    <Test()> _
    Public Sub SecondSaveUpdatesStayAndGuestInPlace()
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Vu", #6/10/2026#, #6/12/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation)
        Dim nID As Integer = s.ID, nGuest As Integer = s.Guest.ID
        s.Rate = 150
        s.Guest.GuestName = "Vo"
        ' The second Save must update both rows in place, so the stay and the guest keep their
        ' IDs.
        Assert.IsTrue(s.Save())
        Assert.AreEqual(nID, s.ID)
        Assert.AreEqual(nGuest, s.Guest.ID)
        Dim back As New BFOInHouseRoom05.BFOInHouseRoom
        back.DBWork = cn
        back.ID = nID
        back.Load()
        Assert.AreEqual(150.0, back.Rate)
        Assert.AreEqual("Vo", back.Guest.GuestName)
        ' No guest named Vu remains, so the rename changed the existing guest row instead of
        ' adding one.
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOGuest WHERE GuestName = N'Vu'"))
    End Sub

    <Test()> _
    Public Sub J022_2_SharersCopyMoveAndCombineSavedFromTheStay()
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Bui", #11/1/2026#, #11/3/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
        ' Given only the stay ID, the job adds an adult sharer under it.
        Dim out As String = Run(AddressOf Start.Jobs.J022_2, s.ID.ToString)
        ' The newest row whose ParentMe is the stay is that sharer.
        Dim nSharer As Integer = Scalar("SELECT MAX(ID) FROM DATA_FOTransactRooms WHERE ParentMe = " & s.ID)
        ' The adult sharer reports the guest it stored, a new one, and the stay keeps its own.
        Dim nGuest As Integer = Scalar("SELECT Guest FROM DATA_FOTransactRooms WHERE ID = " & nSharer)
        StringAssert.Contains("Saved: ID " & nSharer & ", guest ID " & nGuest & ", room , rate 0, sharer of " & s.ID, out)
        StringAssert.Contains(nSharer & ": adults 1, rate 0, 2026/11/01 - 2026/11/03", out)
        Assert.AreNotEqual(s.Guest.ID, nGuest)
        ' The sharer also points at the stay through the stay's GUID.
        Assert.AreEqual(s.GUID, Scalar("SELECT ParentMeGUID FROM DATA_FOTransactRooms WHERE ID = " & nSharer))
        ' A sharer, a child or a moved copy, saved, leaves the stay its own guest.
        Dim aGuest() As Object = {s.Guest.ID, s.Guest.GUID}
        ' Each clone is built from the stay itself; the assertion after each one checks that the
        ' stay's guest ID and GUID are unchanged.
        s.CloneShared(s.ID)
        Assert.AreEqual(aGuest, New Object() {s.Guest.ID, s.Guest.GUID})
        s.CloneSharedChild(s.ID, s.GUID)
        Assert.AreEqual(aGuest, New Object() {s.Guest.ID, s.Guest.GUID})
        s.CloneMove(s.RoomType, s.Room, Start.Program.UserLogin, s.CompanyAgentObj).Save()
        Assert.AreEqual(aGuest, New Object() {s.Guest.ID, s.Guest.GUID})
        ' The job's modes: "shared" adds another sharer, "copy" makes a separate stay with the
        ' stay's guest and rate 80, "move" puts a stay in the given room, and "combine" reports
        ' the other stay.
        StringAssert.IsMatch("Saved: ID \d+, guest ID \d+, room , rate 0, sharer of " & s.ID, Run(AddressOf Start.Jobs.J022_2, s.ID.ToString, "shared"))
        StringAssert.IsMatch("Saved: ID \d+, guest ID " & s.Guest.ID & ", room , rate 80, sharer of 0", Run(AddressOf Start.Jobs.J022_2, s.ID.ToString, "copy"))
        Dim nRoom As Integer = Scalar("INSERT INTO DMUC_FOPhong (So, Floor) VALUES (N'M202', N'2'); SELECT SCOPE_IDENTITY()")
        StringAssert.IsMatch("Saved: ID \d+, guest ID \d+, room M202, rate 80, sharer of 0", Run(AddressOf Start.Jobs.J022_2, s.ID.ToString, "move", nRoom.ToString))
        Dim o As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Cao", #11/2/2026#, #11/3/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
        ' Combining with Cao's stay prints that stay with adults 0 and rate 0 over its own dates.
        StringAssert.Contains(o.ID & ": adults 0, rate 0, 2026/11/02 - 2026/11/03", Run(AddressOf Start.Jobs.J022_2, s.ID.ToString, "combine", o.ID.ToString))
        ' A stay that does not exist gets no sharer.
        StringAssert.Contains("No stay 987654", Run(AddressOf Start.Jobs.J022_2, "987654"))
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOTransactRooms WHERE ParentMe = 987654"))
    End Sub

    <Test()> _
    Public Sub J022_3_OneRateLineANightSyncedOnSaveAndRateUpdateReachesThem()
        ' 10/01 to 10/04 is three nights, so there are three preview lines, the last for 10/03 at
        ' 110.
        Dim out As String = Run(AddressOf Start.Jobs.J022_3, "2026/10/01", "2026/10/04", "110")
        StringAssert.Contains("Preview lines: 3", out)
        StringAssert.Contains("2026/10/03: 110", out)
        ' The saved stay's ID is read from "(ID n)" in the output.
        Dim nID As Integer = CInt(Text.RegularExpressions.Regex.Match(out, "\(ID (\d+)\)").Groups(1).Value)
        Assert.AreEqual(3, Scalar("SELECT COUNT(*) FROM DATA_FOTransactRoomsRateDetails WHERE Parent = " & nID))
        ' UpdateRate sets rate 130 on the stay, and all three rate lines must follow it.
        Assert.IsTrue(BFOInHouseRoom05.BFOInHouseRoom.UpdateRate(cn, 130, nID, 1))
        Assert.AreEqual(3, Scalar("SELECT COUNT(*) FROM DATA_FOTransactRoomsRateDetails WHERE Rate = 130 AND Parent = " & nID))
    End Sub

    <Test()> _
    Public Sub J022_4_ConfirmDepositAndRateWrittenAndReadBack()
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Le", #6/20/2026#, #6/22/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation)
        ' Arguments: stay ID, deposit 75, rate 95. Confirmed is set while the status stays
        ' Reservation.
        Dim out As String = Run(AddressOf Start.Jobs.J022_4, s.ID.ToString, "75", "95")
        StringAssert.Contains("Deposit: 75", out)
        StringAssert.Contains("Status: " & BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation.ToString, out)
        Assert.AreEqual(True, Scalar("SELECT Confirmed FROM DATA_FOTransactRooms WHERE ID = " & s.ID))
        Assert.AreEqual(95.0, Scalar("SELECT Rate FROM DATA_FOTransactRooms WHERE ID = " & s.ID))
    End Sub

    <Test()> _
    Public Sub J022_5_CountsTakeCheckedInStaysAndTheNightsStayedOver()
        ' The counts for 2026/09/02 are taken before the new stays, and deltas are compared.
        Dim sBefore As String = Run(AddressOf Start.Jobs.J022_5, "2026/09/02")
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Ngo", #9/1/2026#, #9/3/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
        s.Audults = 2
        s.Childs = 1
        s.Save()
        ' A cancelled stay on the same night must add nothing.
        NewStay("Ly", #9/2/2026#, #9/3/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Cancel)
        Dim n() As Integer = Counts(sBefore), m() As Integer = Counts(Run(AddressOf Start.Jobs.J022_5, "2026/09/02"))
        ' For the night of 09/02 the checked-in stay adds 1 to the first and third counters and 3
        ' (2 adults + 1 child) to the second and fourth.
        Assert.AreEqual(New Integer() {n(0) + 1, n(1) + 3, n(2) + 1, n(3) + 3}, m)
        ' The departure night is not stayed over.
        StringAssert.Contains("Rooms that night: 0", Run(AddressOf Start.Jobs.J022_5, "2026/09/03"))
    End Sub

    Private Shared Function Counts(ByVal sOut As String) As Integer()
        ' The number after the first colon of each non-empty line is converted with CInt. A line
        ' with no colon is converted whole, so every printed line must end in a number.
        Return sOut.Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(l) CInt(l.Substring(l.IndexOf(":") + 1))).ToArray()
    End Function

    <Test()> _
    Public Sub J022_6_And_7_ListsShowTheStaysOfAStatusOnly()
        ' Only the checked-in stay gets room 601.
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Pham", #7/1/2026#, #7/3/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn, "601")
        Dim r As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Hoang", #7/1/2026#, #7/3/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation)
        ' An extra charge of the stay keeps its from/to day numbers through the collection's load.
        Dim c As New BFOInHouseRoom05.DATA_FOExtraCharge_Cls
        c.DBWork = cn
        c.InHouse = s.ID
        c.MaTK = "EC7"
        ' The day numbers are saved as given and compared after the collection load.
        c.TuNgay = 46202
        c.DenNgay = 46204
        Assert.IsTrue(c.Save())
        ' Status 1 lists the checked-in stay with its room and never the reservation.
        Dim sMini As String = Run(AddressOf Start.Jobs.J022_6, "1")
        StringAssert.Contains(s.ID & ": room 601 Lan Pham, 2026/07/01 - 2026/07/03, rate 80", sMini)
        StringAssert.DoesNotContain("Hoang", sMini)
        Dim sFull As String = Run(AddressOf Start.Jobs.J022_7, "1")
        StringAssert.Contains(s.ID & ": Lan Pham, 2026/07/01 - 2026/07/03, rate 80", sFull)
        StringAssert.DoesNotContain("Hoang", sFull)
        Dim col As New BFOInHouseRoom05.BFOColInHouseRooms
        col.DBWork = cn
        ' Loading by status also fills each stay's extra charges, so the charge saved above is the
        ' stay's first one.
        col.LoadByStatus(1)
        Dim e As BFOInHouseRoom05.DATA_FOExtraCharge_Cls = col.Cast(Of BFOInHouseRoom05.BFOInHouseRoom)().First(Function(x) x.ID = s.ID).ColExtraCharge(0)
        Assert.AreEqual(New Integer() {46202, 46204}, New Integer() {e.TuNgay, e.DenNgay})
    End Sub

    <Test()> _
    Public Sub J022_8_RoomsTakenInThePeriodOnly()
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Dang", #8/10/2026#, #8/12/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn, "801")
        Dim c As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Do", #8/10/2026#, #8/12/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Cancel, "802")
        ' 08/11 to 08/12 overlaps the checked-in stay, while the cancelled stay is never listed.
        Dim sIn As String = Run(AddressOf Start.Jobs.J022_8, "2026/08/11", "2026/08/12")
        StringAssert.Contains("Stay " & s.ID & ": room " & s.Room.ID, sIn)
        StringAssert.DoesNotContain("Stay " & c.ID & ":", sIn)
        ' The room is free again from the departure day.
        StringAssert.DoesNotContain("Stay " & s.ID & ":", Run(AddressOf Start.Jobs.J022_8, "2026/08/12", "2026/08/14"))
    End Sub

    <Test()> _
    Public Sub J022_13_RateCodeEnteredInTheDialogIsSavedAndAudited()
        ' Baseline of insert entries for table 36 in the activity log.
        Dim nAudit As Integer = Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 36 AND ActionID = 1")
        Test_024.Khi("frmRateCode", Sub(f)
                                        ' Controls are found by name anywhere in the form and
                                        ' filled before OK; cmdNone then closes the dialog.
                                        f.Controls.Find("txtMa", True)(0).Text = "RC13"
                                        f.Controls.Find("txtTen", True)(0).Text = "Corporate"
                                        f.Controls.Find("txtDiscountFB", True)(0).Text = "10"
                                        f.Controls.Find("txtDiscountLaundry", True)(0).Text = "5"
                                        CType(f.Controls.Find("cmdOk", True)(0), Button).PerformClick()
                                        CType(f.Controls.Find("cmdNone", True)(0), Button).PerformClick()
                                    End Sub)
        Dim out As String = Run(AddressOf Start.Jobs.J022_13)
        StringAssert.Contains("Entered: True", out)
        ' Discounts typed as 10 and 5 print as -10% and -5%.
        StringAssert.Contains("RC13 Corporate: FB -10%, laundry -5%", out)
        Assert.AreEqual(nAudit + 1, Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 36 AND ActionID = 1"))
    End Sub

    <Test()> _
    Public Sub J022_19_PickupWithANewVehicleThenOneFromTheCatalogue()
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Trinh", #12/1/2026#, #12/2/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation)
        ' The pickup dialog's cmdNew opens the vehicle dialog, so this handler is set up first and
        ' fills in the code, plate and driver.
        Test_024.Khi("DMUC_CHCarPickup_Frm", Sub(f)
                                                 f.Controls.Find("txtMa", True)(0).Text = "C19"
                                                 f.Controls.Find("txtBienSo", True)(0).Text = "29A-19019"
                                                 f.Controls.Find("txtLaiXeTen", True)(0).Text = "Hung"
                                                 CType(f.Controls.Find("cmdOk", True)(0), Button).PerformClick()
                                             End Sub)
        Test_024.Khi("DATA_FOTransactRooms_Pickup_Frm", Sub(f)
                                                            f.Controls.Find("txtMaDiemDon", True)(0).Text = "NBA"
                                                            f.Controls.Find("txtTenDiemDon", True)(0).Text = "Airport"
                                                            f.Controls.Find("txtDienThoai", True)(0).Text = "0901"
                                                            CType(f.Controls.Find("cmdNew", True)(0), Button).PerformClick()
                                                            CType(f.Controls.Find("cmdOk", True)(0), Button).PerformClick()
                                                        End Sub)
        ' The job saves a pickup for the stay and prints its point, phone and vehicle.
        Dim out As String = Run(AddressOf Start.Jobs.J022_19, s.ID.ToString)
        StringAssert.Contains("Saved: True", out)
        StringAssert.Contains("NBA Airport, phone 0901, vehicle 29A-19019 (Hung)", out)
        ' A later pickup picks the vehicle from the catalogue loaded from the database.
        Test_024.Khi("DATA_FOTransactRooms_Pickup_Frm", Sub(f) Test_024.Go(f, "cboPickupVehicles", "29A-19019", "txtMaDiemDon", "HOT", "txtTenDiemDon", "Hotel", "cmdOk"))
        StringAssert.Contains("HOT Hotel, phone , vehicle 29A-19019 (Hung)", Run(AddressOf Start.Jobs.J022_19, s.ID.ToString))
        ' Only one vehicle row has that plate, so the second pickup did not add the vehicle again.
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM DMUC_CHCarPickup WHERE BienSo = N'29A-19019'"))
    End Sub

    <Test()> _
    Public Sub J022_20_ReservationTypeFoundByCodeAndPackageLinesSavedUnderThePackage()
        ' Two account codes that the package lines pick by name in cboMaTK.
        Scalar("INSERT INTO DMUC_CHTaiKhoanThongKe (Ma, Ten) VALUES (N'BKF20', N'Breakfast 20')")
        Scalar("INSERT INTO DMUC_CHTaiKhoanThongKe (Ma, Ten) VALUES (N'DIN20', N'Dinner 20')")
        ' Type GAR is entered with IsConfirm checked; cmdNone closes the dialog after OK.
        Test_024.Khi("DMUC_FOReservationType_Frm", Sub(f)
                                                       f.Controls.Find("txtMa", True)(0).Text = "GAR"
                                                       f.Controls.Find("txtTen", True)(0).Text = "Guaranteed"
                                                       CType(f.Controls.Find("chkIsConfirm", True)(0), CheckBox).Checked = True
                                                       CType(f.Controls.Find("cmdOk", True)(0), Button).PerformClick()
                                                       CType(f.Controls.Find("cmdNone", True)(0), Button).PerformClick()
                                                   End Sub)
        ' Two lines are entered in turn, breakfast at 12 and dinner at 30, each with its own OK.
        Test_024.Khi("DMUC_FOPackagesDetails_Frm", Sub(f) Test_024.Go(f, "cboMaTK", "Breakfast 20", "txtDonGia", "12", "cmdOk", "cboMaTK", "Dinner 20", "txtDonGia", "30", "cmdOk", "cmdNone"))
        Dim out As String = Run(AddressOf Start.Jobs.J022_20, "HB20", "Half board")
        StringAssert.IsMatch("GAR Guaranteed: ID [1-9][0-9]*, confirmed True", out)
        StringAssert.IsMatch("Package HB20 Half board \(ID [1-9][0-9]*\), lines entered: True", out)
        ' Each line has quantity 1, so its amount equals its price.
        StringAssert.Contains("HB20: BKF20 Breakfast 20, 1 x 12 = 12" & vbLf & "HB20: DIN20 Dinner 20, 1 x 30 = 30", out)
        ' A line deleted by its Guid goes; the other line of the package stays.
        Dim l As New BFOInHouseRoom05.DMUC_FOPackagesDetails_Cls With {.DBWork = cn}
        ' The Guid is read from the row and passed to Delete.
        Assert.IsTrue(l.Delete(CType(Scalar("SELECT Guid FROM DMUC_FOPackagesDetails WHERE MaTK = N'BKF20'"), Guid)))
        Assert.AreEqual(New Object() {0, 1}, New Object() {Scalar("SELECT COUNT(*) FROM DMUC_FOPackagesDetails WHERE MaTK = N'BKF20'"), Scalar("SELECT COUNT(*) FROM DMUC_FOPackagesDetails WHERE MaTK = N'DIN20'")})
        ' A saved copy is a line of its own: deleting the original by its Guid leaves the copy.
        Dim d As New BFOInHouseRoom05.DMUC_FOPackagesDetails_Cls With {.DBWork = cn, .ID = CInt(Scalar("SELECT ID FROM DMUC_FOPackagesDetails WHERE MaTK = N'DIN20'"))}
        d.Load()
        ' The copy is written as a new line, while d still holds the original's Guid.
        d.Copy(False, True)
        Assert.IsTrue(d.Delete(d.Guid))
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM DMUC_FOPackagesDetails WHERE MaTK = N'DIN20'"))
        ' A second run adds to the package of that code.
        Test_024.Khi("DMUC_FOReservationType_Frm", Sub(f) Test_024.Go(f, "cmdNone"))
        Test_024.Khi("DMUC_FOPackagesDetails_Frm", Sub(f) Test_024.Go(f, "cmdNone"))
        Run(AddressOf Start.Jobs.J022_20, "HB20", "Half board")
        ' The same code finds the existing package, and no second package row is made.
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM DMUC_FOPackages WHERE Ma = N'HB20'"))
    End Sub

    <Test()> _
    Public Sub J022_23_TaxCodeLookedUpInTheStandInAndCodesMade()
        ' Port 0 makes the system pick a free port; the listener is stopped at once so the service
        ' can bind that port.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        ' The service's DLL under bin/TaxCode is started with dotnet on that port, with its output
        ' redirected.
        Dim psi As New Diagnostics.ProcessStartInfo("dotnet", String.Format("""{0}"" --port {1}", IO.Path.Combine(StandIn.Root, "bin", "TaxCode", "TaxCode.dll"), port))
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Using p As Diagnostics.Process = Diagnostics.Process.Start(psi)
            ' Reading the first output line blocks until the service has printed, before any
            ' request is sent.
            p.StandardOutput.ReadLine()
            Try
                Dim sUrl As String = "http://127.0.0.1:" & port & "/api/System/SearchTaxCodeV2?tax="
                ' The job gets the tax code and the lookup URL, which ends in "tax=".
                Dim out As String = Run(AddressOf Start.Jobs.J022_23, "0300000002", sUrl)
                StringAssert.Contains("Company: Cong ty Co phan Du Lich Thu, 2 Duong Thu, TP Ho Chi Minh (Dang hoat dong)", out)
                ' The ticket code is 8 digits or capital letters, and the random code is 6 digits
                ' or letters of either case.
                StringAssert.IsMatch("Ticket code: [0-9A-Z]{8}\s", out)
                StringAssert.IsMatch("Random code: [0-9A-Za-z]{6}\s", out)
                ' An unknown code prints an empty name, address and status.
                StringAssert.Contains("Company: ,  ()", Run(AddressOf Start.Jobs.J022_23, "0000000000", sUrl))
            Finally
                ' The process is killed in Finally so it does not outlive the test, whatever the
                ' assertions do.
                p.Kill()
            End Try
        End Using
    End Sub

    <Test()> _
    Public Sub J022_12_RoomPlanRowKeepsTheGuestStreetApartFromTheBirthday()
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Mai", #5/10/2026#, #5/12/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
        ' The birthday is written straight into the guest row so the room-plan load has one to
        ' read.
        Scalar("UPDATE DATA_FOGuest SET BirthDay = '1990-05-04' WHERE ID = " & s.Guest.ID)
        Dim col As New BFOInHouseRoom05.BFOColInHouseMini
        col.DBWork = cn
        Assert.IsTrue(col.LoadByStatus_RoomPlan())
        Dim m As BFOInHouseRoom05.BFOInHouseMini = col.Cast(Of BFOInHouseRoom05.BFOInHouseMini)().First(Function(x) x.ID = s.ID)
        Assert.AreEqual(#5/4/1990#, m.Birthday)
        ' The street field stays empty rather than taking the birthday.
        Assert.AreEqual("", m.guestSoNhaDuong)
    End Sub

    <Test()> _
    Public Sub J022_6_NamesOfARoomWithoutGuestsAreEmpty()
        Dim col As New BFOInHouseRoom05.BFOColInHouseMini
        col.DBWork = cn
        ' With nothing loaded, the names string is empty.
        Assert.AreEqual("", col.LoadSharedByRoom_GetInfo())
    End Sub

    <Test()> _
    Public Sub J022_6_AnAssignedStayInAnEmptyDirtyRoomShowsVD()
        ' Room 606 is added with Nhom 1 and no stay in it.
        Scalar("INSERT INTO DMUC_FOPhong (So, Floor, Nhom) VALUES (N'606', N'6', 1)")
        Dim m As New BFOInHouseRoom05.BFOInHouseMini With {.DBWork = cn, .Room = "606", .StatusAssign = BFOInHouseRoom05.BFOInHouseRoom.TypeStatusAssign.Assigned}
        ' The mini stay finds room 606 by its number; assigned to that empty room, it reports VD.
        Assert.AreEqual("VD", m.StatusRoom)
    End Sub

    <Test()> _
    Public Sub J022_7_StaysFoundByBothNamesOfTheStatusOnly()
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Vuong", #7/5/2026#, #7/6/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
        NewStay("Vuong", #7/5/2026#, #7/6/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.Reservation)
        Dim col As New BFOInHouseRoom05.BFOColInHouseRooms With {.DBWork = cn}
        ' Both stays are for Vuong, Lan; only the checked-in one may be found.
        Assert.IsTrue(col.LoadLikeNameAndStatus("Vuong", "Lan", BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn))
        Assert.AreEqual(New Integer() {s.ID}, col.Cast(Of BFOInHouseRoom05.BFOInHouseRoom)().Select(Function(x) x.ID).ToArray())
    End Sub

    <Test()> _
    Public Sub J022_1_AStayMadeForItsTableIsSavedAndLoadedBack()
        ' The constructor names the table, and the save and load through it must round-trip the
        ' rate 65.
        Dim s As New BFOInHouseRoom05.BFOInHouseRoom("DATA_FOTransactRooms") With {.DBWork = cn, .NguoiDung = Start.Program.UserLogin, .NguoiDung2 = Start.Program.UserLogin, .Rate = 65}
        Assert.IsTrue(s.Save())
        Dim b As New BFOInHouseRoom05.BFOInHouseRoom("DATA_FOTransactRooms") With {.DBWork = cn, .ID = s.ID}
        Assert.IsTrue(b.Load())
        Assert.AreEqual(65.0, b.Rate)
    End Sub

    <Test()> _
    Public Sub J022_1_AMissingStayOrRoomIsNotLoaded()
        Dim s As New BFOInHouseRoom05.BFOInHouseRoom
        s.DBWork = cn
        ' No stay has ID 987653, so each load must return False.
        s.ID = 987653
        Assert.IsFalse(s.Load())
        Assert.IsFalse(s.Load_XuatNhapCanh())
        Assert.IsFalse(s.Load_SaveOccupied())
        ' No stay is in a room numbered Z999.
        Assert.IsFalse(s.LoadByRoom("Z999", BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn))
    End Sub

    <Test()> _
    Public Sub J022_1_ChargesAfterOneFromOTAAreSavedToo()
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Kieu", #4/1/2026#, #4/3/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
        ' The OTA charge comes first, and the count checks that the charge after it is saved as
        ' well.
        For Each bOTA As Boolean In New Boolean() {True, False}
            Dim c As New BFOInHouseRoom05.DATA_FOExtraCharge_Cls
            c.DBWork = cn
            c.MaTK = "EC1"
            c.SoLuong = 1
            c.IsCreatedFromOTA = bOTA
            s.ColExtraCharge.Add(c)
        Next
        Assert.IsTrue(s.Save())
        Assert.AreEqual(2, Scalar("SELECT COUNT(*) FROM DATA_FOExtraCharge WHERE InHouse = " & s.ID))
    End Sub

    <Test()> _
    Public Sub J022_6_StayFromAfternoonToNoonIsChargedEveryNight()
        ' 14:00 on 03/01 to noon on 03/04 is three nights, so room revenue is 3 × 80 = 240.
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Ton", #3/1/2026 2:00:00 PM#, #3/4/2026 12:00:00 PM#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
        ' A charge of 50 with quantity 1, inserted directly.
        Scalar("INSERT INTO DATA_FOExtraCharge (InHouse, SoLuong, ThanhTien) VALUES (" & s.ID & ", 1, 50)")
        Assert.AreEqual(240.0, s.GetTotalAmountRoomRevenue())
        Dim m As New BFOInHouseRoom05.BFOInHouseMini
        m.DBWork = cn
        m.ID = s.ID
        m.Load()
        ' The mini loaded by ID gives the same room revenue as the full stay.
        Assert.AreEqual(240.0, m.GetTotalAmountRoomRevenue())
        ' Fixed charges 150 = the charge of 50 on each of the three nights.
        Assert.AreEqual(150.0, m.GetTotalAmountFixCharge())
    End Sub

    <Test()> _
    Public Sub J022_7_CountsHandBackTheForeignGuestsAndRooms()
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Smith", #7/5/2026#, #7/6/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
        s.Audults = 2
        s.Save()
        Dim col As New BFOInHouseRoom05.BFOColInHouseRooms
        col.DBWork = cn
        ' Status 1 loads the checked-in stays, Smith's with 2 adults among them, so more than one
        ' guest is counted.
        col.LoadByStatus(1)
        ' No guest is of the country 987654, so every guest and room is foreign.
        Dim nGuestVN, nGuestForeign, nRoomVN, nRoomForeign As Integer
        ' Guest and room counts are returned and also split between the two ByRef arguments.
        Dim nGuests As Integer = col.CountGuest(987654, nGuestVN, nGuestForeign)
        Assert.Greater(nGuests, 1)
        Assert.AreEqual(New Integer() {0, nGuests}, New Integer() {nGuestVN, nGuestForeign})
        Assert.AreEqual(col.Count, col.CountRoom(987654, nRoomVN, nRoomForeign))
        Assert.AreEqual(New Integer() {0, col.Count}, New Integer() {nRoomVN, nRoomForeign})
    End Sub

    <Test()> _
    Public Sub J022_2_CopyOfAStayIsANewStayAndTheStayKeepsItsExtraCharge()
        Dim s As BFOInHouseRoom05.BFOInHouseRoom = NewStay("Dinh", #12/1/2026#, #12/3/2026#, BFOInHouseRoom05.BFOInHouseRoom.TypeStatusRoom.CheckIn)
        Scalar("INSERT INTO DATA_FOExtraCharge (InHouse, SoLuong, ThanhTien) VALUES (" & s.ID & ", 1, 25)")
        ' The copy's ID is the number printed after "Saved: ID".
        Dim nCopy As Integer = CInt(Text.RegularExpressions.Regex.Match(Run(AddressOf Start.Jobs.J022_2, s.ID.ToString, "copy"), "Saved: ID (\d+)").Groups(1).Value)
        Assert.AreNotEqual(s.ID, nCopy)
        ' The stay keeps its charge and its GUID; the copy has a charge and a GUID of its own.
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM DATA_FOExtraCharge WHERE InHouse = " & s.ID))
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM DATA_FOExtraCharge WHERE InHouse = " & nCopy))
        Assert.AreNotEqual(s.GUID, Scalar("SELECT GUID FROM DATA_FOTransactRooms WHERE ID = " & nCopy))
    End Sub

    <Test()> _
    Public Sub RateCodeEditedInTheDialogKeepsItsCreationTime()
        ' The rate code is inserted with a set TGTN2, so the save after editing can be checked not
        ' to change it.
        Dim nID As Integer = Scalar("INSERT INTO DMUC_FORateCode (Ma, Ten, NguoiDung, NguoiDung2, TGTN2) VALUES (N'RC31', N'Weekly', 1, 1, '2025-01-02 09:00'); SELECT SCOPE_IDENTITY()")
        ' The market list the dialog needs, loaded from DMUC_FOReservationMarket.
        Dim markets As New BLData60.BLColMaTenParent("DMUC_FOReservationMarket")
        markets.DBWork = cn
        markets.LoadAll()
        Dim r As New BFOInHouseRoom05.BFORateCode
        r.DBWork = cn
        r.ID = nID
        Assert.IsTrue(r.Load())
        ' The handler renames the code and presses OK; Show then returns True and Save writes the
        ' change.
        Test_024.Khi("frmRateCode", Sub(f) Test_024.Go(f, "txtTen", "Weekly stay", "cmdOk"))
        Assert.IsTrue(BFOInHouseRoom05.BFORateCode_Ctrl.Show(r, markets, "Rate code", Start.Program.UserLogin))
        Assert.IsTrue(r.Save())
        Assert.AreEqual("Weekly stay", Scalar("SELECT Ten FROM DMUC_FORateCode WHERE ID = " & nID))
        Assert.AreEqual(#1/2/2025 9:00:00 AM#, Scalar("SELECT TGTN2 FROM DMUC_FORateCode WHERE ID = " & nID))
    End Sub

    <Test()> _
    Public Sub RateCodeCopySavedAsANewCodeLeavesTheOriginalItsDetail()
        Dim nID As Integer = Scalar("INSERT INTO DMUC_FORateCode (Ma, Ten, NguoiDung, NguoiDung2) VALUES (N'RC14', N'Long stay', 1, 1); SELECT SCOPE_IDENTITY()")
        ' One detail at rate 70 under the original.
        Dim nDetail As Integer = Scalar("INSERT INTO DMUC_FORateCodeDetails (Parent, Rate) VALUES (" & nID & ", 70); SELECT SCOPE_IDENTITY()")
        Dim r As New BFOInHouseRoom05.BFORateCode
        r.DBWork = cn
        r.ID = nID
        Assert.IsTrue(r.Load())
        Dim c As BFOInHouseRoom05.BFORateCode = r.Copy(False, True)
        Assert.AreNotEqual(nID, c.ID)
        ' The original keeps its detail; the copy's detail is a row of its own under the copy.
        Dim d As BFOInHouseRoom05.BFORateCodeDetails = r.RateCodeDetails.Cast(Of BFOInHouseRoom05.BFORateCodeDetails)().Single()
        Assert.AreEqual(New Integer() {nID, nDetail}, New Integer() {d.Parent, d.ID})
        ' The rate of 70 is read from the first detail row under the copy.
        Assert.AreEqual(70.0, Scalar("SELECT Rate FROM DMUC_FORateCodeDetails WHERE Parent = " & c.ID))
    End Sub

    <Test()> _
    Public Sub RateCodeWhoseDeleteIsRefusedKeepsItsDetails()
        Dim nID As Integer = Scalar("INSERT INTO DMUC_FORateCode (Ma, Ten, NguoiDung, NguoiDung2) VALUES (N'RC15', N'Short stay', 1, 1); SELECT SCOPE_IDENTITY()")
        Scalar("INSERT INTO DMUC_FORateCodeDetails (Parent, Rate) VALUES (" & nID & ", 60)")
        Dim r As New BFOInHouseRoom05.BFORateCode
        r.DBWork = cn
        r.ID = nID
        Assert.IsTrue(r.Load())
        ' The delete procedure is replaced by one that raises an error, so Delete fails and shows
        ' a message box.
        Scalar("ALTER PROCEDURE [dbo].[DMUC_FORateCode_Delete] @mvarID int AS RAISERROR(N'Refused', 16, 1)")
        Try
            Assert.IsFalse(r.Delete())
        Finally
            ' Finally puts the working body back, which deletes the details first and then the
            ' code.
            Scalar("ALTER PROCEDURE [dbo].[DMUC_FORateCode_Delete] @mvarID int AS BEGIN DELETE FROM [dbo].[DMUC_FORateCodeDetails] WHERE Parent = @mvarID; DELETE FROM [dbo].[DMUC_FORateCode] WHERE ID = @mvarID END")
        End Try
        ' The watcher recorded one box; it is cleared so TearDown does not fail the test.
        Assert.AreEqual(1, mLoi.Count, "the refusal shown")
        mLoi.Clear()
        Assert.AreEqual(1, Scalar("SELECT COUNT(*) FROM DMUC_FORateCodeDetails WHERE Parent = " & nID))
        ' Allowed, the code goes with its details, and no error box.
        Assert.IsTrue(r.Delete())
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DMUC_FORateCodeDetails WHERE Parent = " & nID))
    End Sub

End Class
