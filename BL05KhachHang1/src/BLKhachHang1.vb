''' <summary>
''' The customer (company / agent) record of the front office under its library name: the
''' customer record of LorreVia (table DMUC_CHKhachHang) with the members the front office adds.
''' </summary>
Public Class BLKhachHang1
    Inherits LorreVia.BLKhachHang
    Private mvarGUID As System.Guid
    ''' <summary>
    ''' The customer's GUID as the stay records carry it (CompanyGUID / AgentGUID).
    ''' </summary>
    Public Property GUID() As System.Guid
        Get
            Return mvarGUID
        End Get
        Set(ByVal value As System.Guid)
            mvarGUID = value
        End Set
    End Property
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal Table As String)
        MyBase.New()
        TableName = Table
    End Sub
    ''' <summary>
    ''' Edits the customer in its dialog. The dialog has no box for the customer kind, so the list of
    ''' kinds is not shown.
    ''' </summary>
    Public Overloads Function Show(ByVal colPhanLoai As BLData60.BLColIndex, ByVal caption As String) As Boolean
        Return MyBase.Show(caption)
    End Function
End Class
