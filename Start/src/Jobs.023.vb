''' <summary>
''' 023_LaundryDry, housekeeping: the laundry price list and laundry charges of in-house guests,
''' room blocks (out of order / out of service), the daily room-status sheet, the supervisor check
''' list and the lost and found register. Every command works on the program's connection as the
''' start's user.
''' </summary>
Partial Public Module Jobs

    <Job("J023.1", "Laundry price list: J023.1 enters garments in frmDMUC_HSKPQuanAoGiatLa and lists them; J023.1 <ID> [xoa] edits (or deletes) one")> _
    Public Sub J023_1(ByVal args() As String)
        ' The price list is loaded at the start. On the dialog path, the same collection that was
        ' passed to InputData is the one printed afterwards.
        Dim col As LaundryDry.BHSKPColQuanAoGiatLa = J023_HangHoa()
        If args.Length = 0 Then
            col.InputData("Laundry price list", True, UserLogin)
        Else
            Dim g As New LaundryDry.BHSKPQuanAoGiatLa
            g.DBWork = DBWork
            g.ID = CInt(args(0))
            g.Load()
            ' AndAlso ensures args(1) is only read when it exists. The word is compared in lower
            ' case, so "XOA" also deletes.
            If args.Length > 1 AndAlso args(1).ToLower() = "xoa" Then
                Console.WriteLine("Deleted: " & g.Delete())
            ElseIf g.Show("Laundry price list", UserLogin) Then
                Console.WriteLine("Saved: " & g.Save())
            End If
            ' The list is reloaded after an edit or delete, so the printout reflects the change.
            col = J023_HangHoa()
        End If
        For Each g As LaundryDry.BHSKPQuanAoGiatLa In col
            Console.WriteLine("{0} | {1} | {2} | {3} | {4} | {5}", g.ID, g.Ma, g.Ten, g.LaundryUSD, g.DryCleaningUSD, g.PressingOnlyUSD)
        Next
    End Sub

    <Job("J023.2", "Laundry charge: J023.2 <stay ID> enters vouchers for the stay in frmGiaoDichQAGL (lines, folio posting); J023.2 <stay ID> <voucher ID> edits one")> _
    Public Sub J023_2(ByVal args() As String)
        Dim stay As New BFOInHouseRoom05.BFOInHouseMini
        stay.DBWork = DBWork
        stay.ID = CInt(args(0))
        ' The stay is loaded in its light form and handed to each voucher dialog.
        stay.Load()
        Dim col As New LaundryDry.BFOColGiaoDichQAGL
        col.DBWork = DBWork
        col.NguoiDung = UserLogin
        col.Title = "Laundry"
        If args.Length > 1 Then
            ' Vouchers are loaded by number, using the number of the given voucher ID. The ID test
            ' that follows then picks that voucher out of the loaded set.
            col.LoadBySo(J023_So(CInt(args(1))))
            For Each v As LaundryDry.BFOGiaoDichQAGL In col
                ' AndAlso means the dialog opens only for the voucher with the matching ID, and
                ' that voucher is saved only when the dialog is accepted.
                If v.ID = CInt(args(1)) AndAlso v.Show(J023_HangHoa(), stay, "Laundry") Then Console.WriteLine("Saved: " & v.Save())
            Next
        Else
            col.InputData(J023_HangHoa(), stay, "Laundry", True, True, True, True, 0, False, False)
        End If
        ' Both paths end by printing the collection and its total.
        J023_Print(col)
    End Sub

    <Job("J023.3", "Laundry lists: J023.3 stay <ID> | so <no> | likeso <text> | ngay|mien|thu <from> <to>; J023.3 chuyen <voucher ID> <stay ID> moves a voucher to another stay")> _
    Public Sub J023_3(ByVal args() As String)
        Dim col As New LaundryDry.BFOColGiaoDichQAGL
        col.DBWork = DBWork
        ' A first argument is required. A word not listed in the cases loads nothing, so only the
        ' total is printed.
        Select Case args(0).ToLower()
            Case "chuyen"
                ' RoutingFromFO moves the voucher to the target stay under the run's user. That
                ' stay's vouchers are then loaded so the move can be seen in the listing.
                Console.WriteLine("Moved: " & LaundryDry.BFOGiaoDichQAGL.RoutingFromFO(DBWork, CInt(args(1)), CInt(args(2)), UserLogin.ID))
                col.LoadByParent(CInt(args(2)))
            Case "stay" : col.LoadByParent(CInt(args(1)))
            Case "so" : col.LoadBySo(args(1))
            Case "likeso" : col.LoadLikeSo(args(1))
            Case "ngay" : col.LoadByNgayThang(CDate(args(1)), CDate(args(2)))
            Case "mien" : col.LoadByNgayThangANDFreeCharge(CDate(args(1)), CDate(args(2)))
            Case "thu" : col.LoadByNgayThangANDCharge(CDate(args(1)), CDate(args(2)))
        End Select
        J023_Print(col)
        ' The free-of-charge count runs for any form other than the move that has three or more
        ' arguments, and it reads args(1) and args(2) as dates, e.g. "thu <from> <to>".
        If args.Length > 2 AndAlso args(0).ToLower() <> "chuyen" Then
            Console.WriteLine("Free of charge: " & LaundryDry.BFOColGiaoDichQAGL.CountFreeChargeByDate(DBWork, CDate(args(1)), CDate(args(2))))
        End If
    End Sub

    <Job("J023.4", "Laundry voucher print: J023.4 <voucher ID> [report.rpt] opens the voucher in frmGiaoDichQAGL, whose Print button previews it")> _
    Public Sub J023_4(ByVal args() As String)
        Dim col As New LaundryDry.BFOColGiaoDichQAGL
        col.DBWork = DBWork
        ' The voucher is found the same way as in J023_2: load by its number, then keep only the
        ' matching ID.
        col.LoadBySo(J023_So(CInt(args(0))))
        For Each v As LaundryDry.BFOGiaoDichQAGL In col
            If v.ID <> CInt(args(0)) Then Continue For
            Dim stay As New BFOInHouseRoom05.BFOInHouseMini
            stay.DBWork = DBWork
            ' Parent is the stay the voucher belongs to, loaded so the dialog can show it.
            stay.ID = v.Parent
            stay.Load()
            ' A second argument replaces the report file. Otherwise the name is passed through
            ' ShippedReport.
            v.ReportFileName = If(args.Length > 1, args(1), ShippedReport("GiaoDichQuanAoGiatLa.rpt"))
            ' Show's result is ignored and nothing is saved; the form is opened only so it can be
            ' printed from.
            v.Show(J023_HangHoa(), stay, "Laundry")
        Next
    End Sub

    <Job("J023.5", "Room blocks: J023.5 blocks rooms in frmBlockRooms; J023.5 <ID> [mo] edits (unblocks) one; J023.5 dem <date> releases the blocks ending before that night audit; lists the day's blocks")> _
    Public Sub J023_5(ByVal args() As String)
        Dim colPhong As New BLFOPhong05.BFOColPhong
        colPhong.DBWork = DBWork
        ' The rooms and the status catalogue are loaded up front because every block dialog takes
        ' both.
        colPhong.LoadAll()
        Dim colTinhTrang As New BLData60.BLColIndex("DMUC_CHTinhTrang")
        colTinhTrang.DBWork = DBWork
        colTinhTrang.LoadAll()
        ' The date defaults to today. The release form replaces it, so the out-of-order and
        ' out-of-service counts at the end are for the date given.
        Dim d As Date = Date.Today
        If args.Length = 0 Then
            Dim col As New LaundryDry.BHSKColBlockRooms
            col.DBWork = DBWork
            col.InputData(colPhong, colTinhTrang, "Block rooms", True, UserLogin)
        ElseIf args(0).ToLower() = "dem" Then
            d = CDate(args(1))
            Console.WriteLine("Released: " & LaundryDry.BHSKColBlockRooms.UnblockBeforeNightAuditor(DBWork, d, UserLogin))
        Else
            Dim b As New LaundryDry.BHSKBlockRooms
            b.DBWork = DBWork
            b.ID = CInt(args(0))
            b.Load()
            ' Any second argument, not only "mo", opens the unblock dialog instead of the block
            ' dialog.
            If args.Length > 1 Then b.ShowUnBlock(colPhong, colTinhTrang, "Unblock", UserLogin) Else b.Show(colPhong, colTinhTrang, "Block rooms", UserLogin)
        End If
        Dim blocks As New LaundryDry.BHSKColBlockRooms
        blocks.DBWork = DBWork
        ' Only blocks whose status is Block are listed, whichever form ran above.
        blocks.LoadByStatus(LaundryDry.BHSKBlockRooms.TypeStatus.Block)
        For Each b As LaundryDry.BHSKBlockRooms In blocks
            Console.WriteLine("{0} | {1} | {2:yyyy-MM-dd} | {3:yyyy-MM-dd} | {4}", b.ID, b.Room.So, b.DateFrom, b.DateTo, b.TinhTrang.ID)
        Next
        Console.WriteLine("OOO {0} | OOS {1}", LaundryDry.BHSKBlockRooms.GetOOOs(DBWork, d), LaundryDry.BHSKBlockRooms.GetOOSs(DBWork, d))
    End Sub

    <Job("J023.6", "Room-status sheet: J023.6 opens frmHSKColRoomStatus for the rooms")> _
    Public Sub J023_6(ByVal args() As String)
        Dim col As New LaundryDry.BHSKColRoomStatus
        col.DBWork = DBWork
        col.NguoiDung = UserLogin
        ' The sheet covers the rooms returned by J023_Phong.
        col.InputData(J023_Phong(), True, "Room status", True)
    End Sub

    <Job("J023.7", "Supervisor check list: J023.7 opens frmSupervisorCheckList for the rooms; J023.7 dem prints the last night-audit dates")> _
    Public Sub J023_7(ByVal args() As String)
        ' Any argument at all, not only "dem", takes the dates path and returns without opening
        ' the form.
        If args.Length > 0 Then
            Dim d1, d2 As Date
            ' d1 and d2 are passed to the two calls to be filled.
            LaundryDry.BHSKSupervisorCheckList.LastestNightAuditor(d1, DBWork)
            LaundryDry.BHSKSupervisorCheckList.LastestNightCharge(d2, DBWork)
            Console.WriteLine("Night audit {0:yyyy-MM-dd} | Night charge {1:yyyy-MM-dd}", d1, d2)
            Return
        End If
        Dim opt As New SyviVex.BLColHotelOptions
        opt.DBWork = DBWork
        opt.LoadAll()
        Dim col As New LaundryDry.BHSKColSupervisorCheckList
        col.DBWork = DBWork
        ' The hotel options are loaded and handed to the check-list form.
        col.InputData(J023_Phong(), opt, "Supervisor check list", True, UserLogin)
    End Sub

    <Job("J023.8", "Lost & found: J023.8 them <code> <description> <location> [<finder>] records an item; J023.8 <ID> tra <claimant> returns it; J023.8 <ID> xoa deletes it")> _
    Public Sub J023_8(ByVal args() As String)
        Dim o As New LaundryDry.BHSKPLostFound
        o.DBWork = DBWork
        o.NguoiDung = UserLogin
        ' A first argument is required. "them" records a new item; anything else is read as the ID
        ' of an existing one.
        If args(0).ToLower() = "them" Then
            o.NgayThang = Date.Now
            o.Code = args(1)
            o.Description = args(2)
            o.Location = args(3)
            If args.Length > 4 Then o.FounderName = args(4)
        Else
            o.ID = CInt(args(0))
            o.Load()
            ' A second argument is required on this path. "xoa" deletes and returns before Save;
            ' any other word is treated as a return, with the claimant taken from args(2).
            If args(1).ToLower() = "xoa" Then
                Console.WriteLine("Deleted: " & o.Delete())
                Return
            End If
            o.ClaimantName = args(2)
            o.ReturnedDate = Date.Now
            o.NguoiDung2 = UserLogin
            ' Setting the status to Deactive together with the claimant, return date and second
            ' user is how a returned item is recorded.
            o.Status = LaundryDry.BHSKPLostFound.TypeStatus.Deactive
        End If
        Console.WriteLine("Saved: " & o.Save())
        ' Reloading after Save makes the printout show the stored row, including the ID that Save
        ' assigned to a new item.
        o.Load()
        Console.WriteLine("{0} | {1} | {2} | {3} | {4} | {5}", o.ID, o.Code, o.Description, o.Location, o.ClaimantName, o.Status)
    End Sub

    ''' <summary>The laundry price list.</summary>
    Private Function J023_HangHoa() As LaundryDry.BHSKPColQuanAoGiatLa
        ' Each call builds a freshly loaded list, and callers call this repeatedly, so each dialog
        ' gets current prices.
        Dim col As New LaundryDry.BHSKPColQuanAoGiatLa
        col.DBWork = DBWork
        col.Title = "Laundry price list"
        col.LoadAll()
        Return col
    End Function

    ''' <summary>The real rooms (Parent 0).</summary>
    Private Function J023_Phong() As BLFOPhong05.BFOColPhongMini
        Dim col As New BLFOPhong05.BFOColPhongMini
        col.DBWork = DBWork
        col.LoadByParent(0)
        Return col
    End Function

    ''' <summary>
    ''' Looks up a voucher's number from its ID. Vouchers are loaded by number, so callers then
    ''' filter the result by ID.
    ''' </summary>
    Private Function J023_So(ByVal nID As Integer) As String
        Dim v As New LaundryDry.BFOGiaoDichQAGL
        v.DBWork = DBWork
        v.ID = nID
        v.Load()
        Return v.So
    End Function

    Private Sub J023_Print(ByVal col As LaundryDry.BFOColGiaoDichQAGL)
        For Each v As LaundryDry.BFOGiaoDichQAGL In col
            Console.WriteLine("{0} | {1} | {2} | {3} | {4} | {5} | lines {6}", v.ID, v.So, v.Parent, v.ThanhTien, v.TongSoTien, v.FreeCharge, v.ColChiTiet.Count)
        Next
        ' The total comes from the collection's own TongSoTien and is printed even when the
        ' collection is empty.
        Console.WriteLine("Total: " & col.TongSoTien())
    End Sub

End Module
