''' <summary>
''' 018_BLDinhMucMonAn: the recipe lines of a dish of DMUC_CHHangHoaDichVu, chosen by its code; the
''' ingredients are the goods of the same table.
''' </summary>
Partial Public Module Jobs

    <Job("J018.1", "Recipe lines: J018.1 <dish code>, entry frmChiTietDinhMuc; prints the dish's lines")> _
    Public Sub J018_1(ByVal args() As String)
        Dim col As BLDinhMucMonAn.BLColDinhMucSanPham = Nothing, colHangHoa As BLKVatTu60.BLColVatTu1 = Nothing
        Dim monAn As BLKVatTu60.BLVatTu1 = J018_MonAn(args, col, colHangHoa)
        If monAn Is Nothing Then Return
        Dim colNhom As New BLKVatTu60.DMUC_CHNhomHang_Coll
        colNhom.DBWork = DBWork
        colNhom.LoadAll()
        col.InputData(monAn, colHangHoa, UserLogin, colNhom, col.Title & ": " & monAn.Ten)
        J018_In(col, monAn)
    End Sub

    <Job("J018.2", "Recipe line edit: J018.2 <dish code> [ingredient code], edit form frmDinhMucSanPham on the dish's (first) line; prints the dish's lines")> _
    Public Sub J018_2(ByVal args() As String)
        Dim col As BLDinhMucMonAn.BLColDinhMucSanPham = Nothing, colHangHoa As BLKVatTu60.BLColVatTu1 = Nothing
        Dim monAn As BLKVatTu60.BLVatTu1 = J018_MonAn(args, col, colHangHoa)
        If monAn Is Nothing Then Return
        col.LoadByParent(monAn.ID)
        Dim dong As BLDinhMucMonAn.BLDinhMucSanPham = Nothing
        For Each o As BLDinhMucMonAn.BLDinhMucSanPham In col
            If dong Is Nothing OrElse (args.Length > 1 AndAlso o.HangHoa.Ma = args(1)) Then dong = o
        Next
        If dong Is Nothing Then
            Console.WriteLine("No recipe line for " & monAn.Ma)
            Return
        End If
        Dim frm As New BLDinhMucMonAn.frmDinhMucSanPham
        frm.Text = col.Title & ": " & monAn.Ten
        frm.mObject = dong
        frm.Col = col
        frm.ColHangHoa = colHangHoa
        frm.ObjectParent = monAn
        frm.UserLogin = UserLogin
        colHangHoa.ShowToComboBox(frm.cboHangHoa)
        dong.ShowObject(frm)
        If frm.ShowDialog() = DialogResult.OK Then Console.WriteLine("Saved: " & dong.Save())
        frm.Dispose()
        J018_In(col, monAn)
    End Sub

    ''' <summary>
    ''' The recipe list and the goods of DMUC_CHHangHoaDichVu on the program's connection, and the
    ''' dish among them whose code is args(0) (Nothing, with a message, when there is none).
    ''' </summary>
    Private Function J018_MonAn(ByVal args() As String, ByRef col As BLDinhMucMonAn.BLColDinhMucSanPham, ByRef colHangHoa As BLKVatTu60.BLColVatTu1) As BLKVatTu60.BLVatTu1
        colHangHoa = New BLKVatTu60.BLColVatTu1(BLDinhMucMonAn.BLDinhMucSanPham.TABLE_HANGHOA)
        colHangHoa.DBWork = DBWork
        colHangHoa.LoadAll()
        col = New BLDinhMucMonAn.BLColDinhMucSanPham
        col.DBWork = DBWork
        col.Title = "Định mức món ăn"
        If args.Length > 0 Then J018_MonAn = colHangHoa.Find(args(0))
        If J018_MonAn Is Nothing Then Console.WriteLine("J018.x <dish code>: no such dish in " & BLDinhMucMonAn.BLDinhMucSanPham.TABLE_HANGHOA)
    End Function

    ''' <summary>
    ''' Prints the dish's lines as stored: col is emptied and loaded again first.
    ''' </summary>
    Private Sub J018_In(ByVal col As BLDinhMucMonAn.BLColDinhMucSanPham, ByVal monAn As BLKVatTu60.BLVatTu1)
        col.RemoveAll()
        col.LoadByParent(monAn.ID)
        For Each o As BLDinhMucMonAn.BLDinhMucSanPham In col
            Console.WriteLine("{0}" & vbTab & "{1}" & vbTab & "{2}" & vbTab & "{3}" & vbTab & "{4}" & vbTab & "{5}", o.HangHoa.Ma, o.HangHoa.Ten, o.SoLuong, o.DonGia, o.ThanhTien, o.GhiChu)
        Next
    End Sub

End Module
