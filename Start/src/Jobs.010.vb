''' <summary>
''' 010_BLKVatTu60, the goods catalogues: the goods list (BLColVatTu1, grouped by
''' DMUC_CHNhomHang_Cls), the legacy material list (BLColVatTu, grouped by LorreVia.BLNhomHang) and
''' the material price list. "them" first runs the list's InputData (continuous entry, new rows
''' going into the group whose code follows); on the pick list "sua" then edits the row picked and
''' "xoa" deletes it.
''' </summary>
Partial Public Module Jobs

    <Job("J010.1", "Goods: J010.1 [them|sua|xoa] [group code], pick list (frmListview); entry and edit frmVatTu1; prints the item with its group and components")> _
    Public Sub J010_1(ByVal args() As String)
        Dim col As New BLKVatTu60.BLColVatTu1
        col.DBWork = DBWork
        col.Title = "Hàng hoá"
        col.LoadAll()
        Dim sLenh As String = If(args.Length > 0, args(0).ToLower(), "")
        ' An empty list forces entry even without "them", so the pick list has something to offer.
        If col.Count = 0 OrElse sLenh = "them" Then
            Dim nhom As New BLKVatTu60.DMUC_CHNhomHang_Cls
            nhom.DBWork = DBWork
            ' The group code is the second argument. The group is looked up by that code before
            ' entry, and new rows go into it.
            nhom.Ma = If(args.Length > 1, args(1), "")
            nhom.LoadByMa()
            col.InputData(0, nhom, col.Title)
        End If
        ' If nothing is picked, the job ends. "sua" saves only when the dialog returns True, and
        ' "xoa" prints the Delete result. In every case the picked item is then printed from its
        ' in-memory values.
        Dim oChon As BLKVatTu60.BLVatTu1 = col.ChoiseItemFromList(col.Title)
        If oChon Is Nothing Then Return
        If sLenh = "sua" AndAlso oChon.Show(oChon.NhomHang, col.Title) Then Console.WriteLine("Saved: " & oChon.Save())
        If sLenh = "xoa" Then Console.WriteLine("Deleted: " & oChon.Delete())
        ' Components are loaded explicitly before printing, and each one is listed indented under
        ' the item.
        oChon.LoadAllCacVatTuCauThanh()
        Console.WriteLine("{0}" & vbTab & "{1}" & vbTab & "{2}" & vbTab & "{3}" & vbTab & "{4}", oChon.ID, oChon.Ma, oChon.Ten, oChon.NhomHang.Ten, oChon.DonGia)
        For Each o As BLKVatTu60.BLVatTu1 In oChon.CacVatTuCauThanh
            Console.WriteLine("  {0}" & vbTab & "{1}" & vbTab & "{2}", o.ID, o.Ma, o.Ten)
        Next
    End Sub

    <Job("J010.2", "Materials (legacy): J010.2 [them] [group code], entry frmVatTu, pick list frmListview with add/edit/delete; prints the item picked")> _
    Public Sub J010_2(ByVal args() As String)
        Dim col As New BLKVatTu60.BLColVatTu
        col.DBWork = DBWork
        col.Title = "Vật tư"
        col.LoadAll()
        ' Entry runs on an empty list or with "them"; "sua" and "xoa" are not read here.
        If col.Count = 0 OrElse (args.Length > 0 AndAlso args(0).ToLower() = "them") Then
            Dim colNhom As New LorreVia.BLColNhomHang
            colNhom.DBWork = DBWork
            colNhom.LoadAll()
            ' The group starts as a new BLNhomHang. The loop swaps in the loaded group whose Ma
            ' equals the second argument, and if codes repeat, the last match wins.
            Dim nhom As New LorreVia.BLNhomHang
            For Each o As LorreVia.BLNhomHang In colNhom
                If args.Length > 1 AndAlso o.Ma = args(1) Then nhom = o
            Next
            col.InputData(nhom, col.Title)
        End If
        Dim oChon As BLKVatTu60.BLVatTu = col.ChoiseItemFromList(col.Title)
        If oChon Is Nothing Then Return
        Console.WriteLine("{0}" & vbTab & "{1}" & vbTab & "{2}" & vbTab & "{3}", oChon.ID, oChon.Ma, oChon.Ten, oChon.NhomHang.Ten)
    End Sub

    <Job("J010.3", "Material prices: J010.3 [them], entry frmDonGiaVatTu; prints the price list")> _
    Public Sub J010_3(ByVal args() As String)
        Dim col As New BLKVatTu60.BLColDonGiaVatTu
        col.DBWork = DBWork
        col.Title = "Đơn giá vật tư"
        col.LoadAll()
        ' After entry, the list is emptied and reloaded so the printout comes from the database.
        If col.Count = 0 OrElse (args.Length > 0 AndAlso args(0).ToLower() = "them") Then
            col.InputData(col.Title)
            col.RemoveAll()
            col.LoadAll()
        End If
        For Each o As BLKVatTu60.BLDonGiaVatTu In col
            ' Each line shows the material's code and name, the date in short form, the two price
            ' fields and the note.
            Console.WriteLine("{0}" & vbTab & "{1}" & vbTab & "{2:d}" & vbTab & "{3}" & vbTab & "{4}" & vbTab & "{5}", o.VatTu.Ma, o.VatTu.Ten, o.NgayThang, o.DonGiaNhap, o.DonGiaXuat, o.GhiChu)
        Next
    End Sub

End Module
