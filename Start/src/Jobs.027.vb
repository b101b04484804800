Partial Public Module Jobs

    ''' <summary>The accounting (MELREMEX) database: the catalog MELREMEX beside the hotel's.</summary>
    Public Function MELREMEXConnectionString() As String
        ' Only the catalog of the program's connection string is replaced, so server, credentials
        ' and options stay the same: "...Initial Catalog=Hotel..." becomes "...Initial
        ' Catalog=MELREMEX...".
        Dim b As New SqlConnectionStringBuilder(ConnectionString)
        b.InitialCatalog = "MELREMEX"
        Return b.ConnectionString
    End Function

    ''' <summary>The transfer as the night audit and the POS hold it: user and accounting database set.</summary>
    Private Function NewTransfer() As NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer
        ' The user name is written to a shared global of MELREMEX.Coms each time a transfer is
        ' built, so UserLogin must already be loaded, which happens only for jobs that need the
        ' database.
        MELREMEX.Coms.GlobalParams.UserName = UserLogin.UserName
        Dim t As New NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer
        ' The connection string and the database name both point the transfer at the same
        ' accounting catalog.
        t.ConnectionString = MELREMEXConnectionString()
        t.MELREMEX_Database_Name = "MELREMEX"
        Return t
    End Function

    ''' <summary>The outlet's statistic account of code sMa; Nothing, with a line saying so, when no account has that code.</summary>
    Private Function OutletAccount(ByVal sMa As String, Optional ByRef mColAll As NHTransferAccount.BFOColTaiKhoanThongKe = Nothing) As NHTransferAccount.BFOTaiKhoanThongKe
        ' The whole account collection is reloaded on every call and handed back through the ByRef
        ' parameter, so a caller that needs the full list besides the match gets it without a
        ' second load.
        mColAll = New NHTransferAccount.BFOColTaiKhoanThongKe
        mColAll.DBWork = DBWork
        mColAll.LoadAll(Nothing)
        ' When FilterByMa finds no match, the message is printed and Nothing is returned; every
        ' caller then returns before any voucher is written.
        Dim tk As NHTransferAccount.BFOTaiKhoanThongKe = mColAll.FilterByMa(sMa)
        If tk Is Nothing Then Console.WriteLine("Unknown outlet account code: " & sMa)
        Return tk
    End Function

    ''' <summary>Prints the stock vouchers (ph1500) and their lines (ph1501) of the accounting database.</summary>
    Private Sub PrintVouchers(ByVal sTable As String, ByVal sLines As String)
        Using cn As New SqlConnection(MELREMEXConnectionString())
            cn.Open()
            ' LEFT JOIN with grouping by header lets a voucher with no lines still appear with a
            ' count of 0; lines are matched to headers by RecID, and the table names are put into
            ' the SQL text as given, which here are always the fixed ph1500/ph1501 or
            ' ph1100/ph1101 pairs.
            Dim rs As SqlDataReader = New SqlCommand("SELECT H.so_ct, H.ma_ct, H.dien_giai, COUNT(L.ID) FROM " & sTable & " AS H LEFT JOIN " & sLines & " AS L ON L.RecID = H.RecID GROUP BY H.ID, H.so_ct, H.ma_ct, H.dien_giai ORDER BY H.ID", cn).ExecuteReader
            While rs.Read
                Console.WriteLine("{0} {1} {2}: {3} line(s)", rs(0), rs(1), rs(2), rs(3))
            End While
            ' The reader is closed before the Using block ends and closes the connection.
            rs.Close()
        End Using
    End Sub

    <Job("J027.1", "Account mapping set-up: the statistic accounts in the Account Settings list (DMUC_CHTaiKhoanThongKe_FRM_COLL)")> _
    Public Sub J027_1(ByVal args() As String)
        ' The mapping set-up works on the hotel connection, and the transfer carries the
        ' accounting connection string set by NewTransfer.
        NewTransfer().DinhNghiaTaiKhoanChuyenDoi(DBWork)
    End Sub

    <Job("J027.2", "Night audit stock issue: J027.2 <outlet account code> <from yyyy-MM-dd> <to yyyy-MM-dd> [day | child | bill]: posts the POS consumption into ph1500/ph1501 and lists the vouchers")> _
    Public Sub J027_2(ByVal args() As String)
        Dim mColAll As NHTransferAccount.BFOColTaiKhoanThongKe = Nothing
        ' The account code comes first, so an unknown code stops the job before any date is parsed
        ' or voucher written.
        Dim tk As NHTransferAccount.BFOTaiKhoanThongKe = OutletAccount(args(0), mColAll)
        If tk Is Nothing Then Return
        Dim dDau As Date = Date.Parse(args(1), Globalization.CultureInfo.InvariantCulture)
        ' The end date is moved to the last second of that day: a "to" of day D becomes D
        ' 23:59:59, so the whole day is included; InvariantCulture makes yyyy-MM-dd read the same
        ' on any machine.
        Dim dCuoi As Date = Date.Parse(args(2), Globalization.CultureInfo.InvariantCulture).AddDays(1).AddSeconds(-1)
        ' With no fourth argument the mode is "day"; any word other than "child" or "bill" also
        ' reaches Case Else and posts the daily vouchers.
        Dim sKieu As String = If(args.Length > 3, args(3).ToLower, "day")
        Dim t As NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer = NewTransfer()
        Select Case sKieu
            Case "child"
                ' Only the "child" mode takes the full account collection that OutletAccount
                ' returned through its ByRef parameter.
                t.CreatePhieuXuatKho_POS_MELREMEX_CO_TK_CON(DBWork, tk, dDau, dCuoi, "CTY", "NH", UserLogin.UserName, dDau, mColAll)
            Case "bill"
                t.CreatePhieuXuatKho_POS_MELREMEX_MoiHoaDonMotPhieu(DBWork, tk, dDau, dCuoi, "CTY", "NH", UserLogin.UserName, dDau)
            Case Else
                t.CreatePhieuXuatKho_POS_MELREMEX(DBWork, tk, dDau, dCuoi, "CTY", "NH", UserLogin.UserName, dDau, 1)
        End Select
        ' Every voucher in ph1500 is listed, not only the ones this run created.
        PrintVouchers("ph1500", "ph1501")
    End Sub

    <Job("J027.3", "One restaurant bill: J027.3 <outlet account code> <bill ID> <bill number> <amount collected>: its stock-issue voucher (ph1500) and its receipt voucher (ph1100)")> _
    Public Sub J027_3(ByVal args() As String)
        Dim tk As NHTransferAccount.BFOTaiKhoanThongKe = OutletAccount(args(0))
        If tk Is Nothing Then Return
        ' The bill is not loaded: only its ID, number and amount come from the arguments, so the
        ' vouchers are built from those values.
        Dim bill As New GiaoDichNhaHang.BFOGiaoDichNhaHang
        bill.DBWork = DBWork
        bill.ID = CInt(args(1))
        bill.So = args(2)
        ' Val reads the leading number of the text: "150000" gives 150000, and text with no
        ' leading digits gives 0.
        bill.TongSoThucThu_VND = Val(args(3))
        Dim t As NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer = NewTransfer()
        ' Each builder returns the RecID of the voucher it wrote, and the stock issue is written
        ' before the receipt.
        Console.WriteLine("Stock issue RecID: {0}", t.CreatePhieuXuatKho_POS_MELREMEX(DBWork, tk, bill, "CTY", "NH", UserLogin.UserName))
        Console.WriteLine("Receipt RecID: {0}", t.CreateHoaDonBanHang_FB_MELREMEX(DBWork, tk, bill, "CTY", "NH", UserLogin.UserName))
        PrintVouchers("ph1500", "ph1501")
        PrintVouchers("ph1100", "ph1101")
    End Sub

    <Job("J027.4", "Voucher building blocks: J027.4 <amount> <VAT %> <debit> <credit>: a receipt with its VAT invoice and a stock voucher, sent in one batch, then listed")> _
    Public Sub J027_4(ByVal args() As String)
        Dim t As NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer = NewTransfer()
        Dim dSoTien As Double = Val(args(0))
        ' arrQuery collects the statements from every builder below, and ExecQuery sends them to
        ' the accounting catalog in one call.
        Dim arrQuery As New List(Of String)
        ' MELREMEX.Coms is connected to the accounting catalog before RndID and GetVoucherID are
        ' called.
        MELREMEX.Coms.ConnectDatabase(t.ConnectionString)
        ' RecID ties the receipt's header, detail and VAT rows together; the stock voucher gets
        ' its own RecID2 below.
        Dim RecID As Double = MELREMEX.Coms.RndID()
        Dim sSoCT As String = NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.GetVoucherID_MELREMEX(NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.TypeVoucherMELREMEX.PhieuThu)
        t.PhieuThuInsertHeader(arrQuery, RecID, sSoCT, Date.Today, Date.Today, "NH", "Thu tiền", "CTY")
        t.PhieuThuInsertDetail(arrQuery, RecID, args(2), args(3), dSoTien, "Thu tiền")
        ' The tax is amount × rate / 100: an amount of 1000000 at 10 gives 100000; the rate is
        ' also passed on as the text that was given.
        NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.Insert_VAT(arrQuery, RecID, "01GTKT", "AA/26", Date.Today, "KH01", "Khách lẻ", "", "", "TM", args(2), args(2), args(3), dSoTien, args(1), dSoTien * Val(args(1)) / 100, "Thuế GTGT", "Dịch vụ", dSoTien, 1, "Lần")
        NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.Insert_VAT_ChiTietHangHoa(arrQuery, RecID, "DV", "Dịch vụ", "Lần", dSoTien, 1, args(1))
        Dim RecID2 As Double = MELREMEX.Coms.RndID()
        Dim sSoPX As String = NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.GetVoucherID_MELREMEX(NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.TypeVoucherMELREMEX.PhieuXuatKho)
        t.PhieuNhap_XuatInsertHeader(arrQuery, NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.PRIRELOR_MELREMEX_ma_ct.PhieuXuatKho, RecID2, sSoPX, Date.Today, "NH", "Xuất kho", "CTY", "KH01")
        t.PhieuNhap_XuatInsertDetail(arrQuery, RecID2, "VT01", "K1", 2, "Xuất kho", "154", "152")
        Console.WriteLine("Sent: {0}", t.ExecQuery(arrQuery, t.ConnectionString))
        ' The header update is added to arrQuery and sent by a second ExecQuery, after the first
        ' batch.
        t.PhieuNhap_XuatUpdateHeader(arrQuery, NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.PRIRELOR_MELREMEX_ma_ct.PhieuXuatKho, RecID2, sSoPX, Date.Today, "NH", "Xuất kho (sửa)", "CTY", "KH01")
        Console.WriteLine("Updated: {0}", t.ExecQuery(arrQuery, t.ConnectionString))
        PrintVouchers("ph1100", "ph1101")
        PrintVouchers("ph1500", "ph1501")
        Using cn As New SqlConnection(t.ConnectionString)
            cn.Open()
            ' These totals cover the whole ph1300 and ph1301 tables, not only the rows of this
            ' run.
            Console.WriteLine("VAT: {0} line(s), tax {1}", New SqlCommand("SELECT COUNT(*) FROM ph1300", cn).ExecuteScalar, New SqlCommand("SELECT SUM(tien_thue) FROM ph1301", cn).ExecuteScalar)
        End Using
    End Sub

    <Job("J027.5", "Recipes against the accounting materials: J027.5 [dialog]: the recipe tree (frmTreeDinhMucSanPhamMELREMEX, Excel import) or its dialog")> _
    Public Sub J027_5(ByVal args() As String)
        Dim t As NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer = NewTransfer()
        ' InitTransder runs before the recipe inputs are created, just as in J027_6.
        t.InitTransder(DBWork)
        Dim mColMonAn As New BLKVatTu60.BLColVatTu1("DMUC_CHHangHoaDichVu")
        mColMonAn.DBWork = DBWork
        mColMonAn.LoadAll()
        ' "dialog" opens the recipe dialog at 800 by 600; any other argument, or none, builds the
        ' recipe tree from the group and dish catalogues.
        If args.Length > 0 AndAlso args(0).ToLower = "dialog" Then
            t.CreateInputDinhMucMELREMEX_Dialog(DBWork, mColMonAn, UserLogin, 800, 600)
        Else
            Dim mColNhom As New BLKVatTu60.DMUC_CHNhomHang_Coll("DMUC_CHNhomHang")
            mColNhom.DBWork = DBWork
            mColNhom.LoadAll()
            t.CreateInputDinhMucMELREMEX(DBWork, mColNhom, mColMonAn, UserLogin)
            ' The tree form is found among the open forms and kept open by RunShown until it is
            ' closed.
            RunShown(Of NHTransferAccount.frmTreeDinhMucSanPhamMELREMEX)()
        End If
    End Sub

    <Job("J027.6", "Room amenity standards: the rooms and their consumables (frmTreeDinhMucAmenities)")> _
    Public Sub J027_6(ByVal args() As String)
        Dim t As NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer = NewTransfer()
        t.InitTransder(DBWork)
        Dim mColPhong As New BLFOPhong05.BFOColPhong
        mColPhong.DBWork = DBWork
        mColPhong.LoadAll()
        t.CreateInputDinhMucAmenitiesMELREMEX(DBWork, mColPhong, UserLogin)
        RunShown(Of NHTransferAccount.frmTreeDinhMucAmenities)()
    End Sub

    <Job("J027.7", "Revenue and amounts collected: J027.7 [revenue | collected]: the list View_DOANH_THU or View_TIEN_THU_DUOC")> _
    Public Sub J027_7(ByVal args() As String)
        ' Any argument other than "collected", and no argument at all, shows the revenue list.
        If args.Length > 0 AndAlso args(0).ToLower = "collected" Then
            Dim mCol As New NHTransferAccount.View_TIEN_THU_DUOC_COLL
            mCol.DBWork = DBWork
            mCol.LoadAll()
            Dim mChon As NHTransferAccount.View_TIEN_THU_DUOC_Cls = Nothing
            NHTransferAccount.View_TIEN_THU_DUOC_CTRL.ShowCollection(mCol, mChon, NHTransferAccount.View_TIEN_THU_DUOC_CTRL.COLL_FORM_SHOW_Type.COLL_FORM_SHOW_To_Select, "Tiền thu được")
            ' mChon is read after ShowCollection returns and printed only when it holds a selected
            ' row.
            If mChon IsNot Nothing Then Console.WriteLine("Selected: {0} {1} {2}", mChon.SoPhong, mChon.MaTK3, mChon.TongSo)
        Else
            Dim mCol As New NHTransferAccount.View_DOANH_THU_COLL
            mCol.DBWork = DBWork
            ' The revenue list is loaded with LoadAll(Nothing), while the collected list above
            ' uses LoadAll with no argument.
            mCol.LoadAll(Nothing)
            Dim mChon As NHTransferAccount.View_DOANH_THU_Cls = Nothing
            NHTransferAccount.View_DOANH_THU_CTRL.ShowCollection(mCol, mChon, NHTransferAccount.View_DOANH_THU_CTRL.COLL_FORM_SHOW_Type.COLL_FORM_SHOW_To_Select, "Doanh thu")
            If mChon IsNot Nothing Then Console.WriteLine("Selected: {0} {1} {2}", mChon.SoPhong, mChon.MaTK3, mChon.TongSo)
        End If
    End Sub

    <Job("J027.8", "Generic row fetch: J027.8 <table> <ID> [sp]: the row's columns by DatabaseHelper.GetRowById (or GetRowById_SP)")> _
    Public Sub J027_8(ByVal args() As String)
        Dim mRow As Dictionary(Of String, Object)
        ' A third argument "sp" chooses GetRowById_SP instead of GetRowById.
        If args.Length > 2 AndAlso args(2).ToLower = "sp" Then
            mRow = NHTransferAccount.DatabaseHelper.GetRowById_SP(DBWork, args(0), CInt(args(1)))
        Else
            mRow = NHTransferAccount.DatabaseHelper.GetRowById(DBWork, args(0), CInt(args(1)))
        End If
        ' A Nothing result prints "Not found"; otherwise each column is printed as name = value in
        ' the dictionary's key order.
        If mRow Is Nothing Then
            Console.WriteLine("Not found")
        Else
            For Each k As String In mRow.Keys
                Console.WriteLine("{0} = {1}", k, mRow(k))
            Next
        End If
    End Sub

    ''' <summary>Keeps a form the part showed non-modally open until it is closed.</summary>
    Private Sub RunShown(Of TForm As Form)()
        ' Only the first open form of that type is used; when none is open the method returns at
        ' once, and Application.Run otherwise runs a message loop until that form closes.
        Dim f As TForm = Application.OpenForms.OfType(Of TForm)().FirstOrDefault()
        If f IsNot Nothing Then Application.Run(f)
    End Sub

End Module
