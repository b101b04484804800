''' <summary>
''' 004_NHFOMessage, the traces and messages left on stays, guests and reservations.
''' </summary>
Partial Public Module Jobs

    <Job("J004.1", "Tracer messages: J004.1 [combo] <all | parent <ID> | ngay <from> <to> | ngaystatus <date> <status> | inhouse|guest|reservation|status <n> | flag <type> [<stay>]> lists them (BFOColTracerMessage); with combo, as ShowToComboBox shows them")> _
    Public Sub J004_1(ByVal args() As String)
        ' An optional leading "combo" switches the output to combo-box text and is stripped, so
        ' the selector is always args(0). n is the second argument when it is numeric, else 0, and
        ' is the number for every selector that takes one.
        Dim bCombo As Boolean = args(0).ToLower() = "combo"
        If bCombo Then args = args.Skip(1).ToArray()
        Dim mCol As New NHFOMessage.BFOColTracerMessage
        mCol.DBWork = DBWork
        Dim n As Integer = If(args.Length > 1 AndAlso IsNumeric(args(1)), CInt(args(1)), 0)
        ' The selector is case-insensitive. An unknown selector loads nothing, so an empty list
        ' prints.
        Select Case args(0).ToLower()
            Case "all" : mCol.LoadAll()
            Case "parent" : mCol.LoadByParent(n)
            Case "ngay" : mCol.LoadByNgayThang(CDate(args(1)), CDate(args(2)))
            Case "ngaystatus" : mCol.LoadByNgayThangStatus(CDate(args(1)), CInt(args(2)))
            Case "inhouse" : mCol.LoadByInHouse(n)
            Case "guest" : mCol.LoadByGuest(n)
            Case "reservation" : mCol.LoadByReservation(n)
            Case "status" : mCol.LoadByStatus(n)
            Case "flag"
                ' With a stay given, n is cast to the TypeTracer enum and args(2) is the stay;
                ' "flag 1 25" passes tracer type 1 and stay 25. Without a stay, only n is passed.
                If args.Length > 2 Then mCol.LoadByFlagType(CType(n, NHFOMessage.BFOTracerMessage.TypeTracer), CInt(args(2))) Else mCol.LoadByFlagType(n)
        End Select
        If bCombo Then
            ' The ComboBox is never shown. GetItemText prints each item as the combo would display
            ' it.
            Dim cb As New ComboBox
            mCol.ShowToComboBox(cb)
            For Each o As Object In cb.Items
                Console.WriteLine(cb.GetItemText(o))
            Next
        Else
            J004_In(mCol)
        End If
    End Sub

    <Job("J004.2", "Messages of a stay: J004.2 <stay ID> lists the stay's messages (BFOColTracerMessage.LoadByFlagType)")> _
    Public Sub J004_2(ByVal args() As String)
        Dim mCol As New NHFOMessage.BFOColTracerMessage
        mCol.DBWork = DBWork
        ' This works like "J004.1 flag" with the tracer type fixed to Message and the stay taken
        ' from args(0).
        mCol.LoadByFlagType(NHFOMessage.BFOTracerMessage.TypeTracer.Message, CInt(args(0)))
        J004_In(mCol)
    End Sub

    ''' <summary>Prints the list as the collection shows it in a list view, one line a trace.</summary>
    Private Sub J004_In(ByVal mCol As NHFOMessage.BFOColTracerMessage)
        ' The seven headers only give ShowToListView columns to fill; the view itself is never
        ' shown.
        Dim lv As New ListView
        For Each c As String In New String() {"Ngày", "Phòng", "Khách", "Tiêu đề", "Nội dung", "Bộ phận", "Trạng thái"}
            lv.Columns.Add(c)
        Next
        mCol.ShowToListView(lv)
        For Each r As ListViewItem In lv.Items
            ' Each row's Tag is expected to hold its BFOTracerMessage, whose ID is printed ahead
            ' of all the row's sub-items.
            Console.WriteLine(CType(r.Tag, NHFOMessage.BFOTracerMessage).ID & " | " & String.Join(" | ", r.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
        Next
    End Sub

End Module
