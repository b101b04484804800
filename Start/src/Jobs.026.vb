Partial Public Module Jobs

    <Job("J026.1", "Room stays: J026.1 <guest transaction ID> [add <room number> <arrival> <departure> <price> | delete <stay ID>] lists the stays with their rent")> _
    Public Sub J026_1(ByVal args() As String)
        ' args(0) is always the parent guest transaction: a new stay is attached to it, and the
        ' listing at the end is filtered by it.
        Dim nParent As Integer = CInt(args(0))
        ' "add" needs all five following values, six arguments in all, for example "5 add 101
        ' <arrival> <departure> 500000".
        If args.Length > 5 AndAlso args(1).ToLower() = "add" Then
            Dim mObj As New BLFOGiaoDichPhong.BFOGiaoDichPhong
            mObj.DBWork = DBWork
            mObj.Parent = nParent
            Dim mColPhong As New BLFOPhong05.BFOColPhong
            mColPhong.DBWork = DBWork
            mColPhong.LoadAll()
            ' The room is looked up by its number among all rooms, and the result of
            ' TimPhongTheoSo is assigned as it is.
            mObj.Phong = mColPhong.TimPhongTheoSo(args(2))
            mObj.NgayThang = Date.Now
            mObj.TGTN = Date.Now
            ' CDate and CDbl read the arrival, departure and price in the current culture's date
            ' and number formats.
            mObj.NgayDat = CDate(args(3))
            mObj.NgayTra = CDate(args(4))
            mObj.DonGia = CDbl(args(5))
            ' The rent depends on the arrival, departure and price set above, so those must be set
            ' first; the stay's total then starts equal to that rent.
            mObj.ThanhTien = mObj.TinhTienPhong()
            mObj.TongSoTien = mObj.ThanhTien
            mObj.NguoiDung = UserLogin
            Console.WriteLine("Saved: " & mObj.Save() & " ID " & mObj.ID)
        ElseIf args.Length > 2 AndAlso args(1).ToLower() = "delete" Then
            Dim mObj As New BLFOGiaoDichPhong.BFOGiaoDichPhong
            mObj.DBWork = DBWork
            mObj.ID = CInt(args(2))
            mObj.Load()
            Console.WriteLine("Deleted: " & mObj.Delete())
        End If
        Dim mCol As New BLFOGiaoDichPhong.BFOColGiaoDichPhong
        mCol.DBWork = DBWork
        ' The listing is reloaded by parent after any add or delete, so it includes their effect.
        mCol.LoadByParent(nParent)
        InGiaoDichPhong(mCol)
    End Sub

    <Job("J026.2", "Room-stay dialog: J026.2 [<stay ID>] enters new stays in frmGiaoDichPhong (room, rent, minibar, other services) and saves them; a stay ID: shows/edits that stay")> _
    Public Sub J026_2(ByVal args() As String)
        Dim mColPhong As New BLFOPhong05.BFOColPhong
        mColPhong.DBWork = DBWork
        mColPhong.LoadAll()
        Dim mColHangHoa As New BLKVatTu60.BLColVatTu1("DMUC_CHHangHoaDichVu")
        mColHangHoa.DBWork = DBWork
        mColHangHoa.LoadAll()
        Dim mCol As New BLFOGiaoDichPhong.BFOColGiaoDichPhong
        mCol.DBWork = DBWork
        mCol.Title = "Giao dịch phòng"
        ' With a stay ID that stay is edited and added to the list whether saved or not; with no
        ' argument the entry dialog opens.
        If args.Length > 0 Then
            Dim mObj As New BLFOGiaoDichPhong.BFOGiaoDichPhong
            mObj.DBWork = DBWork
            mObj.Title = mCol.Title
            mObj.ID = CInt(args(0))
            mObj.Load()
            ' As in the guest dialog, the goods catalogue fills two parameters of the stay's Show.
            If mObj.Show(mColPhong, mColHangHoa, mColHangHoa, Nothing, mObj.Title) Then Console.WriteLine("Saved: " & mObj.Save())
            mCol.Add(mObj)
        Else
            Console.WriteLine("OK: " & mCol.InputData(mColPhong, mColHangHoa, mColHangHoa, Nothing, mCol.Title, True))
        End If
        InGiaoDichPhong(mCol)
    End Sub

    ''' <summary>
    ''' Prints the stays: ID, room, arrival, departure, days, total, minibar and other-service lines.
    ''' </summary>
    Private Sub InGiaoDichPhong(ByVal mCol As BLFOGiaoDichPhong.BFOColGiaoDichPhong)
        For Each mObj As BLFOGiaoDichPhong.BFOGiaoDichPhong In mCol
            Console.WriteLine(mObj.ID & " | " & mObj.Phong.So & " | " & mObj.NgayDat & " | " & mObj.NgayTra & " | " & mObj.SoNgayThue & " | " & mObj.TongSoTien & " | " & mObj.CacGiaoDichMiniBar.Count & " | " & mObj.CacGiaoDichHHDVKhac.Count)
        Next
        ' The footer line uses the collection's own room list and the rent the collection totals
        ' over its stays.
        Console.WriteLine("Rooms: " & mCol.DanhSachPhong & "; rent: " & mCol.TinhTienPhong())
    End Sub

End Module
