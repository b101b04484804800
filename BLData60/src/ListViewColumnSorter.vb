''' <summary>
''' Sorts ListView rows by the text of column SortColumn, in Order (None leaves them as they are);
''' texts that both read as numbers compare as numbers.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    ''' <summary>
    ''' SortColumn indexes SubItems, where index 0 is the item's own text.
    ''' </summary>
    Private mvarSortColumn As Integer = 0
    Private mvarOrder As SortOrder = SortOrder.None

    Public Property SortColumn() As Integer
        Get
            Return mvarSortColumn
        End Get
        Set(ByVal value As Integer)
            mvarSortColumn = value
        End Set
    End Property

    Public Property Order() As SortOrder
        Get
            Return mvarOrder
        End Get
        Set(ByVal value As SortOrder)
            mvarOrder = value
        End Set
    End Property

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim sX As String = "", sY As String = "", nResult As Integer
        Dim itemX As ListViewItem = CType(x, ListViewItem)
        Dim itemY As ListViewItem = CType(y, ListViewItem)
        ' A row with fewer columns than SortColumn compares as "", so it sorts before any text
        ' when ascending.
        If mvarSortColumn < itemX.SubItems.Count Then sX = itemX.SubItems(mvarSortColumn).Text
        If mvarSortColumn < itemY.SubItems.Count Then sY = itemY.SubItems(mvarSortColumn).Text
        ' Both texts must read as numbers: "9" and "10" then compare as 9 < 10, where text order
        ' would put "10" first. A number beside a word compares as text, ignoring case.
        If IsNumeric(sX) AndAlso IsNumeric(sY) Then
            nResult = CDbl(sX).CompareTo(CDbl(sY))
        Else
            nResult = String.Compare(sX, sY, True)
        End If
        Select Case mvarOrder
            Case SortOrder.Ascending
                Return nResult
            Case SortOrder.Descending
                ' Descending negates the result; None returns 0 for every pair.
                Return -nResult
            Case Else
                Return 0
        End Select
    End Function
End Class
