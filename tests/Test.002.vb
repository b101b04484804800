''' <summary>
''' Tests the J002 jobs of Start against a connection from StandIn.Open that is also set as
''' Start.Program.DBWork, so each job sees the rows the test wrote. Each job's printed output is
''' captured through Run and searched for an expected line. Dialogs the jobs open are worked ahead
''' of time through UI.WhenShown callbacks. Some tests then reload a collection straight from the
''' connection to check that what a dialog saved landed in the table exactly once.
''' </summary>
<TestFixture()> _
Public Class Test_002

    ''' <summary>Runs a job and returns what it printed.</summary>
    Friend Shared Function Run(ByVal job As Action(Of String()), ByVal ParamArray args() As String) As String
        ' Console.Out is process-wide, so the previous writer is kept to be put back; everything
        ' the job writes in between lands in sw.
        Dim sw As New IO.StringWriter, old As IO.TextWriter = Console.Out
        Console.SetOut(sw)
        Try
            job(args)
        Finally
            ' Restoring in Finally means a job that throws still leaves the console as it was for
            ' later tests; the exception then passes on and nothing is returned.
            Console.SetOut(old)
        End Try
        Return sw.ToString()
    End Function

    ''' <summary>
    ''' Inserts a bare room row with the given number on floor '2'; the tests that call it only need
    ''' a room to exist under that number.
    ''' </summary>
    Private Sub AddRoom(ByVal cn As SqlConnection, ByVal So As String)
        Dim cmd As New SqlCommand("INSERT INTO DMUC_FOPhong (So, Floor) VALUES (@So, N'2')", cn)
        cmd.Parameters.AddWithValue("@So", So)
        cmd.ExecuteNonQuery()
    End Sub

    <Test()> _
    Public Sub J002_1_RoomSavedDirtyReadsDirtyFromTheCacheAndCleanAfterTheUpdate()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            AddRoom(cn, "T201")
            Assert.IsTrue(BLFOPhong05.BFOPhong.UpdateTrangThaiPhongSachBan(cn, BLFOPhong05.BFOPhong.TypePhongSachBan.PhongBan, "T201"))
            ' After the room is marked with PhongBan, the job's line for it is expected to read
            ' dirty with OK.
            StringAssert.Contains("T201: dirty, OK", Run(AddressOf Start.Jobs.J002_1, "T201"))
            BLFOPhong05.BFOPhongMini.UpdateTrangThaiPhongSachBan(cn, BLFOPhong05.BFOPhongMini.TypePhongSachBan.Clean, "T201")
            StringAssert.Contains("T201: clean", Run(AddressOf Start.Jobs.J002_1, "T201"))
            ' A number with no room row is expected to print unknown with -1 rather than throw.
            StringAssert.Contains("T299: unknown, -1", Run(AddressOf Start.Jobs.J002_1, "T299"))
        End Using
    End Sub

    <Test()> _
    Public Sub J002_2_RoomTypeEditedInTheDialogIsSaved()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            ' The callback is registered before the job runs so it is already waiting when the job
            ' shows its dialog; it types the name and unit price and confirms.
            UI.WhenShown(Of Form)(Sub(f)
                                      f.Controls("txtTen").Text = "Deluxe"
                                      f.Controls("txtDonGia").Text = "120"
                                      CType(f.Controls("cmdOk"), Button).PerformClick()
                                  End Sub)
            Run(AddressOf Start.Jobs.J002_2, "DLX")
            ' The second pass changes only the name, so the 120 in the expected line must come
            ' from the first save.
            UI.WhenShown(Of Form)(Sub(f)
                                      f.Controls("txtTen").Text = "Deluxe City"
                                      CType(f.Controls("cmdOk"), Button).PerformClick()
                                  End Sub)
            StringAssert.Contains("DLX | Deluxe City | 120", Run(AddressOf Start.Jobs.J002_2, "DLX"))
            Dim mCol As New BLFOPhong05.BFOColRoomType With {.DBWork = cn}
            mCol.LoadAll()
            ' Exactly one DLX row after two runs shows that the second run updated the saved type
            ' instead of adding another.
            Assert.AreEqual(1, mCol.Cast(Of BLFOPhong05.BFORoomType)().Count(Function(x) x.Ma = "DLX"))
        End Using
    End Sub

    <Test()> _
    Public Sub J002_3_ConnectingRoomEnteredInTheDialogIsListedAndEdited()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Dim aChong As New List(Of String), sRN1 As String = Nothing
            UI.WhenShown(Of Form)(Sub(f)
                                      ' Overlap reports from both dialog passes are collected here
                                      ' and must all be empty at the end.
                                      aChong.AddRange(UI.Overlapping(f))
                                      f.Controls("txtConnectRType").Text = "CNR"
                                      f.Controls("txtConnectRoomNo").Text = "301-302"
                                      f.Controls("txtRT1").Text = "STD"
                                      f.Controls("txtRN1").Text = "301"
                                      CType(f.Controls("cmdOk"), Button).PerformClick()
                                      ' cmdNone after OK ends the first dialog session so the job
                                      ' can finish and print its list.
                                      CType(f.Controls("cmdNone"), Button).PerformClick()
                                  End Sub)
            Dim s As String = Run(AddressOf Start.Jobs.J002_3)
            StringAssert.Contains("OK: True", s)
            ' The new row's ID is the first pipe-separated field of the output line listing
            ' 301-302; it is passed back so the job edits that same row.
            Dim sID As String = s.Split(CChar(vbLf)).First(Function(l) l.Contains("| 301-302 |")).Split("|"c)(0).Trim()
            UI.WhenShown(Of Form)(Sub(f)
                                      aChong.AddRange(UI.Overlapping(f))
                                      ' This is read before anything is typed, so it shows what
                                      ' the edit dialog loaded for the saved row; the test expects
                                      ' the 301 entered in the first pass.
                                      sRN1 = f.Controls("txtRN1").Text
                                      f.Controls("txtRT2").Text = "STD"
                                      f.Controls("txtRN2").Text = "302"
                                      CType(f.Controls("cmdOk"), Button).PerformClick()
                                  End Sub)
            s = Run(AddressOf Start.Jobs.J002_3, sID)
            StringAssert.Contains("Saved: True", s)
            ' Empty fields between pipes must stay empty after the edit, and the second type and
            ' number appear beside the first pair.
            StringAssert.Contains(sID & " | CNR |  | 301-302 | STD | 301 | STD | 302 |  |", s)
            Assert.AreEqual("301", sRN1)
            Assert.IsEmpty(aChong)
        End Using
    End Sub

    <Test()> _
    Public Sub J002_4_RoomStatesSetByNumberAreCountedAndListed()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            AddRoom(cn, "T401")
            ' The first run sets trangthai to 1; its output is not checked, only its effect on the
            ' second run's line.
            Run(AddressOf Start.Jobs.J002_4, "T401", "trangthai", "1")
            StringAssert.Contains("T401 | 2 | occupied | clean", Run(AddressOf Start.Jobs.J002_4, "T401", "tinhtrang", "3"))
            Dim mCol As New BLFOPhong05.BFOColPhong With {.DBWork = cn}
            mCol.LoadAll()
            Assert.AreEqual(1, mCol.CountRoomByTinhTrang(3))
            Assert.AreEqual(BLFOPhong05.BFOPhong.TypeTrangThaiPhong.Key, mCol.TimPhongTheoSo("t401", True).TrangThai)
            ' The lower-case number is expected to be found by TimPhongTheoSo with True but not by
            ' FindBySo.
            Assert.IsNull(mCol.FindBySo("t401"))
        End Using
    End Sub

End Class
