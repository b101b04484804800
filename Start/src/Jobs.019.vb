''' <summary>
''' 019_LorreVia, the base catalogues. Each command loads its catalogue on the program's connection
''' and opens it the way its collection offers it: the tree dialog for groups and accounts, the pick
''' list for the others. "them" first runs the collection's InputData (continuous entry); on a pick
''' list "sua" then edits the row picked (Show, Save) and "xoa" deletes it.
''' </summary>
Partial Public Module Jobs

    <Job("J019.1", "Product groups: J019.1 [them], tree dialog frmTreeList to list, add, edit, delete, pick (entry: frmNhomHang)")> _
    Public Sub J019_1(ByVal args() As String)
        J019_Cay(New LorreVia.BLColNhomHang, args)
    End Sub

    <Job("J019.2", "Chart of accounts: J019.2 [them], tree dialog as J019.1 (entry: frmHeThongTaiKhoan)")> _
    Public Sub J019_2(ByVal args() As String)
        J019_Cay(New LorreVia.BLColHeThongTaiKhoan, args)
    End Sub

    <Job("J019.3", "Product quality classes: J019.3 [them|sua|xoa], pick list (frmPhanLoaiSanPham); J019.3 cay [them], tree dialog as J019.1")> _
    Public Sub J019_3(ByVal args() As String)
        J019_DanhMuc(New LorreVia.BLColPhanLoaiSanPham, args)
    End Sub

    <Job("J019.4", "Material reserve times: J019.4 [them|sua|xoa], pick list (frmThoiGianDuTruVatTu); J019.4 cay [them], tree dialog as J019.1")> _
    Public Sub J019_4(ByVal args() As String)
        J019_DanhMuc(New LorreVia.BLColThoiGianDuTruVatTu, args)
    End Sub

    <Job("J019.5", "Customers: J019.5 [them|sua|xoa], pick list (frmKhachHang, address)")> _
    Public Sub J019_5(ByVal args() As String)
        Dim col As New LorreVia.BLColKhachHang
        col.TableNameDiaChi = J019_BangDiaChi
        J019_DanhMuc(col, args)
    End Sub

    <Job("J019.6", "Warehouses: J019.6 [them|sua|xoa], pick list (frmKhoHang, address)")> _
    Public Sub J019_6(ByVal args() As String)
        Dim col As New LorreVia.BLColKhoHang
        col.TableNameDiaChi = J019_BangDiaChi
        J019_DanhMuc(col, args)
    End Sub

    <Job("J019.7", "Stock in/out reasons: J019.7 [them|sua|xoa], pick list (frmLyDoXuatNhap)")> _
    Public Sub J019_7(ByVal args() As String)
        J019_DanhMuc(New LorreVia.BLColLyDoXuatNhap, args)
    End Sub

    <Job("J019.8", "Methods: J019.8 <thanhtoan|vanchuyen|xuathang|donggoi> [them|sua|xoa], pick list (frmPhuongThuc*)")> _
    Public Sub J019_8(ByVal args() As String)
        Dim col As Object
        Select Case If(args.Length > 0, args(0).ToLower(), "")
            Case "thanhtoan" : col = New LorreVia.BLColPhuongThucThanhToan
            Case "vanchuyen" : col = New LorreVia.BLColPhuongThucVanChuyen
            Case "xuathang" : col = New LorreVia.BLColPhuongThucXuatHang
            Case "donggoi" : col = New LorreVia.BLColPhuongThucDongGoi
            Case Else
                Console.WriteLine("J019.8 <thanhtoan|vanchuyen|xuathang|donggoi> [them|sua|xoa]")
                Return
        End Select
        J019_DanhMuc(col, args.Skip(1).ToArray())
    End Sub

    ''' <summary>
    ''' The address table of customers and warehouses (BLData60.BLDiaChi rows).
    ''' </summary>
    Private Const J019_BangDiaChi As String = "DMUC_CHDiaChi"

    ''' <summary>
    ''' A tree catalogue: loads it, enters new rows first when asked or when it is empty (the tree
    ''' shows the first top-level row only), then shows the tree dialog and prints the rows picked.
    ''' </summary>
    Private Sub J019_Cay(ByVal col As Object, ByVal args() As String)
        col.DBWork = DBWork
        col.LoadAll()
        If col.Count = 0 OrElse (args.Length > 0 AndAlso args(0).ToLower() = "them") Then col.InputData(col.Title)
        Dim colChon As Object = col.ShowAndChoiseFromTreeList(col.Title)
        If colChon Is Nothing Then Return
        For Each o As Object In colChon
            Console.WriteLine("{0}" & vbTab & "{1}" & vbTab & "{2}", o.ID, o.Ma, o.Ten)
        Next
    End Sub

    ''' <summary>
    ''' A listed catalogue: "them" enters rows and prints the list; otherwise the pick list opens and
    ''' the row picked is printed, then edited ("sua") or deleted ("xoa"). "cay" opens the tree
    ''' dialog of a tree catalogue instead (J019_Cay).
    ''' </summary>
    Private Sub J019_DanhMuc(ByVal col As Object, ByVal args() As String)
        Dim sLenh As String = If(args.Length > 0, args(0).ToLower(), "")
        If sLenh = "cay" Then
            J019_Cay(col, args.Skip(1).ToArray())
            Return
        End If
        col.DBWork = DBWork
        col.LoadAll()
        If sLenh = "them" Then
            col.InputData(col.Title)
            For Each o As Object In col
                Console.WriteLine("{0}" & vbTab & "{1}", o.ID, o.Ten)
            Next
            Return
        End If
        Dim oChon As Object = col.ChoiseItemInListview(col.Title)
        If oChon Is Nothing Then Return
        Console.WriteLine("{0}" & vbTab & "{1}", oChon.ID, oChon.Ten)
        If sLenh = "sua" AndAlso oChon.Show(col.Title) Then Console.WriteLine("Saved: " & oChon.Save())
        If sLenh = "xoa" Then Console.WriteLine("Deleted: " & oChon.Delete())
    End Sub

End Module
