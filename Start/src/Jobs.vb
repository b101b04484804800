''' <summary>
''' The start's commands: one Sub a job of the suite, each part's in its own file Jobs.NNN.vb.
''' </summary>
Partial Public Module Jobs
    ''' <summary>
    ''' The user the program works as, loaded on the open connection the way the parts load users.
    ''' </summary>
    Public Function LoadUser(ByVal cn As SqlConnection, ByVal UserID As Integer) As BNH_SECURYTY05.BSNguoiDung
        Dim u As New BNH_SECURYTY05.BSNguoiDung
        u.DBWork = cn
        u.ID = UserID
        u.Load()
        Return u
    End Function

    ''' <summary>
    ''' A report layout the program ships in reports\ beside it, for a print given no layout of the user's.
    ''' </summary>
    Public Function ShippedReport(ByVal sName As String) As String
        Return IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Jobs).Assembly.Location), "reports", sName)
    End Function
End Module
