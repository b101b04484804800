''' <summary>
''' Runs the receivable-account jobs of Start.Jobs against a test database and checks the results
''' through the AccountReceivable classes and direct SQL counts. SaveAccount is the shared first
''' step: it points Start.Program at the test connection and user, runs job J011_1 to create an
''' account, and returns the newest account ID for the later checks. The tests cover the status
''' lookup by company, the summary search by part of a name, and the import of folio lines into the
''' ledger, including a second import over the same range.
''' </summary>
<TestFixture()> _
Public Class Test_011

    ''' <summary>
    ''' Job J011_1 receives only the four field strings (name, a number built as "N-" plus the name,
    ''' company, status), so the connection and user it works with come from Start.Program, which
    ''' must be set first. The returned ID is MAX(ID) of the account table, so it is the account
    ''' just saved only while nothing else inserts there in between.
    ''' </summary>
    Private Function SaveAccount(ByVal cn As SqlConnection, ByVal name As String, ByVal company As Integer, ByVal status As Integer) As Integer
        Start.Program.DBWork = cn
        Start.Program.UserLogin = StandIn.User(cn)
        Start.Jobs.J011_1(New String() {name, "N-" & name, company, status})
        Return New SqlCommand("SELECT MAX(ID) FROM DATA_ARAcountName", cn).ExecuteScalar()
    End Function

    <Test()> _
    Public Sub J011_1_BlackListedAccountReportsItsStatus()
        Using cn As SqlConnection = StandIn.Open()
            ' Status 2 given to the job is what makes company 9101 read back as BlackList, while
            ' company 9999 has no account and reads as Normal.
            Dim id As Integer = SaveAccount(cn, "Black Co", 9101, 2)
            Assert.AreEqual(AccountReceivable.BARAcountName.TypeStatus.BlackList, AccountReceivable.BARAcountName.CheckStatus(cn, 9101))
            Assert.AreEqual(AccountReceivable.BARAcountName.TypeStatus.Normal, AccountReceivable.BARAcountName.CheckStatus(cn, 9999))
            Dim acc As New AccountReceivable.BARAcountName
            acc.DBWork = cn
            acc.ID = id
            ' Load reads the row back by ID, so StatusShow here comes from the stored status and
            ' not from the job's input.
            acc.Load()
            Assert.AreEqual("Black List", acc.StatusShow)
            ' The save wrote its audit row (insert, table 101) as the start's user.
            Assert.AreEqual(1, New SqlCommand("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 101 AND ActionID = 117 AND ObjectID = " & id, cn).ExecuteScalar())
        End Using
    End Sub

    <Test()> _
    Public Sub J011_2_SummarySearchByPartOfTheName()
        Using cn As SqlConnection = StandIn.Open()
            Dim id As Integer = SaveAccount(cn, "Saigon Travel Agency", 9102, 0)
            Dim col As New AccountReceivable.BARColAccountSumary
            col.DBWork = cn
            ' LoadLikeAccountName matches a part of the name ("Travel" inside "Saigon Travel
            ' Agency"), while LoadByAccountName below finds nothing for the same text, so that one
            ' needs more than a fragment.
            Assert.IsTrue(col.LoadLikeAccountName("Travel", 0))
            Assert.AreEqual("N-Saigon Travel Agency", col.FindByID(id).AccountNumber)
            Dim none As New AccountReceivable.BARColAccountSumary
            none.DBWork = cn
            none.LoadByAccountName("Travel", 0)
            Assert.AreEqual(0, none.Count)
        End Using
    End Sub

    <Test()> _
    Public Sub J011_3_ImportedLinesSumToTheFrontOfficeCharges()
        Using cn As SqlConnection = StandIn.Open()
            Dim id As Integer = SaveAccount(cn, "Import Co", 9103, 0)
            ' A second account of the same company takes nothing: each line goes once, to the first.
            Dim id2 As Integer = SaveAccount(cn, "Import Co Branch", 9103, 0)
            ' Four folio lines for company 9103: F1 and F2 are marked for transfer and fall in the
            ' imported range, F3 is in range but has TransferToAR = 0, and F4 lies after the
            ' range, so only F1 and F2 may reach the ledger.
            Dim ins As New SqlCommand("INSERT INTO DATA_FOFolio (NgayThang, Ma, ThanhTien, Guest, TransferToAR, Debitor) VALUES (@d, @ma, @tt, N'Guest A', @ar, 9103)", cn)
            For Each row As Object() In {New Object() {#3/1/2026#, "F1", 100.126, 1}, New Object() {#3/2/2026#, "F2", 50.0, 1}, New Object() {#3/2/2026#, "F3", 70.0, 0}, New Object() {#4/9/2026#, "F4", 30.0, 1}}
                ' The one command is reused for every row, so its parameters are cleared each pass
                ' before the new values are added.
                ins.Parameters.Clear()
                ins.Parameters.AddWithValue("@d", row(0))
                ins.Parameters.AddWithValue("@ma", row(1))
                ins.Parameters.AddWithValue("@tt", row(2))
                ins.Parameters.AddWithValue("@ar", row(3))
                ins.ExecuteNonQuery()
            Next
            ' Arguments are the start and end of the range and the account ID that receives the
            ' lines.
            Start.Jobs.J011_3(New String() {"2026-03-01", "2026-03-31", id})
            Dim ledger As New AccountReceivable.BARColDetails
            ledger.DBWork = cn
            ledger.LoadByAccountName(id)
            Assert.AreEqual(2, ledger.Count)
            ' Worked sum: 100.126 + 50.0 = 150.126, but 150.13 is expected within 0.0001, so the
            ' imported amount is stored rounded to two decimals.
            Assert.AreEqual(150.13, ledger.TotalAmount, 0.0001)
            Assert.AreEqual(0, New SqlCommand("SELECT COUNT(*) FROM DATA_ARDetails WHERE AccountName = " & id2, cn).ExecuteScalar())
            ' A second import of the same days brings nothing twice.
            Start.Jobs.J011_3(New String() {"2026-03-01", "2026-03-31"})
            ' The collection is emptied before reloading so the count below reflects only what the
            ' second load reads.
            ledger.RemoveAll()
            ledger.LoadByAccountName(id)
            Assert.AreEqual(2, ledger.Count)
        End Using
    End Sub

End Class
