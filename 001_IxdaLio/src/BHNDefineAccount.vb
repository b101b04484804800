''' <summary>
''' Kinds used by the account postings.
''' </summary>
Public Class BHNDefineAccount
    ''' <summary>How an extra charge is posted: on its own, or as part of a package.</summary>
    Public Enum TypePostExtra_Package
        Extra = 0
        Package = 1
    End Enum
End Class
