''' <summary>
''' Numbered record of the pick list's ClassData1 layout (columns Số, Tên, Ghi chú). Only the add
''' branch of frmListview names it, and that branch is never reached: no collection of this part
''' shows the ClassData1 layout and the add button stays hidden. So the record holds just the calls
''' of that branch: Show, which takes nothing and answers False as a cancelled dialog does, and the
''' base Save.
''' </summary>
Public Class BLData1
    Inherits BLData60.BNHBaseDataClass

    Public Function Show(Optional ByRef frmCaption As String = "", Optional ByRef lblSo As String = "", _
                         Optional ByRef lblTen As String = "") As Boolean
        Return False
    End Function
End Class

''' <summary>
''' The records of the ClassData1 layout, keyed by count as the other collections of this part.
''' </summary>
Public Class BLColData1
    Inherits BLData60.BNHBaseDataClass

    Private mCol As New SortedList

    Public Sub Add(ByRef mObj As BLData1)
        Try
            mCol.Add(mCol.Count, mObj)
        Catch objExp As Exception
            MessageBox.Show(objExp.Message)
        End Try
    End Sub
End Class
