Partial Public Module Jobs

    <Job("J005.1", "Hotel options and company discounts: J005.1 [company ID] [nights]")> _
    Public Sub J005_1(ByVal args() As String)
        Dim mColOption As New SyviVex.BLColHotelOptions
        mColOption.DBWork = DBWork
        ' Options are loaded with the IOM_CLASS IO method and printed by index from 0 to Count -
        ' 1.
        mColOption.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.IOM_CLASS
        mColOption.LoadAll()
        For n As Integer = 0 To mColOption.Count - 1
            Console.WriteLine("Item({0}) ID {1} {2} = {3}", n, mColOption.Item(n).ID, mColOption.Item(n).Ten, mColOption.Item(n).GiaTri)
        Next
        ' Without arguments, only the options print. The number of nights defaults to 0. The
        ' minibar discount takes just the company, while the laundry discount takes the company
        ' and the number of nights.
        If args.Length = 0 Then Return
        Dim nCompany As Integer = CInt(args(0))
        Dim nDays As Integer = If(args.Length > 1, CInt(args(1)), 0)
        Console.WriteLine("Minibar discount: " & SyviVex.BLHDiscountComAgent.LoadLastDiscountMiniBar(DBWork, nCompany))
        Console.WriteLine("Laundry discount ({0} nights): {1}", nDays, SyviVex.BLHDiscountComAgent.LoadLastDiscountLaundrySoNgayO(DBWork, nCompany, nDays))
    End Sub

End Module
