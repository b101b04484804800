Partial Public Module Jobs

    ''' <summary>
    ''' The hotel GUID is printed before the argument count is checked, so with fewer than five
    ''' arguments the job prints only the GUID and returns. Otherwise the arguments are the table,
    ''' column, row ID, type name and value, in that order.
    ''' </summary>
    <Job("J001.1", "Database helpers: J001.1 <table> <column> <id> <int|string|double> <value>, then reads it back and the hotel GUID")> _
    Public Sub J001_1(ByVal args() As String)
        Console.WriteLine("Hotel GUID: " & IxdaLio.PRIRELORDefineBaseFunction.GetHotelGUID(DBWork).ToString())
        If args.Length < 5 Then Return
        Dim ok As Boolean
        ' The type name is matched case-insensitively. Any other name, a misspelt one included,
        ' takes the string branch and writes the value as text. Every update call gets the
        ' connection string, table, column, converted value and row ID, in that order.
        Select Case args(3).ToLower()
            Case "int" : ok = IxdaLio.PRIRELOR_DatabaseManager.UpdateColumn_INT(ConnectionString, args(0), args(1), CInt(args(4)), CInt(args(2)))
            Case "double" : ok = IxdaLio.PRIRELOR_DatabaseManager.UpdateColumn_Double(ConnectionString, args(0), args(1), CDbl(args(4)), CInt(args(2)))
            Case Else : ok = IxdaLio.PRIRELOR_DatabaseManager.UpdateColumn_String(ConnectionString, args(0), args(1), args(4), CInt(args(2)))
        End Select
        Console.WriteLine("Updated: " & ok)
        ' The row is read back twice: first a single value by ID as a string, then the whole row
        ' through a query that passes the ID as the parameter @ID.
        Dim db As New IxdaLio.PRIRELOR_DatabaseManager(ConnectionString)
        Console.WriteLine("Value: " & db.GetStringValueById(ConnectionString, args(0), args(1), CInt(args(2))))
        Dim dt As DataTable = db.ExecuteQuery("SELECT * FROM [" & args(0) & "] WHERE ID = @ID", New List(Of SqlParameter) From {New SqlParameter("@ID", CInt(args(2)))}, False).Result
        For Each r As DataRow In dt.Rows
            ' Each row prints its cells joined by " | ". Convert.ToString turns DBNull cells into
            ' empty text.
            Console.WriteLine(String.Join(" | ", r.ItemArray.Select(Function(o) Convert.ToString(o))))
        Next
    End Sub

    <Job("J001.2", "Logging: J001.2 <message> writes it through NLog to logs/IxdaLio.log", NeedsDatabase:=False)> _
    Public Sub J001_2(ByVal args() As String)
        IxdaLio.ModLogger.LogInfo(String.Join(" ", args))
        ' Flush pushes any buffered log entries out before the job returns, so the message is
        ' written even if the process exits right after.
        NLog.LogManager.Flush()
    End Sub

    <Job("J001.3", "Parse a yyyy?MM?dd date: J001.3 <text>", NeedsDatabase:=False)> _
    Public Sub J001_3(ByVal args() As String)
        ' With no argument an empty text is passed to the parser. The parsed date is printed in
        ' yyyy-MM-dd form.
        Console.WriteLine(IxdaLio.PRIRELORDefineBaseFunction.CreateDateFromString_YYYY_MM_DD(If(args.Length > 0, args(0), "")).ToString("yyyy-MM-dd"))
    End Sub

    <Job("J001.4", "Ping a host of this machine: J001.4 [127.0.0.1]", NeedsDatabase:=False)> _
    Public Sub J001_4(ByVal args() As String)
        Console.WriteLine(IxdaLio.NetworkHelper.PingIPAddress(If(args.Length > 0, args(0), "127.0.0.1")))
    End Sub

End Module
