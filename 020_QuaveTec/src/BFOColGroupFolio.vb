''' <summary>
''' A list of bills (BFOGroupFolio), a SortedList keyed by count: the bills CreateGroupFolio makes
''' for a stay, and the batch of the bill dialog's input mode.
''' </summary>
Public Class BFOColGroupFolio
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Each bill goes in under the count at the moment it is added, so the integer keys run 0, 1, 2
    ''' and the SortedList gives the bills back in the order they were added.
    ''' </summary>
    Private mCol As New SortedList
    Private mvarReportFileNameDraft As String
    Private mvarReportFileNameFolio As String

    Public Property ReportFileNameDraft() As String
        Get
            ReportFileNameDraft = mvarReportFileNameDraft
        End Get
        Set(ByVal Value As String)
            mvarReportFileNameDraft = Value
        End Set
    End Property
    Public Property ReportFileNameFolio() As String
        Get
            ReportFileNameFolio = mvarReportFileNameFolio
        End Get
        Set(ByVal Value As String)
            mvarReportFileNameFolio = Value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
        Me.TableName = "DATA_FOGroupFolio"
    End Sub

    Public Sub Add(ByRef mObj As BFOGroupFolio)
        Try
            ' The key is the count before the add, so the first bill is stored under 0 and the
            ' second under 1. If Add throws, the message box reports it and the bill is left out.
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Count = mCol.Count
        End Get
    End Property

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' Only the bills are enumerated, not the keys, in key order, which is the order they were
        ' added.
        GetEnumerator = mCol.Values.GetEnumerator
    End Function
End Class
