Partial Public Module Jobs

    <Job("J025.1", "Guest transactions: J025.1 [new <customer code> <transaction code> | <transaction ID> [delete]] lists the transactions, or one, with papers, rooms, bills, services and totals")> _
    Public Sub J025_1(ByVal args() As String)
        ' mCol holds what gets printed at the end: the one loaded transaction, or every
        ' transaction when nothing was added to it.
        Dim mCol As New BLFOGiaoDichKhach.BFOColGiaoDichKhach
        mCol.DBWork = DBWork
        Dim mObj As New BLFOGiaoDichKhach.BFOGiaoDichKhach
        mObj.DBWork = DBWork
        ' The customer object needs its own connection, because LoadByMa below loads it separately
        ' from the transaction.
        mObj.KhachHang.DBWork = DBWork
        ' "new" needs both codes, so three arguments in all: "new K01 GD01" loads customer K01 by
        ' its code and saves transaction GD01, stamped with the current time and the logged-in
        ' user.
        If args.Length > 2 AndAlso args(0).ToLower() = "new" Then
            mObj.KhachHang.Ma = args(1)
            mObj.KhachHang.LoadByMa()
            mObj.Ma = args(2)
            mObj.NgayThang = Date.Now
            mObj.TGTN = Date.Now
            mObj.NguoiDung = UserLogin
            Console.WriteLine("Saved: " & mObj.Save() & " ID " & mObj.ID)
        ElseIf args.Length > 0 Then
            mObj.ID = CInt(args(0))
            mObj.Load()
            ' A deleted transaction is not added to mCol, so the listing that follows shows every
            ' remaining transaction instead.
            If args.Length > 1 AndAlso args(1).ToLower() = "delete" Then
                Console.WriteLine("Deleted: " & mObj.Delete())
            Else
                mCol.Add(mObj)
            End If
        End If
        ' mCol is empty after a new save, after a delete, or when no argument is given, so in
        ' those cases every transaction is listed.
        If mCol.Count = 0 Then mCol.LoadAll()
        InGiaoDichKhach(mCol)
    End Sub

    <Job("J025.2", "Guest transaction dialog: J025.2 [<transaction ID> [end]] enters new transactions in frmGiaoDichKhach (customer, papers, rooms, restaurant bills, services) and saves them; an ID: edits it; end: checks it out")> _
    Public Sub J025_2(ByVal args() As String)
        ' The restaurant, goods, room, paper-kind and customer-kind catalogues are all loaded
        ' before any dialog, because the entry, edit and check-out dialogs each take all of them.
        Dim mColNhaHang As New GiaoDichNhaHang.BFOColNhaHang
        mColNhaHang.DBWork = DBWork
        mColNhaHang.LoadAll()
        Dim mColHangHoa As New BLKVatTu60.BLColVatTu1("DMUC_CHHangHoaDichVu")
        mColHangHoa.DBWork = DBWork
        mColHangHoa.LoadAll()
        Dim mColPhong As New BLFOPhong05.BFOColPhong
        mColPhong.DBWork = DBWork
        mColPhong.LoadAll()
        Dim mLoaiGiayTo As New BLData60.BLColIndex("DMUC_CHPhanLoaiGiayTo")
        mLoaiGiayTo.DBWork = DBWork
        mLoaiGiayTo.LoadAll()
        Dim mLoaiKhach As New BLData60.BLColIndex("DMUC_CHPhanLoaiKhachHang")
        mLoaiKhach.DBWork = DBWork
        mLoaiKhach.LoadAll()
        Dim mCol As New BLFOGiaoDichKhach.BFOColGiaoDichKhach
        mCol.DBWork = DBWork
        mCol.Title = "Giao dịch khách"
        If args.Length = 0 Then
            ' The goods catalogue fills two parameters of the dialog; the guest transaction's
            ' dialog is given the same list for both.
            Console.WriteLine("OK: " & mCol.InputData(mColNhaHang, mColHangHoa, mColHangHoa, mColPhong, mLoaiGiayTo, mLoaiKhach, Nothing, mCol.Title, True))
        Else
            Dim mObj As New BLFOGiaoDichKhach.BFOGiaoDichKhach
            mObj.DBWork = DBWork
            mObj.Title = mCol.Title
            mObj.ID = CInt(args(0))
            mObj.Load()
            ' The save runs only if both calls return True; AndAlso skips KetThucGiaoDich when the
            ' check-out dialog is cancelled, and the printed FlagType shows the state the save
            ' left.
            If args.Length > 1 AndAlso args(1).ToLower() = "end" Then
                ' Check-out: on OK the rooms are released and the transaction is closed, then saved.
                If mObj.EndSession(mColNhaHang, mColHangHoa, mColHangHoa, mColPhong, mLoaiGiayTo, mLoaiKhach, Nothing, "Kết thúc giao dịch") AndAlso mObj.KetThucGiaoDich() Then
                    Console.WriteLine("Saved: " & mObj.Save() & "; " & mObj.FlagType.ToString())
                End If
            ElseIf mObj.Show(mColNhaHang, mColHangHoa, mColHangHoa, mColPhong, mLoaiGiayTo, mLoaiKhach, Nothing, mObj.Title) Then
                Console.WriteLine("Saved: " & mObj.Save())
            End If
            ' The transaction is added whether or not anything was saved, so the printout below
            ' shows it in every case.
            mCol.Add(mObj)
        End If
        InGiaoDichKhach(mCol)
    End Sub

    <Job("J025.3", "Guest invoice: J025.3 <transaction ID> [report layout file] shows the invoice of the transaction in the print preview")> _
    Public Sub J025_3(ByVal args() As String)
        Dim mObj As New BLFOGiaoDichKhach.BFOGiaoDichKhach
        mObj.DBWork = DBWork
        ' The transaction ID is the one required argument, and the record is loaded before the
        ' layout is chosen and printed.
        mObj.ID = CInt(args(0))
        mObj.Load()
        ' A layout path given as the second argument wins; otherwise the shipped
        ' reports\GiaoDichKhach.rpt beside the program is used.
        mObj.ReportFileName = If(args.Length > 1, args(1), ShippedReport("GiaoDichKhach.rpt"))
        mObj.Print()
    End Sub

    ''' <summary>
    ''' Prints the transactions: ID, code, date, customer, rooms, papers, then the room, restaurant and
    ''' other-service sums and the total, as the transaction computes them from its lines.
    ''' </summary>
    Private Sub InGiaoDichKhach(ByVal mCol As BLFOGiaoDichKhach.BFOColGiaoDichKhach)
        For Each mObj As BLFOGiaoDichKhach.BFOGiaoDichKhach In mCol
            ' Each transaction computes its sums just before its line is built, so the sum fields
            ' read on the next line are current for it.
            mObj.TinhTongSoTien()
            Console.WriteLine(mObj.ID & " | " & mObj.Ma & " | " & mObj.NgayThang & " | " & mObj.KhachHang.Ten & " | " & mObj.ChiTietPhong.DanhSachPhong & " | " & mObj.ChiTietGiayTo.Count & " | " & mObj.TSTienPhong & " | " & mObj.TSTienNhaHang & " | " & mObj.TSTienKhac & " | " & mObj.TongSoTien)
        Next
    End Sub

End Module
