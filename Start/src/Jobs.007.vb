''' <summary>
''' 007_ChiTietSoLuongVatTu1: stock-quantity lines over the goods of the catalogue.
''' </summary>
Partial Public Module Jobs

    <Job("J007.1", "Stock-quantity lines: J007.1 [sua <ID>], entry (or edit) frmChiTietSoLuongVatTu1; prints the lines")> _
    Public Sub J007_1(ByVal args() As String)
        ' The goods collection is built on the table name exposed by BLChiTietSoLuongVatTu1 and
        ' loaded in full, because both the edit dialog and the entry form receive it.
        Dim colHangHoa As New BLKVatTu60.BLColVatTu1(ChiTietSoLuongVatTu1.BLChiTietSoLuongVatTu1.TABLE_HANGHOA)
        colHangHoa.DBWork = DBWork
        colHangHoa.LoadAll()
        Dim col As New ChiTietSoLuongVatTu1.BLColChiTietSoLuongVatTu1
        col.DBWork = DBWork
        col.Title = "Chi tiết số lượng vật tư"
        ' "sua" needs an ID as the second argument. Show runs only if Load succeeds, and Save only
        ' if Show returns True. Any other arguments lead to entry.
        If args.Length > 1 AndAlso args(0).ToLower() = "sua" Then
            Dim obj As New ChiTietSoLuongVatTu1.BLChiTietSoLuongVatTu1
            obj.DBWork = DBWork
            obj.Title = col.Title
            obj.ID = CInt(args(1))
            If obj.Load() AndAlso obj.Show(colHangHoa, col.Title) Then Console.WriteLine("Saved: " & obj.Save())
        Else
            col.InputData(colHangHoa, col.Title)
        End If
        ' RemoveAll empties the in-memory list before LoadAll, so each stored line prints once and
        ' the printout reflects the database.
        col.RemoveAll()
        col.LoadAll()
        For Each o As ChiTietSoLuongVatTu1.BLChiTietSoLuongVatTu1 In col
            Console.WriteLine("{0}" & vbTab & "{1:d}" & vbTab & "{2}" & vbTab & "{3}" & vbTab & "{4}", o.ID, o.NgayThang, o.HangHoa.Ma, o.SoLuong, o.GhiChu)
        Next
    End Sub

End Module
