Partial Public Module Jobs

    <Job("J017.1", "Goods/service lines: J017.1 <table> <parent ID> [new | <line ID>] lists the lines of that table and parent with their total (goods of DMUC_CHHangHoaDichVu); new: enters lines in frmGiaoDichSLGiaVatTu1; a line ID: edits that line")> _
    Public Sub J017_1(ByVal args() As String)
        ' args(0) names the line table and args(1) is the owner's ID. The ID is parsed first, so a
        ' bad ID fails before anything loads.
        Dim nParent As Integer = CInt(args(1))
        ' The goods list and TableNameHangHoa both use DMUC_CHHangHoaDichVu, so the dialog picks
        ' from the same goods the lines refer to.
        Dim mHangHoa As New BLKVatTu60.BLColVatTu1("DMUC_CHHangHoaDichVu")
        mHangHoa.DBWork = DBWork
        mHangHoa.LoadAll()
        ' The collection is built on the table given as args(0), so one job serves any table of
        ' this line type.
        Dim mCol As New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1(args(0))
        mCol.DBWork = DBWork
        mCol.Title = "Hàng hoá, dịch vụ"
        mCol.TableNameHangHoa = "DMUC_CHHangHoaDichVu"
        If args.Length > 2 AndAlso args(2).ToLower() = "new" Then
            Console.WriteLine("OK: " & mCol.InputData(mHangHoa, mCol.Title, True))
            ' The owner hands its ID to its lines and saves them, as the stay's own Save does.
            For Each mLine As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 In mCol
                mLine.Parent = nParent
                mLine.Save()
            Next
        ElseIf args.Length > 2 Then
            ' An edit loads every line of the parent and matches by ID. A line ID under another
            ' parent opens nothing, and CInt(args(2)) is parsed again for each line.
            mCol.LoadByParent(nParent)
            For Each mLine As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 In mCol
                If mLine.ID = CInt(args(2)) AndAlso mLine.Show(mHangHoa, mCol.Title) Then Console.WriteLine("Saved: " & mLine.Save())
            Next
        End If
        ' A second collection on the same table lists what is stored. Its goods table is set again
        ' before LoadByParent.
        mCol = New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1(args(0))
        mCol.DBWork = DBWork
        mCol.TableNameHangHoa = "DMUC_CHHangHoaDichVu"
        mCol.LoadByParent(nParent)
        Dim lv As New ListView
        For Each c As String In New String() {"Ngày tháng", "Hàng hoá", "Số lượng", "Đơn giá", "Thành tiền", "Tổng số tiền"}
            lv.Columns.Add(c)
        Next
        mCol.ShowToListView(lv)
        For Each r As ListViewItem In lv.Items
            Console.WriteLine(CType(r.Tag, BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1).ID & " | " & String.Join(" | ", r.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Take(6).Select(Function(s) s.Text)))
        Next
        ' TinhTongSoTien is printed after the list and gives the total of the reloaded lines.
        Console.WriteLine("Total: " & mCol.TinhTongSoTien())
    End Sub

End Module
