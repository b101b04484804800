<TestFixture()> _
Public Class Test_003

    ''' <summary>
    ''' ExecuteScalar gives the first column of the first row; the callers use MAX or COUNT, which
    ''' return one row even when nothing matches.
    ''' </summary>
    Private Function Scalar(ByVal cn As SqlConnection, ByVal sql As String, ByVal id As Integer) As Object
        Dim cmd As New SqlCommand(sql, cn)
        cmd.Parameters.AddWithValue("@ID", id)
        Return cmd.ExecuteScalar()
    End Function

    <Test()> _
    Public Sub J003_1_TraceOfAStayIsRecordedAndLoaded()
        Using cn As SqlConnection = StandIn.Open()
            Assert.IsTrue(BSHotelSercurity.BSTraceInHouse.CreateNewTrace(cn, 901, BSHotelSercurity.BSTraceInHouse.TypeActionCode.RoomChange, "admin", "101", "102"))
            ' MAX(ID) picks the newest trace for object 901, the one just created, even if earlier
            ' runs left rows for the same object.
            Dim t As New BSHotelSercurity.BSTraceInHouse With {.DBWork = cn, .ID = CInt(Scalar(cn, "SELECT MAX(ID) FROM DATA_FOTraceInHouse WHERE ObjectID = @ID", 901))}
            Assert.IsTrue(t.Load())
            Assert.AreEqual("Change Room", t.ActionName)
            ' The trace was created with RoomChange and is expected to load back as ChangeRoom,
            ' with the name Change Room.
            Assert.AreEqual(BSHotelSercurity.BSTraceInHouse.TypeActionCode.ChangeRoom, t.ActionCode)
            Assert.AreEqual("102", t.NewString)
            ' TGTN is expected to be within a minute of the test clock, so it must be stamped at
            ' creation rather than left empty.
            Assert.That(t.TGTN, Iz.EqualTo(Now).Within(1).Minutes)
        End Using
    End Sub

    <Test()> _
    Public Sub TraceRowWithNullDatesLoads()
        Using cn As SqlConnection = StandIn.Open()
            ' Only ObjectID and ActionCode are set, leaving the date columns empty, so Load has to
            ' cope with nulls.
            Dim cmd As New SqlCommand("INSERT INTO DATA_FOTraceInHouse (ObjectID, ActionCode) VALUES (902, 4)", cn)
            cmd.ExecuteNonQuery()
            Dim t As New BSHotelSercurity.BSTraceInHouse With {.DBWork = cn, .ID = CInt(Scalar(cn, "SELECT MAX(ID) FROM DATA_FOTraceInHouse WHERE ObjectID = @ID", 902))}
            Assert.IsTrue(t.Load())
            Assert.AreEqual(902, t.ObjectID)
            ' An empty OldDate is expected to come back as the fixed value the assertion names
            ' rather than raise an error.
            Assert.AreEqual(New Date(1900, 1, 1), t.OldDate)
        End Using
    End Sub

    <Test()> _
    Public Sub J003_2_RowsEnteredInTheDialogAreSavedUnderTheUser()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            UI.WhenShown(Of Form)(Sub(f)
                                      ' The second row is the one the dialog itself starts after the first OK.
                                      For i As Integer = 1 To 2
                                          f.Controls("txtTableID").Text = "7"
                                          f.Controls("txtActionID").Text = "8"
                                          f.Controls("txtObjectID").Text = "903"
                                          ' The loop presses OK twice and so enters two rows,
                                          ' which the later count expects.
                                          CType(f.Controls("cmdOk"), Button).PerformClick()
                                      Next
                                      CType(f.Controls("cmdNone"), Button).PerformClick()
                                  End Sub)
            Dim sw As New IO.StringWriter, old As IO.TextWriter = Console.Out
            Console.SetOut(sw)
            Try
                Start.Jobs.J003_2(New String() {})
            Finally
                Console.SetOut(old)
            End Try
            StringAssert.Contains("OK: True, rows entered: 2", sw.ToString())
            ' The NguoiDung = 1 filter ties the counted rows to the logged-in user set from
            ' StandIn.User just above.
            Assert.AreEqual(2, Scalar(cn, "SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE ObjectID = @ID AND TableID = 7 AND ActionID = 8 AND NguoiDung = 1", 903))
        End Using
    End Sub

    <Test()> _
    Public Sub J003_3_ServerDateAndFreeSql()
        Using cn As SqlConnection = StandIn.Open()
            ' d starts far from now, so the later assertion can only pass if GetServeDate wrote
            ' the server's date back into it.
            Dim d As Date = #1/1/1900#
            BSHotelSercurity.BSHSubFunctions.GetServeDate(d, cn)
            Assert.That(d, Iz.EqualTo(Now).Within(1).Minutes)
            ' The third argument is Nothing; the row this inserts is then counted through a
            ' separate query.
            Assert.IsTrue(BSHotelSercurity.BSTraceInHouse.DoSQL(cn, "INSERT INTO BS_DATA_TheoDoiHoatDong (ObjectID) VALUES (904)", Nothing))
            Assert.AreEqual(1, Scalar(cn, "SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE ObjectID = @ID", 904))
        End Using
    End Sub

    <Test()> _
    Public Sub SeedUserHasItsRightsOnly()
        Using cn As SqlConnection = StandIn.Open()
            Dim u As BNH_SECURYTY05.BSNguoiDung = StandIn.User(cn)
            Assert.AreEqual("admin", u.ToString())
            ' The seeded user must hold right 75 and lack right 49, with False as the second
            ' argument in both checks.
            Assert.IsTrue(u.CheckRight(75, False))
            Assert.IsFalse(u.CheckRight(49, False))
        End Using
    End Sub

End Class
