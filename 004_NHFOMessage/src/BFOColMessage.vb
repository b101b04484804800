''' <summary>
''' The messages of a stay, keyed by position; the stay walks them to save them with its ID.
''' </summary>
Public Class BFOColMessage
    Implements System.Collections.IEnumerable
    Private mCol As New System.Collections.SortedList

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = mCol.Values.GetEnumerator()
    End Function
End Class
