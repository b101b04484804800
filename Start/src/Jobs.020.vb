''' <summary>
''' 020_QuaveTec, the guest folio: the lines of a bill with their totals, the line dialog, the bills
''' of a stay, the payments posted to the folio and the VAT invoices. Every command works on the
''' program's connection as the start's user.
''' </summary>
Partial Public Module Jobs

    <Job("J020.1", "Folio lines: J020.1 bill|stay|ma|likema <value> or ngay <from> <to>, [xoa]: lists the lines (BFOColFolio) with totals, revenue analysis and split; xoa deletes them")> _
    Public Sub J020_1(ByVal args() As String)
        Dim col As New QuaveTec.BFOColFolio
        col.DBWork = DBWork
        col.Title = "Folio"
        ' args(0) picks the loader. An unknown keyword runs no load method, and the totals,
        ' analysis, split and delete below still run on the collection as constructed.
        Select Case args(0).ToLower()
            Case "bill" : col.LoadByParent(CInt(args(1)))
            Case "stay" : col.LoadByInHouse(CInt(args(1)))
            Case "ma" : col.LoadByMa(args(1))
            Case "likema" : col.LoadLikeMa(args(1))
            ' ngay needs two more arguments, and CDate parses them with the current culture.
            Case "ngay" : col.LoadByNgayThang(CDate(args(1)), CDate(args(2)))
        End Select
        For Each f As QuaveTec.BFOFolio In col
            Console.WriteLine("{0} | {1} | {2} | {3} | {4} | {5}", f.ID, f.Ma, f.DienGiai, f.ThanhTien, f.ThanhTien1, f.FlagParent)
        Next
        Console.WriteLine("Charges {0} | Balance {1} | Paid {2} | Unpaid {3}", col.TongChiPhi, col.Balance, col.TongSoDaThanhToan, col.TongSoChuaThanhToan)
        ' In VB all five names before As Double are Double and the three counters are Integer. All
        ' of them start at zero and are printed after PhanTichDoanhThu fills them.
        Dim nSC, nVAT, nRC, nMiniBar, nLaundry As Double, cntRoom, cntMiniBar, cntLaundry As Integer
        col.PhanTichDoanhThu(nSC, nVAT, nRC, nMiniBar, nLaundry, cntRoom, cntMiniBar, cntLaundry)
        Console.WriteLine("SC {0} | VAT {1} | Room {2} x{3} | MiniBar {4} x{5} | Laundry {6} x{7}", nSC, nVAT, nRC, cntRoom, nMiniBar, cntMiniBar, nLaundry, cntLaundry)
        ' a(8) declares nine elements, 0 to 8. Each is constructed before TachRiengChiPhi receives
        ' it, in the order named in the printout below.
        Dim a(8) As QuaveTec.BFOColFolio
        For i As Integer = 0 To 8
            a(i) = New QuaveTec.BFOColFolio
        Next
        col.TachRiengChiPhi(a(0), a(1), a(2), a(3), a(4), a(5), a(6), a(7), a(8))
        Console.WriteLine("Split SC/VAT/Room/MiniBar/Laundry/Restaurant/Other/Payment/Rebate: " & String.Join(" ", a.Select(Function(c) c.Count)))
        ' Only the last argument is checked. For example, "ngay d1 d2 xoa" deletes, but "bill 5"
        ' has "5" last and deletes nothing.
        If args.Last().ToLower() = "xoa" Then Console.WriteLine("Deleted: " & col.Delete())
    End Sub

    <Job("J020.2", "Folio line dialog: J020.2 <bill ID> enters lines of the bill in frmFolio; J020.2 <bill ID> sua|dieuchinh <line ID> edits or corrects one line")> _
    Public Sub J020_2(ByVal args() As String)
        Dim bill As QuaveTec.BFOGroupFolio = J020_Bill(CInt(args(0)))
        ' With three or more arguments, args(1) is the mode and args(2) the line ID. Only
        ' "dieuchinh" passes True to Show, and any other word edits like "sua". "5 sua" with no
        ' line ID falls through to entry.
        If args.Length > 2 Then
            For Each f As QuaveTec.BFOFolio In bill.ColFolios
                ' Only the line whose ID matches is shown. A line ID not on this bill does
                ' nothing.
                If f.ID = CInt(args(2)) AndAlso f.Show("Folio", args(1).ToLower() = "dieuchinh") Then Console.WriteLine("Saved: " & f.Save())
            Next
        Else
            ' The dialog saves each line on its own; the bill then takes them over (SaveUpdateFolio).
            bill.ColFolios.Title = bill.Title
            ' The collection takes the bill's title before the dialog opens.
            bill.ColFolios.InputData(bill.Title)
            Console.WriteLine("Saved: " & bill.SaveUpdateFolio())
        End If
        ' The lines print after either branch, as the bill's collection holds them.
        For Each f As QuaveTec.BFOFolio In bill.ColFolios
            Console.WriteLine("{0} | {1} | {2} | {3} | {4}", f.ID, f.DienGiai, f.ThanhTien, f.ThanhTien1, f.Status)
        Next
    End Sub

    <Job("J020.3", "Bills: J020.3 tao <stay ID> <n> creates n bills for a stay; J020.3 <bill ID> [xoa|sao] shows the bill in frmGroupFolio and saves it on OK, or deletes / copies it")> _
    Public Sub J020_3(ByVal args() As String)
        ' The "tao" branch needs no existing bill. The new object only supplies the connection and
        ' user, and CreateGroupFolio fills col with the n bills of stay args(1).
        If args(0).ToLower() = "tao" Then
            Dim g As New QuaveTec.BFOGroupFolio
            g.DBWork = DBWork
            g.NguoiDung = UserLogin
            Dim col As New QuaveTec.BFOColGroupFolio
            g.CreateGroupFolio(CInt(args(1)), CInt(args(2)), col)
            For Each b As QuaveTec.BFOGroupFolio In col
                Console.WriteLine("Bill " & b.ID)
            Next
            ' GetFirstGroupFolio is queried by the stay ID, not by a bill ID.
            Console.WriteLine("First bill: " & QuaveTec.BFOGroupFolio.GetFirstGroupFolio(DBWork, CInt(args(1))))
            Return
        End If
        Dim bill As QuaveTec.BFOGroupFolio = J020_Bill(CInt(args(0)))
        ' The If guards the index, so a bill ID given alone opens the dialog.
        Select Case If(args.Length > 1, args(1).ToLower(), "")
            Case "xoa" : Console.WriteLine("Deleted: " & bill.Delete())
            ' Copy is called with False and True as they stand. The ID printed is that of the copy
            ' it returns.
            Case "sao" : Console.WriteLine("Copy: " & bill.Copy(False, True).ID)
            Case Else
                If bill.Show(bill.Title) Then Console.WriteLine("Saved: " & bill.Save())
        End Select
        ' This runs after a delete too. Both lookups go by args(0) as a bill ID.
        Console.WriteLine("Stay {0} | Revenue {1}", QuaveTec.BFOGroupFolio.GetInHouseID(DBWork, CInt(args(0))), QuaveTec.BFOGroupFolio.GetTotalRevenueGroupFolio(DBWork, CInt(args(0))))
    End Sub

    <Job("J020.4", "Payments: J020.4 <bill ID> [<payment ID>] enters (edits) a payment in frmPayment, saves it and posts it to the bill's folio; J020.4 huy|xoa <payment ID>; J020.4 xoavitri <ParentRoot> <location>")> _
    Public Sub J020_4(ByVal args() As String)
        ' The three keywords are tried first. Any other args(0) is taken as a bill ID and must
        ' parse with CInt.
        Select Case args(0).ToLower()
            ' The status is set to Cancel and is recorded with the start's user ID.
            Case "huy" : Console.WriteLine("Cancelled: " & QuaveTec.BFOPayment.UpdateStatus(DBWork, CInt(args(1)), QuaveTec.BFOPayment.TypeStatus.Cancel, UserLogin.ID))
            Case "xoa" : Console.WriteLine("Deleted: " & QuaveTec.BFOPayment.DeleteByID(DBWork, CInt(args(1))))
            Case "xoavitri" : Console.WriteLine("Deleted: " & QuaveTec.BFOPayment.DeleteByParentRootAndLocation(DBWork, CInt(args(1)), CInt(args(2))))
            Case Else
                Dim p As New QuaveTec.BFOPayment
                p.DBWork = DBWork
                p.Title = "Payment"
                ' A payment is loaded only when its ID is given. Parent is set after Load, so
                ' args(0) replaces whatever bill the loaded payment had.
                If args.Length > 1 Then
                    p.ID = CInt(args(1))
                    p.Load()
                End If
                p.Parent = CInt(args(0))
                p.NguoiDung = UserLogin
                ' The local currency (the first one) is the dialog's default.
                Dim tienTe As New BLData60.BLIndex("DMUC_CHDonViTienTe")
                tienTe.DBWork = DBWork
                tienTe.ID = 1
                tienTe.Load()
                ' The three lookup lists are loaded fresh for each call. A cancelled dialog
                ' returns before anything is saved.
                If Not p.Show(J020_DanhMuc("DMUC_CHPaymentMethod"), J020_DanhMuc("DMUC_CHCreditCardMadeBy"), J020_DanhMuc("DMUC_CHDonViTienTe"), p.Title, UserLogin, tienTe) Then Return
                Console.WriteLine("Saved: " & p.Save())
                ' The credit line is posted without a bill; the bill takes it over, as it does its own lines.
                Dim line As QuaveTec.BFOFolio = Nothing
                ' line is passed in as Nothing. When the call leaves it Nothing, no credit line
                ' exists to attach, and the job stops.
                p.UpadateFolioFB(line, 0)
                If line Is Nothing Then Return
                line.Parent = p.Parent
                ' Parent is assigned before UpdateParent, so the stored line is moved under the
                ' payment's bill.
                line.UpdateParent(UserLogin.ID)
                Console.WriteLine("{0} | {1} | {2} | {3}", p.ID, line.ID, line.DienGiai, line.MaTK)
        End Select
    End Sub

    <Job("J020.5", "VAT invoices: J020.5 enters invoices in frmInvoiceVAT (each saved on OK) and lists them")> _
    Public Sub J020_5(ByVal args() As String)
        Dim col As New QuaveTec.BFOColInvoiceVAT
        col.DBWork = DBWork
        col.Title = "VAT invoice"
        col.NguoiDung = UserLogin
        ' Each invoice is saved from the dialog. The loop below prints what the collection holds
        ' after entry.
        col.InputData(col.Title)
        For Each v As QuaveTec.BFOInvoiceVAT In col
            Console.WriteLine("{0} | {1} | {2} | {3}", v.ID, v.So, v.SoTien, v.GuestName)
        Next
    End Sub

    ''' <summary>A bill loaded with its lines and payments, worked as the start's user.</summary>
    Private Function J020_Bill(ByVal nID As Integer) As QuaveTec.BFOGroupFolio
        ' The function's name serves as its return variable. NguoiDung is set after Load, so it is
        ' the value the bill holds on return.
        J020_Bill = New QuaveTec.BFOGroupFolio
        J020_Bill.DBWork = DBWork
        J020_Bill.Title = "Folio"
        J020_Bill.ID = nID
        J020_Bill.Load()
        J020_Bill.NguoiDung = UserLogin
    End Function

    ''' <summary>A loaded lookup list (payment methods, card makers, currencies).</summary>
    Private Function J020_DanhMuc(ByVal sTable As String) As BLData60.BLColIndex
        ' Every call builds and loads a new list, so the three lists in J020_4 are three separate
        ' reads.
        J020_DanhMuc = New BLData60.BLColIndex(sTable)
        J020_DanhMuc.DBWork = DBWork
        J020_DanhMuc.LoadAll()
    End Function

End Module
