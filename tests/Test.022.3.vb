''' <summary>
''' 022_BFOInHouseRoom05, second set of stay commands of Start: what they print and the rows they leave.
''' </summary>
<TestFixture()> _
Public Class Test_022_3
    Inherits Test_022_Stand

    <Test()> _
    Public Sub J022_16_ExtraChargeSavedLoadedCountedAsExtraBedAndDeleted()
        Scalar("UPDATE DMUC_CHHotelOptions SET GiaTri = N'EB16' WHERE Ten = N'ExtraBed'")
        Try
            Dim out As String = Run(AddressOf Start.Jobs.J022_16, "77", "EB16", "2", "15", "2026/07/04")
            StringAssert.Contains("Loaded: stay 77, 2 x 15 = 30, 2026/07/04", out)
            StringAssert.Contains("Extra beds: 2", out)
            StringAssert.Contains("Deleted: True", out)
            Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOExtraCharge WHERE InHouse = 77"))
        Finally
            Scalar("UPDATE DMUC_CHHotelOptions SET GiaTri = N'0' WHERE Ten = N'ExtraBed'")
        End Try
    End Sub

    <Test()> _
    Public Sub J022_18_QueuedRoomSavedWithAuditLoadedBackAndDeleted()
        Dim nAudit As Integer = Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 131")
        Dim out As String = Run(AddressOf Start.Jobs.J022_18, "Le Hoa", "305", "2026/08/01 14:30", "2")
        StringAssert.Contains("Loaded: Le Hoa, room 305, 2026/08/01 14:30, priority 2", out)
        StringAssert.Contains("Deleted: True", out)
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOQueueRooms WHERE GuestsFullName = N'Le Hoa'"))
        Assert.Less(nAudit, Scalar("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 131"))
    End Sub

    <Test()> _
    Public Sub J022_21_HotelTypedInTheDialogIsSavedAndListed()
        Test_024.Khi("ZENNOLIX_DATA_KhachSan_Frm", Sub(f) Test_024.Go(f, "txtMa", "HN01", "txtHotelName", "Hanoi Lake", "txtNgayBatDau", "2026/01/15", "cmdOk", "cmdNone"))
        Dim out As String = Run(AddressOf Start.Jobs.J022_21)
        StringAssert.Contains(" HN01 Hanoi Lake, from 2026/01/15", out)
        Assert.AreEqual("Hanoi Lake", Scalar("SELECT HotelName FROM DATA_KhachSan WHERE Ma = N'HN01'"))
    End Sub

    <Test()> _
    Public Sub J022_15_FlightsOfAStaySavedLoadedBackAndDeleted()
        Dim out As String = Run(AddressOf Start.Jobs.J022_15, "88", "VN123", "2026/09/01 07:45", "VN456", "2026/09/05 21:10")
        StringAssert.Contains("Loaded: stay 88, VN123 2026/09/01 07:45, VN456 2026/09/05 21:10", out)
        StringAssert.Contains("Deleted: True", out)
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOFlyInformation WHERE Parent = 88"))
    End Sub

    <Test()> _
    Public Sub J022_17_OccupancyRowSavedLoadedBackAndPurgedByStay()
        Dim out As String = Run(AddressOf Start.Jobs.J022_17, "99", "DLX", "3", "95.5", "2026/10/02")
        StringAssert.Contains("Loaded: stay 99, 3 x DLX at 95.5, 2026/10/02", out)
        StringAssert.Contains("Purged: True", out)
        Assert.AreEqual(0, Scalar("SELECT COUNT(*) FROM DATA_FOOccupied WHERE TSRoomID = 99"))
    End Sub

    ''' <summary>
    ''' The event's contract print as frmFOEvents.cmdPrint runs it: the template is looked up under its
    ''' encrypted title (none stored: the one shipped in reports\), loaded, and the preview shows the event.
    ''' </summary>
    <Test()> _
    Public Sub J022_14_ContractPrintFindsTheShippedTemplateAndPreviewsTheEvent()
        Dim f As Object = Activator.CreateInstance(GetType(BFOInHouseRoom05.BFOEvents).Assembly.GetType("BFOInHouseRoom05.frmFOEvents"))
        f.DBW = cn
        Dim sTen As String = "FOEventContract"
        f.Encrypting(sTen)
        Dim rpt As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        rpt.Load(f.GetFileNameReports(sTen))
        f.Dispose()
        Dim p As New BFOInHouseRoom05.clsPrintEvents With {.AdoOpen = cn, .ReportObject = rpt, .PrintWhat = BFOInHouseRoom05.clsPrintEvents.TypePrint.PrintContract}
        p.ObjectEvent = New BFOInHouseRoom05.BFOEvents With {.NumberRef = "HD14", .DiaDiem = "Sảnh A"}
        Dim r As DataRow = Nothing
        UI.WhenShown(Of PRINT_Reports.frmPreview)(Sub(v)
                                                      r = CType(v.Controls.OfType(Of DataGridView)().First().DataSource, DataTable).Rows(0)
                                                      v.Close()
                                                  End Sub)
        p.PrintReport()
        Assert.AreEqual("HD14 | Sảnh A", r("SoHD") & " | " & r("DaiDienA"))
    End Sub

    <Test()> _
    Public Sub J022_22_PickingAGroupInTheTreeListsItsGoods()
        Dim nNhom As Integer = Scalar("INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES (N'BQ22', N'Banquet drinks'); SELECT SCOPE_IDENTITY()")
        Scalar("INSERT INTO DMUC_CHVatTu (Ma, Ten, NhomHang) VALUES (N'JU22', N'Orange juice', " & nNhom & ")")
        Dim aThay As New List(Of String)
        Test_024.Khi("frmTreeList", Sub(f)
                                        Dim tv As TreeView = Test_024.O(f, "tvTree")
                                        tv.SelectedNode = tv.Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Banquet drinks")
                                        For Each itm As ListViewItem In CType(Test_024.O(f, "lvListview"), ListView).Items
                                            aThay.Add(itm.Text & " " & itm.SubItems(1).Text)
                                        Next
                                        Test_024.Go(f, "cmdClose")
                                    End Sub)
        Start.Jobs.J022_22(New String() {})
        CollectionAssert.Contains(aThay, "JU22 Orange juice")
    End Sub

    <Test()> _
    Public Sub J022_14_DepositTypedInTheDialogIsSavedAndListed()
        Test_024.Khi("DATA_FOEventDeposite_frm", Sub(f) Test_024.Go(f, "txtNgayThang", "2026/11/20", "txtNguoiDat", "Pham Minh", "txtSoTien", "500", "txtPaymentBy", "CASH", "cmdOk", "cmdNone"))
        Dim out As String = Run(AddressOf Start.Jobs.J022_14)
        StringAssert.Contains(": 2026/11/20 Pham Minh 500 by CASH", out)
        Assert.AreEqual(500, Scalar("SELECT SoTien FROM DATA_FOEventDeposite WHERE NguoiDat = N'Pham Minh'"))
    End Sub

End Class
