''' <summary>
''' 008_LibWFXDemoVB: the passport-scan screen worked as a user works it: the in-house guests listed
''' and searched, the first guest found taken with no row clicked, the stand-in scanner started; the
''' guest and the stored image are then read back from the stand-in.
''' </summary>
<TestFixture()> _
Public Class Test_008

    ''' <summary>
    ''' The connection is opened fresh in SetUp for each test and closed in TearDown; Doc and Dong
    ''' run their SQL on it.
    ''' </summary>
    Private cn As SqlConnection
    ''' <summary>
    ''' Holds the texts of message boxes caught during a test; TearDown requires it to be empty, so
    ''' a test that expects a box clears it itself.
    ''' </summary>
    Private mLoi As New List(Of String)
    ''' <summary>
    ''' Polls every 100 ms for message boxes, which would otherwise block a test by waiting for a
    ''' user.
    ''' </summary>
    Private mCanh As Timer

    <SetUp()> _
    Public Sub MoKetNoi()
        cn = StandIn.Open()
        Start.Program.DBWork = cn
        Start.Program.UserLogin = StandIn.User(cn)
        ' A message box would wait for a user: it is noted and closed, and fails the test.
        mLoi.Clear()
        mCanh = New Timer With {.Interval = 100}
        AddHandler mCanh.Tick, Sub()
                                   ' ToList takes a snapshot because closing a form changes
                                   ' Application.OpenForms while it is being walked.
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.GetType().Name = "MessageBoxForm").ToList()
                                       ' Each entry is the box caption, a colon, then the texts of
                                       ' its controls joined by spaces.
                                       mLoi.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                       f.Close()
                                   Next
                               End Sub
        mCanh.Start()
    End Sub

    <TearDown()> _
    Public Sub DongKetNoi()
        ' The watcher is stopped and the connection closed before the assertion, so a failure
        ' there still leaves both cleaned up.
        mCanh.Dispose()
        cn.Close()
        Assert.IsEmpty(mLoi)
    End Sub

    <Test()> _
    Public Sub J008_1_ScanUpdatesTheFirstGuestFoundAndStoresTheImage()
        ' The new country's ID comes back from SCOPE_IDENTITY; the scan's nationality code UTO
        ' matches its Ma, and the guest's Country is expected to equal this ID.
        Dim nQG As Integer = Doc("INSERT INTO DMUC_CHQuocGia (Ma, Ten) VALUES (N'UTO', N'Utopia'); SELECT SCOPE_IDENTITY()")
        ' a holds the stay, guest and reservation IDs, in that order.
        Dim a() As Integer = NhanPhong("801", "G801")
        Dim sAnh As String = Path.Combine(Path.GetTempPath(), "passport008.jpg"), sChu As String = Path.Combine(Path.GetTempPath(), "passport008.txt")
        ' A blank 40 by 30 JPEG is enough for the job to have an image to store.
        Using b As New Drawing.Bitmap(40, 30)
            b.Save(sAnh, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        ' Birthday and Dateofexpiry are two-digit year, month and day, which the expected row
        ' shows read back as full dates.
        File.WriteAllText(sChu, "{""DocumentNo"":""C1234567"",""Familyname"":""NGUYEN"",""Givenname"":""VAN AN"",""Nationality"":""UTO"",""Birthday"":""850315""," &
                                """PersonalNo"":""012345678"",""Sex"":""M"",""Dateofexpiry"":""290101"",""IssueState"":""UTO"",""NativeName"":""An""}")
        ' sLog is filled inside the callback, since the log box is gone once the form closes.
        Dim sLog As String = ""
        UI.WhenShown(Of LibWFXDemo_VB.FormDemo)(Sub(f)
                                                    ' Searching by room 801 lists the new stay; BTN_SET
                                                    ' then starts the scanner before the form is ended.
                                                    O(f, "txtRoomNo").Text = "801" : Nhan(f, "Search_RoomNo")
                                                    Nhan(f, "BTN_SET")
                                                    sLog = O(f, "TEXT_LOG").Text
                                                    Nhan(f, "cmdEND")
                                                End Sub)
        Start.Jobs.J008_1(New String() {sAnh, sChu})
        StringAssert.Contains("Device Ready!", sLog)
        ' FistName is the column name as the table spells it; the guest row is expected to take
        ' the scanned names, birthday, country ID, document number and expiry.
        Assert.AreEqual(New Object() {"NGUYEN", "VAN AN", #3/15/1985#, nQG, "C1234567", #1/1/2029#},
                        Dong("SELECT FistName, GuestName, BirthDay, Country, Passport, PassportDate FROM DATA_FOGuest WHERE ID = " & a(1)))
        ' One passport row for this stay and guest must carry an image and the user value 1.
        Assert.AreEqual(1, Doc("SELECT COUNT(*) FROM DATA_FOGuestPassport WHERE Parent = " & a(0) & " AND ParentGuest = " & a(1) & " AND PassImage IS NOT NULL AND NguoiDung = 1"))
        ' One trace row for the stay is expected, with the action code the query names.
        Assert.AreEqual(1, Doc("SELECT COUNT(*) FROM DATA_FOTraceInHouse WHERE ObjectID = " & a(0) & " AND ActionCode = 1005"))
    End Sub

    <Test()> _
    Public Sub J008_1_ADocumentReadWithoutItsBirthdayLeavesTheGuestAsItWas()
        Dim a() As Integer = NhanPhong("802", "G802")
        Dim sAnh As String = Path.Combine(Path.GetTempPath(), "passport008b.jpg"), sChu As String = Path.Combine(Path.GetTempPath(), "passport008b.txt")
        Using b As New Drawing.Bitmap(40, 30)
            b.Save(sAnh, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        ' The same document fields as in the first test, except that Birthday is left out.
        File.WriteAllText(sChu, "{""DocumentNo"":""C7654321"",""Familyname"":""TRAN"",""Givenname"":""THI BA"",""Nationality"":""UTO""," &
                                """PersonalNo"":""087654321"",""Sex"":""F"",""Dateofexpiry"":""300101"",""IssueState"":""UTO"",""NativeName"":""Ba""}")
        UI.WhenShown(Of LibWFXDemo_VB.FormDemo)(Sub(f)
                                                    O(f, "txtRoomNo").Text = "802" : Nhan(f, "Search_RoomNo")
                                                    Nhan(f, "BTN_SET")
                                                    Nhan(f, "cmdEND")
                                                End Sub)
        Start.Jobs.J008_1(New String() {sAnh, sChu})
        ' The birthday that was not read is reported in a box by the date conversion.
        mLoi.Clear()
        ' The guest is expected to keep the values NhanPhong gave it, and no passport row is
        ' written.
        Assert.AreEqual(New Object() {"OLD", "NAME", "X0"}, Dong("SELECT FistName, GuestName, Passport FROM DATA_FOGuest WHERE ID = " & a(1)))
        Assert.AreEqual(0, Doc("SELECT COUNT(*) FROM DATA_FOGuestPassport WHERE Parent = " & a(0)))
    End Sub

    <Test()> _
    Public Sub J008_2_SearchesFillTheGridAndColumnWidthsAreRemembered()
        Dim a() As Integer = NhanPhong("811", "G811"), b() As Integer = NhanPhong("812", "G812")
        ' Random().Next(200) gives 0 to 199, so the width is 60 to 259; a random width makes it
        ' unlikely that a value left by an earlier run matches by chance.
        Dim kq As New List(Of String), nRong As Integer = 0, nMoi As Integer = 60 + New Random().Next(200)
        UI.WhenShown(Of LibWFXDemo_VB.FormDemo)(Sub(f)
                                                    Dim g As Xceed.Grid.GridControl = O(f, "Grid")
                                                    ' After each search the room numbers shown in the
                                                    ' grid are recorded in order, giving the four
                                                    ' entries checked at the end.
                                                    O(f, "txtRoomNo").Text = "811" : Nhan(f, "Search_RoomNo") : kq.Add(Phong(g))
                                                    ' Searching by the reservation number b(2) must show
                                                    ' only room 812.
                                                    O(f, "txtResNo").Text = b(2).ToString() : Nhan(f, "cmdSearch_ResNo") : kq.Add(Phong(g))
                                                    ' The group code is the reservation code NhanPhong
                                                    ' stored, so this search expects room 811.
                                                    O(f, "txtGroupCode").Text = "G811" : Nhan(f, "Search_GroupCode") : kq.Add(Phong(g))
                                                    Nhan(f, "cmdAll") : kq.Add(Phong(g))
                                                    ' The width is changed by hand before the form ends;
                                                    ' the second run of the job reads it back.
                                                    g.Columns("MG_PASSPORT").Width = nMoi
                                                    Nhan(f, "cmdEND")
                                                End Sub)
        Start.Jobs.J008_2(New String() {})
        UI.WhenShown(Of LibWFXDemo_VB.FormDemo)(Sub(f)
                                                    nRong = CType(O(f, "Grid"), Xceed.Grid.GridControl).Columns("MG_PASSPORT").Width
                                                    Nhan(f, "cmdEND")
                                                End Sub)
        Start.Jobs.J008_2(New String() {})
        Assert.AreEqual("811", kq(0))
        Assert.AreEqual("812", kq(1))
        Assert.AreEqual("811", kq(2))
        ' Contains allows other rows around 811 812 in the full list, but the two must be adjacent
        ' and in that order.
        StringAssert.Contains("811 812", kq(3))
        Assert.AreEqual(nMoi, nRong)
    End Sub

#Region " Helpers "
    ''' <summary>A checked-in stay in a new room of a new group with a new guest; gives stay, guest and reservation IDs.</summary>
    Private Function NhanPhong(ByVal sPhong As String, ByVal sDoan As String) As Integer()
        ' Each insert returns its new identity; the room, reservation and guest IDs then feed the
        ' stay row.
        Dim nPhong As Integer = Doc("INSERT INTO DMUC_FOPhong (So) VALUES (@p0); SELECT SCOPE_IDENTITY()", sPhong)
        Dim nRes As Integer = Doc("INSERT INTO DATA_FOReservation (ReservCode) VALUES (@p0); SELECT SCOPE_IDENTITY()", sDoan)
        ' The guest starts as OLD / NAME / X0, which the scan without a birthday must leave in
        ' place.
        Dim nKhach As Integer = Doc("INSERT INTO DATA_FOGuest (FistName, GuestName, Passport) VALUES (N'OLD', N'NAME', N'X0'); SELECT SCOPE_IDENTITY()")
        ' The stay row gets Status 1 and a fresh GUID from NEWID; its ID comes first in the
        ' result.
        Dim nO As Integer = Doc("INSERT INTO DATA_FOTransactRooms (Parent, Room, Guest, Status, GUID) VALUES (@p0, @p1, @p2, 1, NEWID()); SELECT SCOPE_IDENTITY()", nRes, nPhong, nKhach)
        Return New Integer() {nO, nKhach, nRes}
    End Function

    Private Shared Function O(ByVal f As Form, ByVal sTen As String) As Control
        ' Find searches nested containers too; with no match the (0) index throws, so a misspelled
        ' name fails the test at once.
        Return f.Controls.Find(sTen, True)(0)
    End Function

    Private Shared Sub Nhan(ByVal f As Form, ByVal sNut As String)
        ' The cast throws if the named control is not a Button.
        CType(O(f, sNut), Button).PerformClick()
    End Sub

    ''' <summary>The rooms the grid shows, in order.</summary>
    Private Shared Function Phong(ByVal g As Xceed.Grid.GridControl) As String
        ' For rows showing 811 then 812, this gives "811 812".
        Return String.Join(" ", g.DataRows.Select(Function(r) CStr(r.Cells("MG_RM").Value)))
    End Function

    Private Function Doc(ByVal sSQL As String, ByVal ParamArray a() As Object) As Object
        Dim cmd As New SqlCommand(sSQL, cn)
        For i As Integer = 0 To a.Length - 1
            ' Values bind by position: the first is @p0, the second @p1, and so on.
            cmd.Parameters.AddWithValue("@p" & i, a(i))
        Next
        ' ExecuteScalar returns the first column of the first result set, so for an INSERT
        ' followed by SELECT SCOPE_IDENTITY() it is the new ID.
        Return cmd.ExecuteScalar()
    End Function

    Private Function Dong(ByVal sSQL As String) As Object()
        Using r As SqlDataReader = New SqlCommand(sSQL, cn).ExecuteReader()
            ' Only the first row is read; the query must return one, or GetValues fails on a
            ' reader with no current row.
            r.Read()
            ' The array is sized to the column count so GetValues fills every column in select
            ' order.
            Dim v(r.FieldCount - 1) As Object
            r.GetValues(v)
            Return v
        End Using
    End Function
#End Region

End Class
