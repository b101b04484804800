''' <summary>
''' NUnit tests that drive the outlet-accounting jobs and forms against a database opened with
''' StandIn.Open(), checking the rows those jobs write. Each test first sets Start.Program.DBWork
''' and, when the jobs need a user, Start.Program.UserLogin, because the jobs and forms read those
''' shared values rather than taking a connection. The helpers build the data: Account saves an
''' outlet account, Material and Bill add a material, a bill and its recipe lines, Sql and Acc read
''' single values from the two databases, and Output captures console text. Form-driven tests
''' register a UI.WhenShown handler before they start the job that opens the form, so the handler
''' can fill in fields and press buttons when the form is shown.
''' </summary>
<TestFixture()> _
Public Class Test_027

    ''' <summary>A control or menu item of a form, by its designer field name.</summary>
    Private Shared Function Ctl(ByVal f As Object, ByVal sName As String) As Object
        ' A designer field is looked up first as a property, public or not and in any letter case,
        ' because menu items and components are not in the Controls tree.
        Dim p As Reflection.PropertyInfo = f.GetType().GetProperty(sName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase)
        If p IsNot Nothing Then Return p.GetValue(f, Nothing)
        ' Otherwise it searches all nested controls; if no control has that name, Find returns an
        ' empty array and indexing it throws.
        Return CType(f, Control).Controls.Find(sName, True)(0)
    End Function

    Private Shared Function Sql(ByVal cn As SqlConnection, ByVal sText As String) As Object
        ' ExecuteScalar gives the first column of the first row, Nothing when no row comes back,
        ' or DBNull when that value is NULL; callers convert the result implicitly.
        Return New SqlCommand(sText, cn).ExecuteScalar()
    End Function

    Private Shared Function Acc(ByVal sText As String) As Object
        ' Opens its own connection with the connection string from Start.Jobs, so assertions read
        ' the vouchers the jobs wrote on the accounting side, not the test connection's database.
        Using cn As New SqlConnection(Start.Jobs.MELREMEXConnectionString())
            cn.Open()
            ' The scalar is taken before Using disposes the connection, so the returned value
            ' outlives it.
            Return Sql(cn, sText)
        End Using
    End Function

    Private Shared Function Account(ByVal cn As SqlConnection, ByVal sMa As String, ByVal sMaTK7 As String, ByVal sMaTK9 As String, ByVal sMaTK10 As String) As NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls
        ' MaTK5, MaTK6 and MaTK8 are fixed at 1111, 5113 and 1521; the receipt and credit-account
        ' assertions below depend on those three values.
        Dim tk As New NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls With {.DBWork = cn, .Ma = sMa, .Ten = "Outlet " & sMa, .MaTK5 = "1111", .MaTK6 = "5113", .MaTK7 = sMaTK7, .MaTK8 = "1521", .MaTK9 = sMaTK9, .MaTK10 = sMaTK10}
        tk.Save()
        Return tk
    End Function

    ''' <summary>The accounting material VT01 (stock account 1522).</summary>
    Private Shared Sub Material(ByVal cn As SqlConnection)
        ' The check makes this helper repeatable, because Bill and several tests call it on the
        ' same connection and a second insert of VT01 would duplicate the material.
        If CInt(Sql(cn, "SELECT COUNT(*) FROM MELREMEX_VIEW_DM_NVL WHERE ma_vt = 'VT01'")) = 0 Then Sql(cn, "INSERT INTO MELREMEX_VIEW_DM_NVL (ma_vt, ten_vt, dvt, tk_vt) VALUES ('VT01', N'Thịt bò', 'kg', '1522')")
    End Sub

    ''' <summary>A POS bill of the outlet on 5 Jan 2026 using material VT01 for each dish given.</summary>
    Private Shared Function Bill(ByVal cn As SqlConnection, ByVal sSo As String, ByVal sMaTK As String, ByVal ParamArray sMonAn() As String) As Integer
        Material(cn)
        ' Every bill uses the same fixed timestamp, which is why the jobs below are given that day
        ' as both the start and the end of the period.
        Sql(cn, "INSERT INTO DATA_FOGiaoDichNhaHang (So, NgayThang, MaTK) VALUES ('" & sSo & "', '2026-01-05 12:00:00', '" & sMaTK & "')")
        ' MAX(ID) is taken as the row just inserted, so this expects no concurrent inserts on that
        ' table.
        Dim nID As Integer = Sql(cn, "SELECT MAX(ID) FROM DATA_FOGiaoDichNhaHang")
        For Each sMon As String In sMonAn
            ' Each dish named adds one line of 0.5 of VT01; with no dishes, as for B006, the bill
            ' has no lines until the caller adds some.
            Sql(cn, "INSERT INTO DATA_FOChiTietDinhMucNhaHang (Parent, MaVT, SoLuong, MaMonAn) VALUES (" & nID & ", 'VT01', 0.5, '" & sMon & "')")
        Next
        Return nID
    End Function

    Private Shared Function Output(ByVal job As Action) As String
        Dim w As New IO.StringWriter, old As IO.TextWriter = Console.Out
        ' Everything the job writes to the console goes into w until the previous writer is
        ' restored.
        Console.SetOut(w)
        Try
            job()
        Finally
            ' Restoring in Finally keeps later tests from writing into this StringWriter when the
            ' job throws.
            Console.SetOut(old)
        End Try
        Return w.ToString
    End Function

    <Test()> _
    Public Sub J027_1_AccountEditedInTheListIsSaved()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            Dim tk As NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls = Account(cn, "AC1", "", "", "")
            UI.WhenShown(Of Form)(Sub(f)
                                      Dim g As Xceed.Grid.GridControl = Ctl(f, "Grid")
                                      ' Rows are matched by the ID of the account object in each
                                      ' row's Tag, because the grid may hold other accounts saved
                                      ' by earlier tests.
                                      Dim i As Integer = g.DataRows.ToList.FindIndex(Function(r) CType(r.Tag, NHTransferAccount.DMUC_CHTaiKhoanThongKe_Cls).ID = tk.ID)
                                      g.View.CurrentCell = g.View.Rows(i).Cells(3)
                                      CType(Ctl(f, "txtMaTK7"), TextBox).Text = "154;155"
                                      ' OK must come before Close so that the edited MaTK7 is
                                      ' saved before the form goes away.
                                      CType(Ctl(f, "cmdOk"), Button).PerformClick()
                                      CType(Ctl(f, "cmdClose"), Button).PerformClick()
                                  End Sub)
            Start.Jobs.J027_1(New String() {})
            ' Load reads the row again from the database, so the asserts check what the form
            ' stored, not the object kept in memory.
            tk.Load()
            Assert.AreEqual("154;155", tk.MaTK7)
            ' MaTK5 staying 1111 shows that saving the edit left the other fields of the account
            ' unchanged.
            Assert.AreEqual("1111", tk.MaTK5)
        End Using
    End Sub

    <Test()> _
    Public Sub J027_2_DayConsumptionPostedAsOneStockIssueAndFlagged()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            ' Outlet NH02 debits 6211 and issues from warehouse K1, and its MaTK10 is empty.
            Account(cn, "NH02", "6211", "K1", "")
            Dim nBill As Integer = Bill(cn, "B001", "NH02", "MON1")
            ' VT09 is never added to the material table, so its credit account has to come from
            ' the outlet's MaTK8.
            Sql(cn, "INSERT INTO DATA_FOChiTietDinhMucNhaHang (Parent, MaVT, SoLuong, MaMonAn) VALUES (" & nBill & ", 'VT09', 2, 'MON1')")
            Start.Jobs.J027_2(New String() {"NH02", "2026-01-05", "2026-01-05"})
            ' RecID is converted through Double and formatted with the invariant culture so that
            ' its text works as a number inside the SQL below on any machine culture.
            Dim sRec As String = CDbl(Sql(cn, "SELECT RecID_PH15 FROM DATA_FOGiaoDichNhaHang WHERE ID = " & nBill)).ToString(Globalization.CultureInfo.InvariantCulture)
            Assert.AreEqual("PXKTP", Acc("SELECT ma_ct FROM ph1500 WHERE RecID = " & sRec))
            ' The material's own account, else the outlet's MaTK8; debit MaTK7, warehouse MaTK9.
            Assert.AreEqual("1522", Acc("SELECT tk_co FROM ph1501 WHERE RecID = " & sRec & " AND ma_vt = 'VT01'"))
            Assert.AreEqual("1521", Acc("SELECT tk_co FROM ph1501 WHERE RecID = " & sRec & " AND ma_vt = 'VT09'"))
            ' Both lines, VT01 and VT09, share debit 6211 and warehouse K1, so the count is 2.
            Assert.AreEqual(2, Acc("SELECT COUNT(*) FROM ph1501 WHERE RecID = " & sRec & " AND tk_no = '6211' AND ma_kho = 'K1'"))
            ' Zero unflagged lines means every recipe line of the bill was marked once its issue
            ' was posted.
            Assert.AreEqual(0, Sql(cn, "SELECT COUNT(*) FROM DATA_FOChiTietDinhMucNhaHang WHERE DaDinhLuong = 0 AND Parent = " & nBill))
            ' The log is matched on the account's Ten, "Outlet NH02", which Account built from the
            ' code.
            Assert.IsTrue(CInt(Sql(cn, "SELECT COUNT(*) FROM DATA_FOLogNight WHERE Ten LIKE '%Outlet NH02%'")) >= 2)
            ' A bill's voucher numbered "PXK" in between: the next day's voucher follows the highest number.
            Bill(cn, "B021", "NH02", "MON1")
            ' The fourth argument "bill" runs the job in a different mode, so B021 gets a voucher
            ' of its own before B022 is posted.
            Start.Jobs.J027_2(New String() {"NH02", "2026-01-05", "2026-01-05", "bill"})
            Dim nBill2 As Integer = Bill(cn, "B022", "NH02", "MON1")
            Start.Jobs.J027_2(New String() {"NH02", "2026-01-05", "2026-01-05"})
            Dim sRec2 As String = CDbl(Sql(cn, "SELECT RecID_PH15 FROM DATA_FOGiaoDichNhaHang WHERE ID = " & nBill2)).ToString(Globalization.CultureInfo.InvariantCulture)
            ' For example, if the first voucher is "0007", the later one must be "0008"; numbers
            ' are four digits, padded with zeros.
            Assert.AreEqual((CInt(Acc("SELECT so_ct FROM ph1500 WHERE RecID = " & sRec)) + 1).ToString("0000"), Acc("SELECT so_ct FROM ph1500 WHERE RecID = " & sRec2))
            ' An outlet code with no saved account produces only this console message; Trim
            ' removes the trailing newline.
            Assert.AreEqual("Unknown outlet account code: NH99", Output(Sub() Start.Jobs.J027_2(New String() {"NH99", "2026-01-05", "2026-01-05"})).Trim)
        End Using
    End Sub

    <Test()> _
    Public Sub J027_2_MaterialWithAnEmptyAccountTakesTheOutletsStockAccount()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            Account(cn, "NH06", "6211", "K1", "")
            ' VT06 is inserted without tk_vt, so its stock account is empty.
            Sql(cn, "INSERT INTO MELREMEX_VIEW_DM_NVL (ma_vt, ten_vt, dvt) VALUES ('VT06', N'Muối', 'kg')")
            ' The bill is created with no dishes, so VT06 at quantity 1 is its only line.
            Sql(cn, "INSERT INTO DATA_FOChiTietDinhMucNhaHang (Parent, MaVT, SoLuong, MaMonAn) VALUES (" & Bill(cn, "B006", "NH06") & ", 'VT06', 1, 'MON1')")
            Start.Jobs.J027_2(New String() {"NH06", "2026-01-05", "2026-01-05"})
            Assert.AreEqual("1521", Acc("SELECT tk_co FROM ph1501 WHERE ma_vt = 'VT06'"))
        End Using
    End Sub

    <Test()> _
    Public Sub SplitAccountsSendFoodAndBeverageLinesToTheirOwnAccounts()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            ' MaTK7 holds four debit accounts separated by semicolons, and MaTK9 and MaTK10 are
            ' two warehouses.
            Account(cn, "NH03", "154A;154B;154C;154D", "K1", "K2")
            For Each s As String In New String() {"F", "B", "M"}
                ' Groups F, B and M are created in turn; each gets an item MF, MB or MM whose
                ' NhomHang is the ID of the group just inserted.
                Sql(cn, "INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES ('" & s & "', 'Nhóm " & s & "')")
                Sql(cn, "INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, NhomHang) VALUES ('M" & s & "', 'Món " & s & "', " & Sql(cn, "SELECT MAX(ID) FROM DMUC_CHNhomHang") & ")")
            Next
            Bill(cn, "B003", "NH03", "MF", "MB", "MM")
            Start.Jobs.J027_2(New String() {"NH03", "2026-01-05", "2026-01-05"})
            ' The MF line is expected on the first account of the list and on warehouse K1.
            Assert.AreEqual("154A K1", Acc("SELECT tk_no + ' ' + ma_kho FROM ph1501 WHERE dien_giai LIKE N'%B003 (Đồ ăn)' AND ma_mon_an = 'MF'"))
            ' The MB line is expected on the second account and on warehouse K2.
            Assert.AreEqual("154B K2", Acc("SELECT tk_no + ' ' + ma_kho FROM ph1501 WHERE dien_giai LIKE '%B003%' AND ma_mon_an = 'MB'"))
            ' The MM line is expected on the third account, also from K2.
            Assert.AreEqual("154C K2", Acc("SELECT tk_no + ' ' + ma_kho FROM ph1501 WHERE dien_giai LIKE '%B003%' AND ma_mon_an = 'MM'"))
            ' The three dishes of one bill produce two vouchers for the outlet.
            Assert.AreEqual(2, Acc("SELECT COUNT(*) FROM ph1500 WHERE dien_giai LIKE '%Outlet NH03%'"))
            ' The bill stays linked to a voucher that was sent.
            Dim sRec As String = CDbl(Sql(cn, "SELECT RecID_PH15 FROM DATA_FOGiaoDichNhaHang WHERE So = 'B003'")).ToString(Globalization.CultureInfo.InvariantCulture)
            ' RecID_PH15 must match exactly one voucher header in ph1500.
            Assert.AreEqual(1, Acc("SELECT COUNT(*) FROM ph1500 WHERE RecID = " & sRec))
            ' One warehouse only: the lines still go to the food and beverage vouchers, both from it.
            Account(cn, "NH05", "154A;154B;154C;154D", "K1", "")
            Bill(cn, "B005", "NH05", "MF", "MB")
            Start.Jobs.J027_2(New String() {"NH05", "2026-01-05", "2026-01-05"})
            Assert.AreEqual("154A K1", Acc("SELECT tk_no + ' ' + ma_kho FROM ph1501 WHERE dien_giai LIKE N'%B005 (Đồ ăn)' AND ma_mon_an = 'MF'"))
            ' With MaTK10 empty, the MB line keeps the second account but takes warehouse K1.
            Assert.AreEqual("154B K1", Acc("SELECT tk_no + ' ' + ma_kho FROM ph1501 WHERE dien_giai LIKE '%B005%' AND ma_mon_an = 'MB'"))
            Assert.AreEqual(2, Acc("SELECT COUNT(*) FROM ph1500 WHERE dien_giai LIKE '%Outlet NH05%'"))
        End Using
    End Sub

    <Test()> _
    Public Sub J027_3_BillGetsItsStockIssueAndReceipt()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            Account(cn, "NH04", "6212", "K1", "")
            Dim nBill As Integer = Bill(cn, "B009", "NH04", "MON1")
            ' The arguments are the outlet code, the bill ID, the bill number and the amount
            ' received.
            Dim s As String = Output(Sub() Start.Jobs.J027_3(New String() {"NH04", nBill, "B009", "250000"}))
            Dim sRec As String = CDbl(Sql(cn, "SELECT RecID_PH11 FROM DATA_FOGiaoDichNhaHang WHERE ID = " & nBill)).ToString(Globalization.CultureInfo.InvariantCulture)
            StringAssert.Contains("Receipt RecID: " & sRec, s)
            ' The receipt line debits MaTK5 1111 and credits MaTK6 5113, both set by Account, for
            ' the full 250000.
            Assert.AreEqual("1111 5113 250000", Acc("SELECT tk_no + ' ' + tk_co + ' ' + CAST(CAST(tien AS INT) AS NVARCHAR) FROM ph1101 WHERE RecID = " & sRec))
            Dim sRec2 As String = CDbl(Sql(cn, "SELECT RecID_PH15 FROM DATA_FOGiaoDichNhaHang WHERE ID = " & nBill)).ToString(Globalization.CultureInfo.InvariantCulture)
            ' The bill's single dish gives one issue line, with the outlet's MaTK7 6212 as debit.
            Assert.AreEqual("VT01 MON1 6212", Acc("SELECT ma_vt + ' ' + ma_mon_an + ' ' + tk_no FROM ph1501 WHERE RecID = " & sRec2))
            ' The bill's only recipe line is marked with DaDinhLuong = 1 once the issue is posted.
            Assert.AreEqual(1, Sql(cn, "SELECT DaDinhLuong FROM DATA_FOChiTietDinhMucNhaHang WHERE Parent = " & nBill))
        End Using
    End Sub

    <Test()> _
    Public Sub J027_4_ReceiptVatAndStockVoucherSentAndUpdated()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            ' The arguments are an amount of 100000, a rate of 10 and the debit and credit
            ' accounts.
            Dim s As String = Output(Sub() Start.Jobs.J027_4(New String() {"100000", "10", "1111", "5113"}))
            StringAssert.Contains("Sent: True", s)
            StringAssert.Contains("Updated: True", s)
            ' The newest ph1100 row is taken to be the receipt this job just sent.
            Dim nID As Integer = Acc("SELECT MAX(ID) FROM ph1100")
            Dim sRec As String = CDbl(Acc("SELECT RecID FROM ph1100 WHERE ID = " & nID)).ToString(Globalization.CultureInfo.InvariantCulture)
            Assert.AreEqual("PTT", Acc("SELECT ma_ct FROM ph1100 WHERE ID = " & nID))
            StringAssert.EndsWith(". Bởi: " & Start.Program.UserLogin.UserName, Acc("SELECT info FROM ph1100 WHERE ID = " & nID))
            Assert.AreEqual("FO", Acc("SELECT KyHieuMauHoaDon FROM ph1300 WHERE RecID = " & sRec))
            ' The tax is 100000 × 10 / 100 = 10000.
            Assert.AreEqual(10000.0, Acc("SELECT tien_thue FROM ph1301 WHERE RecID = " & sRec))
            ' The latest stock voucher carrying the edited description shows the update step ran
            ' after the send.
            Assert.AreEqual("Xuất kho (sửa)", Acc("SELECT dien_giai FROM ph1500 WHERE ID = (SELECT MAX(ID) FROM ph1500)"))
        End Using
    End Sub

    <Test()> _
    Public Sub NextVoucherNumberFollowsTheLastOfItsKind()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            ' Sending one receipt first makes sure a PTT voucher exists, so a last number is there
            ' to read.
            Output(Sub() Start.Jobs.J027_4(New String() {"1", "0", "1111", "5113"}))
            Dim sLast As String = Acc("SELECT so_ct FROM ph1100 WHERE ID = (SELECT MAX(ID) FROM ph1100 WHERE ma_ct = 'PTT')")
            ' The next receipt number is the last PTT so_ct plus one, four digits: for example
            ' "0012" gives "0013".
            Assert.AreEqual((CInt(sLast) + 1).ToString("0000"), NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.GetVoucherID_MELREMEX(NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.TypeVoucherMELREMEX.PhieuThu))
            ' The test creates no voucher of the GBC kind, so the numbering is expected to start
            ' at "0001".
            Assert.AreEqual("0001", NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.GetVoucherID_MELREMEX(NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer.TypeVoucherMELREMEX.GBC))
        End Using
    End Sub

    <Test()> _
    Public Sub J027_5_RecipeLineEnteredForADishIsSavedWithItsCost()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            Material(cn)
            Sql(cn, "INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES ('R5', 'Recipe group')")
            Dim nNhom As Integer = Sql(cn, "SELECT MAX(ID) FROM DMUC_CHNhomHang")
            Sql(cn, "INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, NhomHang) VALUES ('PHO', N'Phở bò', " & nNhom & ")")
            Dim nMon As Integer = Sql(cn, "SELECT MAX(ID) FROM DMUC_CHHangHoaDichVu")
            Dim nItems As Integer
            ' The handler is registered before Start.Jobs.J027_5 runs, so it acts as soon as the
            ' recipe tree form is shown.
            UI.WhenShown(Of NHTransferAccount.frmTreeDinhMucSanPhamMELREMEX)(
                Sub(f)
                    Dim tv As TreeView = Ctl(f, "tvTree"), lv As ListView = Ctl(f, "lvListview")
                    Dim nod As TreeNode = tv.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Recipe group")
                    ' The group node is selected before its first child, the dish, so the list can
                    ' load that dish's lines.
                    tv.SelectedNode = nod
                    tv.SelectedNode = nod.Nodes(0)
                    ' Item 0 is the Add New row, which the double click below uses to open the
                    ' detail dialog.
                    lv.Items(0).Selected = True
                    ' This inner handler must be in place before the double click, which shows the
                    ' detail dialog.
                    UI.WhenShown(Of NHTransferAccount.frmChiTietDinhMucMELREMEX)(
                        Sub(d)
                            Dim cbo As ComboBox = Ctl(d, "cboHangHoa")
                            ' The combo lists materials as code - name, so the exact text picks
                            ' VT01.
                            cbo.SelectedIndex = cbo.FindStringExact("VT01 - Thịt bò")
                            CType(Ctl(d, "txtSoLuong"), TextBox).Text = "0.2"
                            CType(Ctl(d, "txtDonGia"), TextBox).Text = "250000"
                            ' OK saves the line, and cmdNone then closes the dialog without adding
                            ' a further line.
                            CType(Ctl(d, "cmdOk"), Button).PerformClick()
                            CType(Ctl(d, "cmdNone"), Button).PerformClick()
                        End Sub)
                    ' The handler is called directly instead of simulating a mouse double click on
                    ' the list.
                    f.lvListview_DoubleClick(lv, EventArgs.Empty)
                    nItems = lv.Items.Count
                    f.Close()
                End Sub)
            Start.Jobs.J027_5(New String() {})
            Assert.AreEqual(2, nItems, "Add New row and the new line")
            ' The cost is 0.2 × 250000 = 50000; the unit "kg" comes from the material row, and
            ' NguoiDung2 is 1.
            Assert.AreEqual("VT01 kg 50000 1", Sql(cn, "SELECT MaVT + ' ' + DonViTinh + ' ' + CAST(CAST(ThanhTien AS INT) AS NVARCHAR) + ' ' + CAST(NguoiDung2 AS NVARCHAR) FROM DMUC_CHDinhMucSanPhamMELREMEX WHERE Parent = " & nMon))
        End Using
    End Sub

    <Test()> _
    Public Sub J027_5_TreeDrawnFromTheGroupsPassedAsACodeNameList()
        Using cn As SqlConnection = StandIn.Open()
            ' A collection with one group, ID 9001, that has no row in the database, is passed in
            ' place of the table's groups.
            Dim mColNhom As New BLData60.BLColMaTenParent("DMUC_CHNhomHang")
            mColNhom.Add(New BLData60.BLMaTenParent("DMUC_CHNhomHang") With {.ID = 9001, .Ma = "G9", .Ten = "Passed group"})
            ' The timer from Test_024.Khi closes any message box shown while the tree is built; it
            ' is disposed once the call returns.
            Dim tDong As Timer = Test_024.Khi("MessageBoxForm", Sub(m) m.Close())
            ' The form is left open by this call, so the test finds it through
            ' Application.OpenForms.
            Call New NHTransferAccount.PRIRELOR_MELREMEX_DataTransfer().CreateInputDinhMucMELREMEX(cn, mColNhom, Nothing, StandIn.User(cn))
            tDong.Dispose()
            Dim f As Form = Application.OpenForms.OfType(Of NHTransferAccount.frmTreeDinhMucSanPhamMELREMEX)().FirstOrDefault()
            Assert.IsNotNull(f)
            Dim aNodes As String() = CType(Ctl(f, "tvTree"), TreeView).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray
            f.Close()
            ' Only the group passed in appears in the tree, not the groups stored in the database.
            Assert.AreEqual(New String() {"Passed group"}, aNodes)
        End Using
    End Sub

    <Test()> _
    Public Sub ExcelSheetImportedFromRowThreeToTheFirstBlankCode()
        ' Mono's file dialog opens on the desktop folder and stops with a message where there is none.
        Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory))
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            Material(cn)
            Sql(cn, "INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES ('R6', 'Excel group')")
            Sql(cn, "INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, NhomHang) VALUES ('BUN', N'Bún chả', " & Sql(cn, "SELECT MAX(ID) FROM DMUC_CHNhomHang") & ")")
            Dim nMon As Integer = Sql(cn, "SELECT MAX(ID) FROM DMUC_CHHangHoaDichVu")
            UI.WhenShown(Of NHTransferAccount.frmTreeDinhMucSanPhamMELREMEX)(
                Sub(f)
                    Dim tv As TreeView = Ctl(f, "tvTree")
                    Dim nod As TreeNode = tv.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "Excel group")
                    ' The group node and then its dish are selected, so the import applies to that
                    ' dish.
                    tv.SelectedNode = nod
                    tv.SelectedNode = nod.Nodes(0)
                    ' The file dialog: the file name typed, then Open.
                    Dim t As New Timer With {.Interval = 100}
                    ' The file dialog is modal, so the timer keeps polling from within its message
                    ' loop until a visible form other than f appears.
                    AddHandler t.Tick, Sub()
                                           Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Visible AndAlso x IsNot f)
                                           If d Is Nothing Then Return
                                           ' Stopping first keeps a later tick from typing into
                                           ' the dialog again.
                                           t.Stop()
                                           Dim all As List(Of Control) = d.Controls.Cast(Of Control).ToList
                                           ' The file-name box is the combo box of exactly type
                                           ' ComboBox whose text is still empty.
                                           all.OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.Text = "").Text = IO.Path.Combine(StandIn.Root, "tests", "Test.027.xlsx")
                                           all.OfType(Of Button).First(Function(c) c.Text = "Open").PerformClick()
                                       End Sub
                    t.Start()
                    ' MenuItem2 starts the Excel import; it returns once the dialog has closed and
                    ' the file has been read.
                    CType(Ctl(f, "MenuItem2"), MenuItem).PerformClick()
                    f.Close()
                End Sub)
            Start.Jobs.J027_5(New String() {})
            ' Row 3 is taken, row 4's unknown code skipped, and row 6 lies past the blank row 5.
            Assert.AreEqual("12000 0.5 6000 Nước dùng kg", Sql(cn, "SELECT CAST(CAST(DonGia AS INT) AS NVARCHAR) + ' ' + CAST(SoLuong AS NVARCHAR) + ' ' + CAST(CAST(ThanhTien AS INT) AS NVARCHAR) + ' ' + GhiChu + ' ' + DonViTinh FROM DMUC_CHDinhMucSanPhamMELREMEX WHERE Parent = " & nMon))
        End Using
    End Sub

    <Test()> _
    Public Sub J027_6_RoomConsumablesEnteredAreSavedAndListedOnce()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            Material(cn)
            Sql(cn, "INSERT INTO DMUC_FOLoaiPhong (Ma, Ten) VALUES ('STD', 'Standard')")
            ' Room 601 gets the room type just inserted, found as MAX(ID).
            Sql(cn, "INSERT INTO DMUC_FOPhong (So, Loai) VALUES ('601', " & Sql(cn, "SELECT MAX(ID) FROM DMUC_FOLoaiPhong") & ")")
            Dim nPhong As Integer = Sql(cn, "SELECT MAX(ID) FROM DMUC_FOPhong")
            Dim nItems As Integer
            UI.WhenShown(Of NHTransferAccount.frmTreeDinhMucAmenities)(
                Sub(f)
                    Dim tv As TreeView = Ctl(f, "tvTree"), lv As ListView = Ctl(f, "lvListview")
                    ' The tree lists rooms as number - type code under its first root node.
                    tv.SelectedNode = tv.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "601 - STD")
                    lv.Items(0).Selected = True
                    UI.WhenShown(Of NHTransferAccount.frmChiTietDinhMucAmenitiesMELREMEX)(
                        Sub(d)
                            Dim cbo As ComboBox = Ctl(d, "cboVatTu")
                            For Each sSoLuong As String In New String() {"2", "3"}
                                ' The first material in the combo is chosen again for each line,
                                ' because saving may clear the selection.
                                cbo.SelectedIndex = 0
                                CType(Ctl(d, "txtSoLuong"), TextBox).Text = sSoLuong
                                ' Each OK saves one line and leaves the dialog open, so the two
                                ' quantities become two separate rows.
                                CType(Ctl(d, "cmdOk"), Button).PerformClick()
                            Next
                            CType(Ctl(d, "cmdNone"), Button).PerformClick()
                        End Sub)
                    f.lvListview_DoubleClick(lv, EventArgs.Empty)
                    nItems = lv.Items.Count
                    f.Close()
                End Sub)
            Start.Jobs.J027_6(New String() {})
            ' The list shows the Add New row and both saved lines, so 3 items.
            Assert.AreEqual(3, nItems, "Add New row and the two lines")
            ' The quantities 2 and 3 add up to 5; the Room ID and RoomNo must both match the room.
            Assert.AreEqual(5.0, Sql(cn, "SELECT SUM(SoLuong) FROM DMUC_CHDoTieuHaoPhong WHERE Room = " & nPhong & " AND RoomNo = '601' AND NguoiDung2 = 1"))
        End Using
    End Sub

    <Test()> _
    Public Sub J027_6_ConsumableTheDatabaseRefusesToDeleteStaysListedAndUnlogged()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            Material(cn)
            Sql(cn, "INSERT INTO DMUC_FOLoaiPhong (Ma, Ten) VALUES ('SUP', 'Superior')")
            Sql(cn, "INSERT INTO DMUC_FOPhong (So, Loai) VALUES ('602', " & Sql(cn, "SELECT MAX(ID) FROM DMUC_FOLoaiPhong") & ")")
            ' A consumable line of 2 of VT01 is added directly for room 602, so the form has a
            ' line to delete.
            Sql(cn, "INSERT INTO DMUC_CHDoTieuHaoPhong (Room, RoomNo, Ma_VT_MELREMEX, SoLuong) VALUES (" & Sql(cn, "SELECT MAX(ID) FROM DMUC_FOPhong") & ", '602', 'VT01', 2)")
            Dim nItem As Integer = Sql(cn, "SELECT MAX(ID) FROM DMUC_CHDoTieuHaoPhong")
            Dim nItems As Integer
            ' The database refuses the deletion; OK confirms it, and the error is closed.
            Sql(cn, "ALTER PROCEDURE [dbo].[DMUC_CHDoTieuHaoPhong_Delete] @mvarID int AS RAISERROR(N'Refused', 16, 1)")
            Try
                UI.WhenShown(Of NHTransferAccount.frmTreeDinhMucAmenities)(
                    Sub(f)
                        Dim tv As TreeView = Ctl(f, "tvTree"), lv As ListView = Ctl(f, "lvListview")
                        tv.SelectedNode = tv.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(n) n.Text = "602 - SUP")
                        ' Item 1 is the stored line; item 0 is the Add New row.
                        lv.Items(1).Selected = True
                        ' The confirmation box titled as shown is accepted with OK, and any other
                        ' message box, here the error, is closed.
                        Dim tHoi As Timer = Test_024.Khi("MessageBoxForm", Sub(m) If m.Text = "Xoá đối tượng" Then m.Controls.OfType(Of Button)().First(Function(b) b.Text.Contains("OK")).PerformClick() Else m.Close(), True)
                        f.mnuDeleteObject_Click(Nothing, EventArgs.Empty)
                        tHoi.Dispose()
                        nItems = lv.Items.Count
                        f.Close()
                    End Sub)
                Start.Jobs.J027_6(New String() {})
            Finally
                ' The procedure is restored in Finally, so tests that run later can delete lines
                ' again even if this test fails.
                Sql(cn, "ALTER PROCEDURE [dbo].[DMUC_CHDoTieuHaoPhong_Delete] @mvarID int AS DELETE FROM [dbo].[DMUC_CHDoTieuHaoPhong] WHERE ID = @mvarID")
            End Try
            Assert.AreEqual(2, nItems, "Add New row and the line kept")
            ' No activity log row is written for the line the database refused to delete.
            Assert.AreEqual(0, Sql(cn, "SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 204 AND ObjectID = " & nItem))
        End Using
    End Sub

    <Test()> _
    Public Sub J027_7_RevenueRowPickedInTheList()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Sql(cn, "INSERT INTO View_DOANH_THU (SoPhong, MaTK3, GhiChu, TongSo) VALUES ('702', '5113', N'Tiền phòng', 1500000)")
            UI.WhenShown(Of Form)(Sub(f)
                                      Dim g As Xceed.Grid.GridControl = Ctl(f, "Grid")
                                      Dim i As Integer = g.DataRows.ToList.FindIndex(Function(r) CType(r.Tag, NHTransferAccount.View_DOANH_THU_Cls).SoPhong = "702")
                                      ' Any cell of the matching row may be made current;
                                      ' cmdSelect acts on that row.
                                      g.View.CurrentCell = g.View.Rows(i).Cells(1)
                                      CType(Ctl(f, "cmdSelect"), Button).PerformClick()
                                  End Sub)
            ' The job prints the selected room, account and total.
            StringAssert.Contains("Selected: 702 5113 1500000", Output(Sub() Start.Jobs.J027_7(New String() {})))
        End Using
    End Sub

    <Test()> _
    Public Sub J027_7_BothListsShowTheSelectedRowsRoomAndAccountInBoxesThatStandApart()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Sql(cn, "INSERT INTO View_DOANH_THU (SoPhong, MaTK3, GhiChu, TongSo) VALUES ('719', '1311', N'Phòng', 7)")
            Sql(cn, "INSERT INTO View_TIEN_THU_DUOC (SoPhong, FullName, MaTK3, TongSo) VALUES ('719', N'Trần Bình', '1311', 7)")
            For Each sList As String In New String() {"revenue", "collected"}
                Dim aSeen As New List(Of String)
                UI.WhenShown(Of Form)(Sub(f)
                                          Dim g As Xceed.Grid.GridControl = Ctl(f, "Grid")
                                          ' Tag is read late-bound, so the same lambda works for
                                          ' rows of both the revenue list and the collected list.
                                          Dim i As Integer = g.DataRows.ToList.FindIndex(Function(r) r.Tag.SoPhong = "719")
                                          g.View.CurrentCell = g.View.Rows(i).Cells(1)
                                          Dim aBox As List(Of TextBox) = f.Controls.OfType(Of TextBox)().Where(Function(x) x.Name <> "txtFind").ToList
                                          ' A box is recorded only if its bounds overlap another
                                          ' text box's, so one entry alone in aSeen means no boxes
                                          ' overlap.
                                          aSeen.AddRange(aBox.Where(Function(a) aBox.Any(Function(b) b IsNot a AndAlso b.Bounds.IntersectsWith(a.Bounds))).Select(Function(a) a.Name))
                                          aSeen.Add(Ctl(f, "txtSoPhong").Text & " " & Ctl(f, "txtMaTK3").Text)
                                          CType(Ctl(f, "cmdClose"), Button).PerformClick()
                                      End Sub)
                Start.Jobs.J027_7(New String() {sList})
                ' The single entry also shows that the room and account boxes show the values of
                ' the current row.
                Assert.AreEqual(New String() {"719 1311"}, aSeen.ToArray, sList)
            Next
        End Using
    End Sub

    <Test()> _
    Public Sub J027_8_RowFetchedByIdDirectAndThroughTheProcedure()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            Sql(cn, "INSERT INTO View_TIEN_THU_DUOC (SoPhong, FullName, TongSo) VALUES ('808', N'Nguyễn An', 42)")
            Dim sID As String = Sql(cn, "SELECT MAX(ID) FROM View_TIEN_THU_DUOC")
            StringAssert.Contains("FullName = Nguyễn An", Output(Sub() Start.Jobs.J027_8(New String() {"View_TIEN_THU_DUOC", sID})))
            ' The third argument "sp" fetches the same row through the stored procedure instead of
            ' a direct query.
            StringAssert.Contains("SoPhong = 808", Output(Sub() Start.Jobs.J027_8(New String() {"View_TIEN_THU_DUOC", sID, "sp"})))
            ' An ID with no row makes the job print this text, with no exception.
            StringAssert.Contains("Not found", Output(Sub() Start.Jobs.J027_8(New String() {"View_TIEN_THU_DUOC", "999999"})))
            ' GetRowById is expected to throw ArgumentException for this schema-qualified table
            ' name.
            Assert.Throws(Of ArgumentException)(Sub() NHTransferAccount.DatabaseHelper.GetRowById(cn, "dbo.View_TIEN_THU_DUOC", 1))
        End Using
    End Sub

End Class
