''' <summary>
''' Tests the NHFOMessage trace messages: saving them, loading them by date and status, listing them
''' for a stay through the J004 jobs, and removing one from a collection. NewTrace saves each trace
''' under stay 904 and fails the test at once if the save fails, so later assertions start from
''' stored rows. Job output is captured by swapping Console.Out and putting it back in Finally.
''' </summary>
<TestFixture()> _
Public Class Test_004

    Private Function NewTrace(ByVal cn As SqlConnection, ByVal sSubject As String, ByVal dNgay As Date, ByVal nStatus As NHFOMessage.BFOMessage.TypeStatusMessage) As NHFOMessage.BFOTracerMessage
        ' Every trace is tied to in-house 904, which J004_2 later passes as its argument.
        Dim mObj As New NHFOMessage.BFOTracerMessage With {.DBWork = cn, .MessageSubject = sSubject, .NgayThang = dNgay, .Status = nStatus, .InHouse = 904}
        Assert.IsTrue(mObj.Save())
        Return mObj
    End Function

    <Test()> _
    Public Sub J004_1_TracesFilteredByDateAndStatusComeBack()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            ' Three traces: two on the same day with different statuses and one on the next day,
            ' so each filter has something to drop.
            NewTrace(cn, "Wake-up 6:00", New Date(2026, 3, 5, 9, 0, 0), NHFOMessage.BFOMessage.TypeStatusMessage.Moi)
            NewTrace(cn, "Done already", New Date(2026, 3, 5, 10, 0, 0), NHFOMessage.BFOMessage.TypeStatusMessage.DaXuLy)
            NewTrace(cn, "Next day", New Date(2026, 3, 6, 9, 0, 0), NHFOMessage.BFOMessage.TypeStatusMessage.Moi)
            Dim sw As New IO.StringWriter, old As IO.TextWriter = Console.Out
            Console.SetOut(sw)
            Try
                Start.Jobs.J004_1(New String() {"ngaystatus", "2026-03-05", "0"})
            Finally
                Console.SetOut(old)
            End Try
            StringAssert.Contains("Wake-up 6:00", sw.ToString())
            Dim mCol As New NHFOMessage.BFOColTracerMessage With {.DBWork = cn}
            ' Of the three, only the new trace on the first day is expected: the status filter
            ' drops the processed one and the day filter drops the next-day one.
            Assert.IsTrue(mCol.LoadByNgayThangStatus(New Date(2026, 3, 5), NHFOMessage.BFOMessage.TypeStatusMessage.Moi))
            Assert.AreEqual(New String() {"Wake-up 6:00"}, mCol.Cast(Of NHFOMessage.BFOTracerMessage)().Select(Function(x) x.MessageSubject).ToArray())
            ' DateFrom is not set by this load and is expected to stay Date.MinValue.
            Assert.AreEqual(Date.MinValue, mCol(0).DateFrom)
            ' A range ending on 6 March takes that whole day; the combo shows each trace's subject.
            sw = New IO.StringWriter
            Console.SetOut(sw)
            Try
                Start.Jobs.J004_1(New String() {"combo", "ngay", "2026-03-05", "2026-03-06"})
            Finally
                Console.SetOut(old)
            End Try
            ' Trim removes the trailing newline before each line break becomes a bar, so all three
            ' subjects are expected in save order.
            Assert.AreEqual("Wake-up 6:00|Done already|Next day", sw.ToString().Trim().Replace(Environment.NewLine, "|"))
        End Using
    End Sub

    <Test()> _
    Public Sub J004_2_MessagesOfAStayAreListed()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Dim a As NHFOMessage.BFOTracerMessage = NewTrace(cn, "Call reception", Date.Now, NHFOMessage.BFOMessage.TypeStatusMessage.Moi)
            NewTrace(cn, "A task, not a message", Date.Now, NHFOMessage.BFOMessage.TypeStatusMessage.Moi)
            a.FlagType = NHFOMessage.BFOTracerMessage.TypeTracer.Message
            ' Only a is re-saved with the Message flag; the second trace keeps its default type.
            Assert.IsTrue(a.Save())
            Dim sw As New IO.StringWriter, old As IO.TextWriter = Console.Out
            Console.SetOut(sw)
            Try
                Start.Jobs.J004_2(New String() {"904"})
            Finally
                Console.SetOut(old)
            End Try
            ' Dropping empty entries stops the trailing newline from counting, so exactly one line
            ' means only the flagged trace was listed.
            Assert.AreEqual(1, sw.ToString().Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Length)
            StringAssert.StartsWith(a.ID & " | ", sw.ToString())
            StringAssert.Contains("Call reception", sw.ToString())
        End Using
    End Sub

    <Test()> _
    Public Sub RemoveTakesOutTheTraceGivenWhateverItsKey()
        Dim mCol As New NHFOMessage.BFOColTracerMessage
        Dim a As New NHFOMessage.BFOTracerMessage With {.ID = 1}
        Dim b As New NHFOMessage.BFOTracerMessage With {.ID = 8}
        mCol.Add(a)
        mCol.Add(b)
        ' b was added with ID 8 and a with ID 1; removing by object must take out b however the
        ' collection keys its items.
        mCol.Remove(b)
        Assert.AreSame(a, mCol.Cast(Of Object)().Single())
    End Sub

End Class
