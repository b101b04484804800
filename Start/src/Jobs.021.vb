''' <summary>
''' 021_BLFOGiaoDichVatTu1, minibar and other-services charges of in-house guests: the lists of
''' charges and the charge dialog with its goods lines and folio posting. The charges are kept in
''' DATA_FOGiaoDichVatTu1 (see database/021_BLFOGiaoDichVatTu1.sql).
''' </summary>
Partial Public Module Jobs

    <Job("J021.1", "Charges: J021.1 stay <stay ID> | so|likeso <number> | ngay|free|charge <from> <to> | all, [luu|xoa]: lists the charges (BFOColGiaoDichVatTu1) with their lines and total; luu saves them again, xoa deletes them")> _
    Public Sub J021_1(ByVal args() As String)
        ' Each caller gets a fresh collection on the charge table, with title and user already
        ' set.
        Dim mCol As BLFOGiaoDichVatTu1.BFOColGiaoDichVatTu1 = J021_Col()
        ' An unknown keyword loads nothing. The print still runs and shows only the total.
        Select Case args(0).ToLower()
            Case "stay" : mCol.LoadByParent(CInt(args(1)))
            Case "so" : mCol.LoadBySo(args(1))
            Case "likeso" : mCol.LoadLikeSo(args(1))
            Case "ngay" : mCol.LoadByNgayThang(CDate(args(1)), CDate(args(2)))
            Case "free" : mCol.LoadByNgayThangANDFreeCharge(CDate(args(1)), CDate(args(2)))
            Case "charge" : mCol.LoadByNgayThangANDCharge(CDate(args(1)), CDate(args(2)))
            Case "all" : mCol.LoadAll()
        End Select
        J021_Print(mCol)
        ' Only the last argument counts. For example, "stay 12 xoa" deletes, but "all" alone has
        ' "all" last and neither saves nor deletes.
        Select Case args.Last().ToLower()
            ' Save and Delete act on the whole collection as loaded, so "ngay d1 d2 xoa" removes
            ' every charge in that range.
            Case "luu" : Console.WriteLine("Saved: " & mCol.Save())
            Case "xoa" : Console.WriteLine("Deleted: " & mCol.Delete())
        End Select
    End Sub

    <Job("J021.2", "Charge dialog: J021.2 minibar|other enters charges in frmGiaoDichVatTu1 (room number, guest, goods lines, discount, SC, VAT), saves them and posts them to the guest's folio")> _
    Public Sub J021_2(ByVal args() As String)
        Dim mColHangHoa As New BLKVatTu60.BLColVatTu1("DMUC_CHHangHoaDichVu")
        mColHangHoa.DBWork = DBWork
        mColHangHoa.LoadAll()
        Dim mCol As BLFOGiaoDichVatTu1.BFOColGiaoDichVatTu1 = J021_Col()
        ' Only "minibar", matched case-insensitively, selects MiniBarCharge. Any other word, not
        ' just "other", enters OtherCharge.
        If args(0).ToLower() = "minibar" Then
            ' 0 and Nothing are passed as they stand. The goods list is the same
            ' DMUC_CHHangHoaDichVu list loaded above.
            Console.WriteLine("OK: " & mCol.InputData(0, BLFOGiaoDichVatTu1.BFOGiaoDichVatTu1.TypeFlagParent.MiniBarCharge, mColHangHoa, Nothing, "Minibar"))
        Else
            Console.WriteLine("OK: " & mCol.InputData(0, BLFOGiaoDichVatTu1.BFOGiaoDichVatTu1.TypeFlagParent.OtherCharge, mColHangHoa, Nothing, "Other services"))
        End If
        ' The charges printed are those the dialog left in the collection.
        J021_Print(mCol)
    End Sub

    Private Function J021_Col() As BLFOGiaoDichVatTu1.BFOColGiaoDichVatTu1
        Dim mCol As New BLFOGiaoDichVatTu1.BFOColGiaoDichVatTu1("DATA_FOGiaoDichVatTu1")
        mCol.DBWork = DBWork
        mCol.Title = "Charges"
        mCol.NguoiDung = UserLogin
        Return mCol
    End Function

    Private Sub J021_Print(ByVal mCol As BLFOGiaoDichVatTu1.BFOColGiaoDichVatTu1)
        For Each mObj As BLFOGiaoDichVatTu1.BFOGiaoDichVatTu1 In mCol
            ' ColChiTiet.GenNoiDung puts the charge's goods lines on the same output line.
            Console.WriteLine("{0} | {1} | stay {2} | guest {3} | {4} | {5} | free {6} | {7}", mObj.ID, mObj.So, mObj.Parent, mObj.Guest.ID, mObj.ThanhTien, mObj.TongSoTien, mObj.FreeCharge, mObj.ColChiTiet.GenNoiDung())
        Next
        ' TongSoTien is the total over every charge in the collection.
        Console.WriteLine("Total " & mCol.TongSoTien())
    End Sub

End Module
