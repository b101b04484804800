Partial Public Module Jobs

    <Job("J011.1", "AR account: J011.1 <name> <number> <company ID> [0 normal|1 cashier list|2 black list]: save it and show its status")> _
    Public Sub J011_1(ByVal args() As String)
        ' The name, number and company ID are required. Status is set only when a fourth argument
        ' is given, through CInt.
        Dim acc As New AccountReceivable.BARAcountName
        acc.DBWork = DBWork
        acc.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHDatabaseSQL
        acc.NguoiDung = UserLogin
        acc.AccountName = args(0)
        acc.AccountNumber = args(1)
        acc.ParentMe = CInt(args(2))
        If args.Length > 3 Then acc.Status = CInt(args(3))
        ' The ID printed is whatever Save left on the object.
        Console.WriteLine("Saved: {0} (ID {1})", acc.Save(), acc.ID)
        ' A second object loads the row by that ID, so the printed fields come from the database
        ' rather than from the object just saved.
        Dim back As New AccountReceivable.BARAcountName
        back.DBWork = DBWork
        back.ID = acc.ID
        back.Load()
        ' CheckStatus and CheckExistsByParentMe are given the company ID (ParentMe), so they
        ' report on the company, while StatusShow belongs to the loaded account.
        Console.WriteLine("{0} {1}: status {2} '{3}', accounts of company {4}: {5}", back.AccountName, back.AccountNumber,
            AccountReceivable.BARAcountName.CheckStatus(DBWork, back.ParentMe), back.StatusShow, back.ParentMe,
            AccountReceivable.BARAcountName.CheckExistsByParentMe(DBWork, back.ParentMe))
    End Sub

    <Job("J011.2", "AR summaries: J011.2 <name|likename|number|likenumber|type|all> [value] [min balance]")> _
    Public Sub J011_2(ByVal args() As String)
        Dim col As New AccountReceivable.BARColAccountSumary
        col.DBWork = DBWork
        ' The minimum balance is the third argument and defaults to 0. It is not passed on the
        ' LoadAll branch, which is taken for "all", for no selector and for an unknown one.
        Dim balance As Double = If(args.Length > 2, CDbl(args(2)), 0)
        Select Case If(args.Length > 0, args(0).ToLower(), "all")
            Case "name" : col.LoadByAccountName(args(1), balance)
            Case "likename" : col.LoadLikeAccountName(args(1), balance)
            Case "number" : col.LoadByAccountNumber(args(1), balance)
            Case "likenumber" : col.LoadLikeAccountNumber(args(1), balance)
            Case "type" : col.LoadByAccountType(CInt(args(1)), balance)
            Case Else : col.LoadAll()
        End Select
        For Each s As AccountReceivable.BARAccountSumary In col
            ' The ID is left-aligned in 6 characters, the name in 30 and the number in 12. The
            ' balance is right-aligned in 14 with two decimals and thousands separators.
            Console.WriteLine("{0,-6} {1,-30} {2,-12} {3,14:N2} {4} {5}", s.ID, s.AccountName, s.AccountNumber, s.Balance, s.Currency, s.Type)
        Next
    End Sub

    <Job("J011.3", "AR ledger: J011.3 <from yyyy-MM-dd> <to yyyy-MM-dd> [account ID]: import front-office charges, then list the account's ledger and total")> _
    Public Sub J011_3(ByVal args() As String)
        Dim import As New AccountReceivable.BARColDetails
        import.DBWork = DBWork
        ' The import uses the NoSaveReturn IO method. Save is called once for the whole
        ' collection, after every imported line has the user set.
        import.DataIOMethod = BLData60.ZENLETECEnumData.ZENLETECDatabeseIOMethod.NoSaveReturn
        import.ImportAllFromFO(CDate(args(0)), CDate(args(1)))
        For Each d As AccountReceivable.BARDetails In import
            d.NguoiDung = UserLogin
        Next
        ' Arguments are evaluated left to right, so Count and TotalAmount are read before Save
        ' runs.
        Console.WriteLine("Imported {0} lines, {1:N2}: saved {2}", import.Count, import.TotalAmount, import.Save())
        ' Without an account ID, the job only imports.
        If args.Length < 3 Then Return
        Dim ledger As New AccountReceivable.BARColDetails
        ledger.DBWork = DBWork
        ' The ledger is loaded by the account ID given as the third argument, converted with CInt.
        ledger.LoadByAccountName(CInt(args(2)))
        For Each d As AccountReceivable.BARDetails In ledger
            ' Each line shows the date, guest name and invoice, then debit and credit
            ' right-aligned in 14 with two decimals.
            Console.WriteLine("{0:yyyy-MM-dd} {1,-25} {2,-10} {3,14:N2} {4,14:N2}", d.NgayThang, d.GuestName, d.Invoice, d.Debit, d.Credit)
        Next
        Console.WriteLine("Total: {0:N2}", ledger.TotalAmount)
    End Sub

End Module
