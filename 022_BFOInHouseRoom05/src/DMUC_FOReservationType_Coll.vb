''' <summary>
''' Reservation types, shown and entered through DMUC_FOReservationType_Ctrl.
''' Items are keyed by their order of addition (SortedList keyed by count).
''' </summary>
Public Class DMUC_FOReservationType_Coll
    Inherits BLData60.BNHBaseDataClass
    Implements System.Collections.IEnumerable
    Dim mCol As New SortedList()
    ''' <summary>
    ''' Only stored and returned here; nothing in this class reads it.
    ''' </summary>
    Dim mvarReportFileName As String
    Public Property ReportFileName() As String
        Get
            Return mvarReportFileName
        End Get
        Set(ByVal value As String)
            mvarReportFileName = value
        End Set
    End Property
    Public Sub Add(ByRef mObj As DMUC_FOReservationType_Cls)
        Try
            ' Keys come from Count and no member removes items, so each key is unused; an
            ' exception is reported under Title and the call returns normally.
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
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mCol.Values.GetEnumerator
    End Function
    Public Sub New()
        MyBase.New()
        ' The table name comes from the shared constant TABLE_ReservType instead of a literal, so
        ' it follows that constant.
        TableName = TABLE_ReservType
    End Sub
End Class
