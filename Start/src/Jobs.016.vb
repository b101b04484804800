Partial Public Module Jobs

    <Job("J016.1", "Papers of a guest: J016.1 <guest ID> [new | <paper number>] lists the papers; new: enters papers in frmThongTinGiayTo; a paper number: edits that paper")> _
    Public Sub J016_1(ByVal args() As String)
        Dim nGuest As Integer = CInt(args(0))
        ' The classification list is loaded once and passed both to the entry dialog and to the
        ' edit dialog.
        Dim mLoai As New BLData60.BLColIndex("DMUC_CHPhanLoaiGiayTo")
        mLoai.DBWork = DBWork
        mLoai.LoadAll()
        Dim mCol As New ThongTinGiayTo.BLColThongTinGiayTo
        mCol.DBWork = DBWork
        mCol.Title = "Quản lý giấy tờ"
        If args.Length > 1 AndAlso args(1).ToLower() = "new" Then
            ' The empty string and True are handed to InputData as they stand. Every paper entered
            ' is then given the guest's ID and saved.
            Console.WriteLine("OK: " & mCol.InputData(mLoai, "", mCol.Title, True))
            ' The guest hands its ID to its papers and saves them, as the guest's own Save does.
            For Each mGiayTo As ThongTinGiayTo.BLThongTinGiayTo In mCol
                mGiayTo.Parent = nGuest
                mGiayTo.Save()
            Next
        ElseIf args.Length > 1 Then
            Dim mGiayTo As New ThongTinGiayTo.BLThongTinGiayTo
            mGiayTo.DBWork = DBWork
            mGiayTo.Title = mCol.Title
            ' In edit mode the paper is found by its number (So), not by its ID. So must be set
            ' before LoadBySo.
            mGiayTo.So = args(1)
            mGiayTo.LoadBySo()
            ' AndAlso short-circuits, so the dialog opens only when the load left a nonzero ID. A
            ' number that matches nothing prints nothing.
            If mGiayTo.ID <> 0 AndAlso mGiayTo.Show(mLoai, "", mCol.Title) Then Console.WriteLine("Saved: " & mGiayTo.Save())
        End If
        ' The list is reloaded from storage by guest ID, so it shows the saves above and not the
        ' dialog's own collection.
        mCol = New ThongTinGiayTo.BLColThongTinGiayTo
        mCol.DBWork = DBWork
        mCol.LoadByParent(nGuest)
        Dim lv As New ListView
        For Each c As String In New String() {"Tên", "Số", "Ngày tháng", "Nơi cấp"}
            lv.Columns.Add(c)
        Next
        mCol.ShowToListView(lv)
        For Each r As ListViewItem In lv.Items
            Dim mGiayTo As ThongTinGiayTo.BLThongTinGiayTo = r.Tag
            ' PhanLoai is cast to TypePhanLoaiGiayTo so that the enum name prints rather than a
            ' number. Take(4) matches the four columns.
            Console.WriteLine(mGiayTo.ID & " | " & CType(mGiayTo.PhanLoai, ThongTinGiayTo.BLThongTinGiayTo.TypePhanLoaiGiayTo).ToString() & " | " & String.Join(" | ", r.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Take(4).Select(Function(s) s.Text)))
        Next
    End Sub

End Module
