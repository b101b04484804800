Partial Public Module Jobs

    <Job("J003.1", "Stay change trace: J003.1 <stay ID> <action code> [old text] [new text] records the change, then lists the trace of that stay")> _
    Public Sub J003_1(ByVal args() As String)
        ' The stay ID and action code go through CInt, and the old and new text default to empty.
        ' The trace is recorded under the logged-in user's name before the listing, so the new
        ' entry appears in it.
        Dim nStay As Integer = CInt(args(0))
        Console.WriteLine("Recorded: " & BSHotelSercurity.BSTraceInHouse.CreateNewTrace(DBWork, nStay, CInt(args(1)), UserLogin.UserName, _
            If(args.Length > 2, args(2), ""), If(args.Length > 3, args(3), "")))
        ' IDs are collected in ascending order, and the reader is closed before any Load runs.
        ' Each Load works on the same DBWork connection, which cannot normally run another command
        ' while a reader is open on it.
        Dim cmd As New SqlCommand("SELECT ID FROM DATA_FOTraceInHouse WHERE ObjectID = @ObjectID ORDER BY ID", DBWork)
        cmd.Parameters.AddWithValue("@ObjectID", nStay)
        Dim ids As New List(Of Long)
        Using r As SqlDataReader = cmd.ExecuteReader()
            While r.Read()
                ' GetInt32 requires the ID column to hold 32-bit integers; each value is widened
                ' to Long in the list.
                ids.Add(r.GetInt32(0))
            End While
        End Using
        For Each id As Long In ids
            Dim t As New BSHotelSercurity.BSTraceInHouse With {.DBWork = DBWork, .ID = id}
            t.Load()
            ' ActionCode is converted with CInt so its number prints in brackets next to
            ' ActionName.
            Console.WriteLine("{0} | {1:yyyy-MM-dd HH:mm:ss} | {2} | {3} ({4}) | {5} -> {6}", t.ID, t.TGTN, t.UserName, t.ActionName, CInt(t.ActionCode), t.OldString, t.NewString)
        Next
    End Sub

    <Job("J003.2", "Activity log: J003.2 <table ID> <action ID> <object ID> writes one row as the user; no arguments: enter rows in frmTheoDoiHoatDong")> _
    Public Sub J003_2(ByVal args() As String)
        ' Three or more arguments save one row directly, with the logged-in user as its parent.
        ' After Save, the ID and NgayThang are printed as the object then holds them.
        If args.Length >= 3 Then
            Dim mAction As New BSHotelSercurity.BSTheoDoiHanhDong(DBWork, BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHDatabaseSQL)
            mAction.Parent = UserLogin
            mAction.TableID = CInt(args(0))
            mAction.ActionID = CInt(args(1))
            mAction.ObjectID = CInt(args(2))
            Console.WriteLine("Saved: " & mAction.Save() & ", ID " & mAction.ID & ", " & mAction.NgayThang.ToString("yyyy-MM-dd HH:mm:ss"))
            Return
        End If
        Dim mCol As New BSHotelSercurity.BSColTheoDoiHanhDong
        mCol.DBWork = DBWork
        mCol.NguoiDung = UserLogin
        mCol.Title = "Theo dõi hoạt động"
        ' The collection starts empty, so Count after InputData is the number of items it gained
        ' during entry.
        Console.WriteLine("OK: " & mCol.InputData() & ", rows entered: " & mCol.Count)
    End Sub

    <Job("J003.3", "Server date and free SQL: J003.3 [statement] prints the server date, then runs the statement")> _
    Public Sub J003_3(ByVal args() As String)
        ' d is handed to GetServeDate to be filled. If it comes back unchanged, 1900-01-01
        ' 00:00:00 is printed.
        Dim d As Date = #1/1/1900#
        BSHotelSercurity.BSHSubFunctions.GetServeDate(d, DBWork)
        Console.WriteLine("Server date: " & d.ToString("yyyy-MM-dd HH:mm:ss"))
        ' All arguments are joined with single spaces into one statement, so it can be typed
        ' without quotes. It runs with the logged-in user passed along.
        If args.Length > 0 Then
            Console.WriteLine("Done: " & BSHotelSercurity.BSTraceInHouse.DoSQL(DBWork, String.Join(" ", args), UserLogin))
        End If
    End Sub

End Module
