''' <summary>
''' The start's commands: one Sub a job of JOBS.md, each part's in its own file Jobs.NNN.vb.
''' </summary>
Partial Public Module Jobs
    ''' <summary>
    ''' The user the program works as, as the parts expect it; security is wired in LoadUser.
    ''' </summary>
    Public Function LoadUser(ByVal cn As SqlConnection) As Object
        Return Nothing
    End Function
End Module
