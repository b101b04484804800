Partial Public Module Jobs

    <Job("J015.1", "Account templates: J015.1 <outletID> <code> <name> <debit acc> <credit acc>: save, load by code and by outlet and code, delete")> _
    Public Sub J015_1(ByVal args() As String)
        ' Five arguments are required. The template gets its outlet, code, name and both accounts
        ' before the single Save.
        Dim tk As New TemplateAcc.BLDinhNghiaTK
        tk.DBWork = DBWork
        tk.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHDatabaseSQL
        tk.NguoiDung = UserLogin
        tk.Parent = CInt(args(0))
        tk.Ma = args(1)
        tk.Ten = args(2)
        tk.TKNo = args(3)
        tk.TKCo = args(4)
        ' The arguments are evaluated left to right, so tk.ID is read after Save has run.
        Console.WriteLine("Saved: {0} (ID {1})", tk.Save(), tk.ID)
        Dim byMa As New TemplateAcc.BLDinhNghiaTK
        byMa.DBWork = DBWork
        byMa.Ma = args(1)
        ' Only the code is set here, so this lookup ignores the outlet. LoadByParentAndMa below
        ' narrows it by outlet as well.
        byMa.LoadByMa()
        Console.WriteLine("By code: ID {0} {1} debit {2} credit {3} outlet {4}", byMa.ID, byMa.Ten, byMa.TKNo, byMa.TKCo, byMa.ObjectOutlet.Ten)
        Dim byParent As New TemplateAcc.BLDinhNghiaTK
        byParent.DBWork = DBWork
        byParent.Parent = tk.Parent
        byParent.Ma = args(1)
        byParent.LoadByParentAndMa()
        Console.WriteLine("By outlet and code: ID {0} {1} by {2}", byParent.ID, byParent.Ten, byParent.NguoiDung.UserName)
        ' The row removed is the one found by outlet and code, not the tk object saved above.
        Console.WriteLine("Deleted: {0}", byParent.Delete())
    End Sub

End Module
