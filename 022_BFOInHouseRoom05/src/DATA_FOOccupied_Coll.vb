''' <summary>
''' Occupancy rows (room-type counts) entered in DATA_FOOccupied_frm.
''' Items are keyed by their order of addition (SortedList keyed by count).
''' </summary>
Public Class DATA_FOOccupied_Coll
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    ''' <summary>
    ''' Keys are the count before each Add, 0, 1, 2…, so Values return the items in the order they
    ''' were added.
    ''' </summary>
    Dim mCol As New SortedList()
    Dim mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Public Sub Add(ByRef mObj As DATA_FOOccupied_Cls)
        Try
            ' No key comes from the caller, so the same object can be added twice and is then
            ' listed twice.
            mCol.Add(mCol.Count, mObj)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Me.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public ReadOnly Property Count() As Integer
        Get
            Return mCol.Count
        End Get
    End Property
    ''' <summary>
    ''' For Each yields the items themselves, not key/value pairs.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
    Public Sub New()
        MyBase.New()
        TableName = "DATA_FOOccupied"
    End Sub
End Class
