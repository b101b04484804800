Partial Public Module Jobs

    <Job("J013.1", "Phone calls of a stay: J013.1 <stay ID> [new | <call ID>] lists the calls; new: enters calls in frmGiaoDichDienThoai; a call ID: edits that call")> _
    Public Sub J013_1(ByVal args() As String)
        ' args(0) is required: with no arguments, or with a stay ID that is not numeric, the index
        ' or CInt throws before anything is loaded.
        Dim nStay As Integer = CInt(args(0))
        Dim mCol As New BLFOGiaoDichDienThoai.BFOColGiaoDichDienThoai
        mCol.DBWork = DBWork
        mCol.Title = "Điện thoại"
        ' The keyword is matched case-insensitively. Any other second argument is taken as a call
        ' ID and must parse as an integer.
        If args.Length > 1 AndAlso args(1).ToLower() = "new" Then
            ' The result of InputData is only printed. The loop below saves every item left in
            ' mCol whatever that result is.
            Console.WriteLine("OK: " & mCol.InputData(mCol.Title))
            ' The stay hands its ID to its calls and saves them, as the stay's own Save does.
            For Each mCall As BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai In mCol
                mCall.Parent = nStay
                mCall.Save()
            Next
        ElseIf args.Length > 1 Then
            Dim mCall As New BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai
            mCall.DBWork = DBWork
            mCall.Title = mCol.Title
            ' ID is set before Load, which reads the call by it.
            mCall.ID = CInt(args(1))
            mCall.Load()
            If mCall.Show(mCol.Title) Then Console.WriteLine("Saved: " & mCall.Save())
        End If
        ' The list of the stay's calls, with the columns of the stay's dialog.
        mCol = New BLFOGiaoDichDienThoai.BFOColGiaoDichDienThoai
        mCol.DBWork = DBWork
        ' A fresh collection reloaded by the stay's ID lists what is stored, including anything
        ' saved above.
        mCol.LoadByParent(nStay)
        Dim lv As New ListView
        For Each c As String In New String() {"Ngày tháng", "Số gọi", "Giờ bắt đầu", "Giờ kết thúc", "Thời gian", "Thành tiền"}
            lv.Columns.Add(c)
        Next
        mCol.ShowToListView(lv, False)
        For Each r As ListViewItem In lv.Items
            ' Take(6) keeps one cell per column. In a ListView the first subitem is the item's own
            ' text.
            Console.WriteLine(CType(r.Tag, BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai).ID & " | " & String.Join(" | ", r.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Take(6).Select(Function(s) s.Text)))
        Next
    End Sub

End Module
