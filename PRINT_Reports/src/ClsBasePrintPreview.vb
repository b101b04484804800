''' <summary>
''' Base of every printable object. An heir declares LOADDATA() As DataSet (the report's data),
''' GETPARA() As Boolean (asks for parameters) and PrintReport(); frmPreview reaches them late-bound.
''' </summary>
Public Class ClsBasePrintPreview
    Private mvarReportFileName As String
    Private mvarAllowGetPara As Boolean
    Private mvarReportObject As CrystalDecisions.CrystalReports.Engine.ReportDocument

    ''' <summary>The report layout file.</summary>
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal Value As String)
            mvarReportFileName = Value
        End Set
    End Property

    ''' <summary>True: the preview calls GETPARA before it loads the data.</summary>
    Public Property AllowGetPara() As Boolean
        Get
            Return mvarAllowGetPara
        End Get
        Set(ByVal Value As Boolean)
            mvarAllowGetPara = Value
        End Set
    End Property

    ''' <summary>A report already loaded by the caller; used instead of ReportFileName.</summary>
    Public Property ReportObject() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Get
            Return mvarReportObject
        End Get
        Set(ByVal Value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
            mvarReportObject = Value
        End Set
    End Property
End Class
