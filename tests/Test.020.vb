''' <summary>
''' 020_QuaveTec: each folio command of Start worked as a user works it, typing into the real
''' dialogs and pressing their buttons; the rows are then read back from the stand-in.
''' </summary>
<TestFixture()> _
Public Class Test_020

    ''' <summary>
    ''' Per instance; SetUp clears it and TearDown fails the test unless it is empty.
    ''' </summary>
    Private mLoi As New List(Of String)
    ''' <summary>
    ''' The message-box watcher, kept so J020_2 can pause it and TearDown can dispose it.
    ''' </summary>
    Private mCanh As Timer
    ''' <summary>
    ''' One connection shared by the program and Doc, so Doc reads through the same connection the
    ''' program writes on.
    ''' </summary>
    Private cn As SqlConnection

    <SetUp()> _
    Public Sub MoKetNoi()
        cn = StandIn.Open()
        Start.Program.DBWork = cn
        ' The logged-in user comes from StandIn.User on the same connection.
        Start.Program.UserLogin = StandIn.User(cn)
        mLoi.Clear()
        ' A message box would wait for a user: it is noted and closed, and fails the test.
        mCanh = Khi("MessageBoxForm", Sub(f)
                                           mLoi.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text)))
                                           f.Close()
                                       End Sub, True)
    End Sub

    <TearDown()> _
    Public Sub DongKetNoi()
        ' Disposing the watcher stops it before the connection closes.
        mCanh.Dispose()
        cn.Close()
        Assert.IsEmpty(mLoi)
    End Sub

    <Test()> _
    Public Sub J020_1_TotalsAnalysisAndSplitOfABill()
        ' TaoBill gives the new bill of stay 9201.
        Dim nBill As Integer = TaoBill(9201)
        ' All lines share one GUID, which is read back later through col(0).
        Dim g As Guid = Guid.NewGuid()
        ' Each entry is FlagParent, Tag, Status and ThanhTien; the amounts 100 + 10 + 11 + 50 + 5
        ' give the Charges of 176 checked below.
        For Each l As Object() In New Object()() {New Object() {1, 1, 0, 100.0}, New Object() {1, 2, 0, 10.0}, New Object() {1, 3, 0, 11.0},
                                                  New Object() {2, 4, 0, 50.0}, New Object() {7, 0, 1, 5.0}}
            Dim f As New QuaveTec.BFOFolio
            f.DBWork = cn
            f.Parent = nBill
            f.Ma = "F020"
            f.FlagParent = l(0)
            f.Tag = l(1)
            f.Status = l(2)
            f.ThanhTien = l(3)
            f.InHouse = 9201
            f.ParentGUID = g
            ' Save returns True only for a saved line, so a failed save stops the test here.
            Assert.IsTrue(f.Save())
        Next
        ' A payment of 80 posted as the program posts it: saved, cast to its credit line, taken over by the bill.
        Dim p As New QuaveTec.BFOPayment
        p.DBWork = cn
        p.Parent = nBill
        p.PaymentBy.ID = 1
        p.SoTien = 80
        p.Save()
        Dim line As QuaveTec.BFOFolio = Nothing
        ' line is Nothing before this call and is used right after it, so the call is what
        ' supplies the credit line.
        p.UpadateFolioFB(line, 0)
        line.Parent = nBill
        line.UpdateParent(1)
        ' Chay captures what the command prints; the bill ID is passed as a string argument.
        Dim s As String = Chay(Sub() Start.Jobs.J020_1(New String() {"bill", nBill}))
        ' Balance is 176 + 80 = 256, since it adds the payment's line to the charges.
        StringAssert.Contains("Charges 176 | Balance 256 | Paid 80 | Unpaid 86", s)
        StringAssert.Contains("SC 10 | VAT 11 | Room 100 x1 | MiniBar 50 x1 | Laundry 0 x0", s)
        StringAssert.Contains("Split SC/VAT/Room/MiniBar/Laundry/Restaurant/Other/Payment/Rebate: 1 1 1 1 0 0 0 1 1", s)
        ' The stay's list reads the short layout and stamps the stay as InHouseFrom.
        StringAssert.Contains("Charges 176 | Balance 256", Chay(Sub() Start.Jobs.J020_1(New String() {"stay", "9201"})))
        Dim col As New QuaveTec.BFOColFolio
        col.DBWork = cn
        col.LoadByInHouse(9201)
        ' The GUID was kept on the saved lines.
        Assert.AreEqual(g, col(0).ParentGUID)
        Assert.AreEqual(9201, col(0).InHouseFrom)
        ' Receipt and minibar lines count as revenue, the payment (FlagParent 9) and the rebate do not.
        Assert.AreEqual(171.0, QuaveTec.BFOGroupFolio.GetTotalRevenueGroupFolio(cn, nBill))
        Chay(Sub() Start.Jobs.J020_1(New String() {"ma", "F020", "xoa"}))
        ' The "xoa" run with code F020 removed every line with that code on this bill.
        Assert.AreEqual(0, Doc("SELECT COUNT(*) FROM DATA_FOFolio WHERE Ma = N'F020' AND Parent = " & nBill))
    End Sub

    <Test()> _
    Public Sub J020_2_LinesEnteredInTheDialogJoinTheBillThenACorrection()
        Dim nBill As Integer = TaoBill(9202)
        ' One dialog session enters two lines, 120 and 30, and cmdNone ends it.
        Khi("frmFolio", Sub(f) Go(f, "txtThanhTien", "120", "cmdOk", "txtThanhTien", "30", "cmdOk", "cmdNone"))
        Chay(Sub() Start.Jobs.J020_2(New String() {nBill}))
        ' 120 + 30 = 150.
        Assert.AreEqual(150.0, Doc("SELECT SUM(ThanhTien) FROM DATA_FOFolio WHERE Parent = " & nBill & " AND NguoiDung = 1"))
        ' The first line's ID; the loop below takes the second line to have the next ID.
        Dim nLine As Integer = Doc("SELECT MIN(ID) FROM DATA_FOFolio WHERE Parent = " & nBill)
        ' Both lines are listed under the bill's stay and under today, the server's date, and counted.
        StringAssert.Contains("Charges 150 | Balance 150 | Paid 0 | Unpaid 150", Chay(Sub() Start.Jobs.J020_1(New String() {"stay", "9202"})))
        Dim sHomNay As String = Date.Today.ToString("yyyy-MM-dd")
        Dim sNgay As String = Chay(Sub() Start.Jobs.J020_1(New String() {"ngay", sHomNay, sHomNay}))
        For Each n As Integer In {nLine, nLine + 1}
            ' Under (?m), ^ matches at each line start, so each ID must begin a printed line,
            ' followed by " | ".
            StringAssert.IsMatch("(?m)^" & n & " \| ", sNgay)
        Next
        ' A correction: the description is changed and the confirmation answered.
        Khi("frmFolio", Sub(f)
                            ' Queued inside the folio action before cmdCorrect is pressed, because
                            ' that click shows the confirmation modally; it presses the button
                            ' whose text contains "OK".
                            Khi("MessageBoxForm", Sub(m) m.Controls.OfType(Of Button)().First(Function(b) b.Text.Contains("OK")).PerformClick())
                            Go(f, "txtDienGiai", "Sai phong", "cmdCorrect")
                        End Sub)
        ' The general watcher is paused so it does not close the expected confirmation as a
        ' failure; it is started again after the command.
        mCanh.Stop()
        Chay(Sub() Start.Jobs.J020_2(New String() {nBill, "dieuchinh", nLine}))
        mCanh.Start()
        ' The corrected line now has the Correction status.
        Assert.AreEqual(IxdaLio.BHMDefineTypeObject.TypeStatus.Correction, CType(Doc("SELECT Status FROM DATA_FOFolio WHERE ID = " & nLine), IxdaLio.BHMDefineTypeObject.TypeStatus))
        Assert.AreEqual("Sai phong", Doc("SELECT DienGiai FROM DATA_FOFolio WHERE ID = " & nLine))
    End Sub

    <Test()> _
    Public Sub J020_3_BillsOfAStayEditedInTheDialogThenDeletedWithTheirLines()
        ' "tao" with stay 9203 and count 2 makes two bills, and the output names the first.
        Dim s As String = Chay(Sub() Start.Jobs.J020_3(New String() {"tao", "9203", "2"}))
        Assert.AreEqual(2, Doc("SELECT COUNT(*) FROM DATA_FOGroupFolio WHERE InHouse = 9203"))
        Dim nBill As Integer = Doc("SELECT MIN(ID) FROM DATA_FOGroupFolio WHERE InHouse = 9203")
        StringAssert.Contains("First bill: " & nBill, s)
        ' The bill dialog's number is changed and saved with OK.
        Khi("frmGroupFolio", Sub(f) Go(f, "txtSo", "B-020", "cmdOk"))
        s = Chay(Sub() Start.Jobs.J020_3(New String() {nBill}))
        ' No lines are on the bill yet, so its revenue is 0.
        StringAssert.Contains("Stay 9203 | Revenue 0", s)
        Assert.AreEqual("B-020", Doc("SELECT So FROM DATA_FOGroupFolio WHERE ID = " & nBill))
        ' Inserted twice by CreateGroupFolio, updated once by the dialog (table 53: 72 insert, 71 update).
        Assert.AreEqual(1, Doc("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 53 AND ActionID = 71 AND ObjectID = " & nBill))
        ' A line is added so the delete below must remove lines together with the bill.
        Dim l As New QuaveTec.BFOFolio
        l.DBWork = cn
        l.Parent = nBill
        l.ThanhTien = 10
        l.Save()
        Chay(Sub() Start.Jobs.J020_3(New String() {nBill, "xoa"}))
        ' No lines are left under the deleted bill.
        Assert.AreEqual(0, Doc("SELECT COUNT(*) FROM DATA_FOFolio WHERE Parent = " & nBill))
        Assert.AreEqual(0, Doc("SELECT COUNT(*) FROM DATA_FOGroupFolio WHERE ID = " & nBill))
    End Sub

    <Test()> _
    Public Sub J020_4_CashPaymentCountsAsPaidThenEditedAndDeletedByKey()
        Dim nBill As Integer = TaoBill(9204)
        ' A receipt charge of 600000 gives the bill something to pay.
        Dim c As New QuaveTec.BFOFolio
        c.DBWork = cn
        c.Parent = nBill
        c.FlagParent = IxdaLio.BHMDefineTypeObject.TypeFlagParent.eReceipt
        c.ThanhTien = 600000
        c.Save()
        Khi("frmPayment", Sub(f)
                              ' The first payment method is chosen, which the test name takes to
                              ' be cash.
                              CType(O(f, "cboPaymentBy"), ComboBox).SelectedIndex = 0
                              Go(f, "txtSoTien", "500000", "txtExchangeRate", "23.5", "cmdOk")
                          End Sub)
        Chay(Sub() Start.Jobs.J020_4(New String() {nBill}))
        Dim nPay As Integer = Doc("SELECT ID FROM DATA_FOGroupFolioPayment WHERE Parent = " & nBill)
        Assert.AreEqual(1, Doc("SELECT DonViTienTe FROM DATA_FOGroupFolioPayment WHERE ID = " & nPay))
        Assert.AreEqual(23.5, Doc("SELECT ExchangeRate FROM DATA_FOGroupFolioPayment WHERE ID = " & nPay))
        ' Criteria for the payment's credit line: same bill, ParentRoot equal to the payment's ID,
        ' FlagParent 9.
        Dim sDong As String = "FROM DATA_FOFolio WHERE Parent = " & nBill & " AND ParentRoot = " & nPay & " AND FlagParent = 9 AND FlagType = 1 AND MaTK = N'90001' AND DienGiai = N'Cash - VND'"
        Assert.AreEqual(500000.0, Doc("SELECT ThanhTien1 " & sDong))
        ' The bill's totals count it as paid (Balance sums every line's amount).
        StringAssert.Contains("Charges 600000 | Balance 1100000 | Paid 500000 | Unpaid 100000", Chay(Sub() Start.Jobs.J020_1(New String() {"bill", nBill})))
        ' Editing the payment rewrites the same credit line, and what the bill counts.
        Khi("frmPayment", Sub(f) Go(f, "txtSoTien", "450000", "cmdOk"))
        ' Passing the payment's ID opens that payment for editing.
        Chay(Sub() Start.Jobs.J020_4(New String() {nBill, nPay}))
        Assert.AreEqual(450000.0, Doc("SELECT ThanhTien1 " & sDong))
        ' 600000 − 450000 = 150000 unpaid.
        StringAssert.Contains("Paid 450000 | Unpaid 150000", Chay(Sub() Start.Jobs.J020_1(New String() {"bill", nBill})))
        ' Deleted by its key (ParentRoot 0, location 0), as a payment entered for a bill carries it.
        Chay(Sub() Start.Jobs.J020_4(New String() {"xoavitri", "0", "0"}))
        ' The payment row is gone.
        Assert.AreEqual(0, Doc("SELECT COUNT(*) FROM DATA_FOGroupFolioPayment WHERE ID = " & nPay))
    End Sub

    <Test()> _
    Public Sub J020_4_CreditCardPaymentPostsToItsCardMakersAccount()
        Dim nBill As Integer = TaoBill(9205)
        Khi("frmPayment", Sub(f)
                              CType(O(f, "cboPaymentBy"), ComboBox).SelectedIndex = 1
                              Dim cbo As ComboBox = O(f, "cboCCMadeBy")
                              ' The card maker is picked by its exact display text.
                              cbo.SelectedIndex = cbo.FindStringExact("JCB")
                              Go(f, "txtSoTien", "200", "txtCCNumber", "4111111111111111", "cmdOk")
                          End Sub)
        Chay(Sub() Start.Jobs.J020_4(New String() {nBill}))
        Assert.AreEqual(4, Doc("SELECT CCMadeBy FROM DATA_FOGroupFolioPayment WHERE Parent = " & nBill))
        ' The payment's credit line carries the card maker's account code.
        Assert.AreEqual("90006", Doc("SELECT MaTK FROM DATA_FOFolio WHERE FlagParent = 9 AND Parent = " & nBill))
    End Sub

    <Test()> _
    Public Sub J020_5_InvoicesEnteredOneAfterTheOther()
        ' Two invoices are entered in one session; the second sets only its number and amount, and
        ' cmdNone ends the dialog.
        Khi("frmInvoiceVAT", Sub(f) Go(f, "txtSo", "HD020", "txtSoTien", "1100000", "txtGuestName", "Nguyen Van A", "txtVATCode", "0101", "cmdOk",
                                      "txtSo", "HD021", "txtSoTien", "220000", "cmdOk", "cmdNone"))
        Dim s As String = Chay(Sub() Start.Jobs.J020_5(New String() {}))
        StringAssert.Contains("| HD021 | 220000 |", s)
        ' The first invoice's guest name was saved with its other fields.
        Assert.AreEqual("Nguyen Van A", Doc("SELECT GuestName FROM DATA_FOInvoiceVAT WHERE So = N'HD020' AND SoTien = 1100000 AND VATCode = N'0101' AND NguoiDung = 1"))
    End Sub

#Region " Helpers "
    ''' <summary>A new bill of stay nStay, as the stay makes its first one; returns its ID.</summary>
    Private Function TaoBill(ByVal nStay As Integer) As Integer
        ' "tao" with count 1 makes one bill for the stay.
        Chay(Sub() Start.Jobs.J020_3(New String() {"tao", nStay, "1"}))
        ' The stay's largest bill ID is taken as the bill just made.
        Return Doc("SELECT MAX(ID) FROM DATA_FOGroupFolio WHERE InHouse = " & nStay)
    End Function

    ''' <summary>Runs a command and returns what it printed.</summary>
    Private Shared Function Chay(ByVal lenh As Action) As String
        Dim cu As IO.TextWriter = Console.Out, w As New IO.StringWriter
        ' Console.Out is swapped for a StringWriter and restored in Finally, so later output is
        ' not lost even if the command throws.
        Console.SetOut(w)
        Try
            lenh()
        Finally
            Console.SetOut(cu)
        End Try
        Return w.ToString()
    End Function

    ''' <summary>
    ''' Runs action on the next visible form whose class is named sForm (the dialogs are Friend);
    ''' bLap keeps watching after that.
    ''' </summary>
    Private Shared Function Khi(ByVal sForm As String, ByVal action As Action(Of Form), Optional ByVal bLap As Boolean = False) As Timer
        ' Same polling as Test_019's Khi, every 50 ms, but an action's exception is not caught
        ' here.
        Dim t As New Timer()
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               Dim f As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.Visible AndAlso x.GetType().Name = sForm)
                               If f Is Nothing Then Return
                               If Not bLap Then t.Stop()
                               action(f)
                           End Sub
        t.Start()
        ' Returned so the caller can stop or dispose it; SetUp keeps the message-box watcher in
        ' mCanh.
        Return t
    End Function

    Private Shared Function O(ByVal f As Form, ByVal sTen As String) As Control
        ' Searches nested containers; a missing name throws on the empty result.
        Return f.Controls.Find(sTen, True)(0)
    End Function

    ''' <summary>
    ''' Works a dialog: a box's name is followed by the text typed into it; a button's name
    ''' ("cmd...") presses it.
    ''' </summary>
    Private Shared Sub Go(ByVal f As Form, ByVal ParamArray aGo() As String)
        Dim i As Integer = 0
        Do While i < aGo.Length
            If aGo(i).StartsWith("cmd") Then
                CType(O(f, aGo(i)), Button).PerformClick()
            Else
                ' A box name takes the next item as its text, and i skips past that text.
                O(f, aGo(i)).Text = aGo(i + 1)
                i += 1
            End If
            i += 1
        Loop
    End Sub

    Private Function Doc(ByVal sSQL As String) As Object
        ' Runs on the shared cn with no parameters; the SQL is built by the caller.
        Return New SqlCommand(sSQL, cn).ExecuteScalar()
    End Function
#End Region

    <Test()> _
    Public Sub J020_2_LineDatedAfterThe12thEditedUnderADayFirstCulture()
        Dim l As New QuaveTec.BFOFolio
        l.DBWork = cn
        l.Parent = TaoBill(9207)
        ' The 25th cannot be read as a month, so the edit only works if the date is read in the
        ' order it was written.
        l.NgayThang = New Date(2026, 12, 25)
        l.ThanhTien = 100
        l.Save()
        Dim cu As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        ' vi-VN writes the day first; the old culture is restored in Finally so later tests are
        ' not affected.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("vi-VN")
        Try
            Khi("frmFolio", Sub(f)
                                Try
                                    Go(f, "txtThanhTien", "250", "cmdOk")
                                Catch ex As Exception
                                    ' A failure is noted, so TearDown fails the test, and the
                                    ' dialog is not left open.
                                    mLoi.Add(ex.Message)
                                End Try
                                ' DialogResult stays None when OK did not close the dialog, and
                                ' Cancel then lets the command return.
                                If f.DialogResult = DialogResult.None Then Go(f, "cmdCancel")
                            End Sub)
            Chay(Sub() Start.Jobs.J020_2(New String() {l.Parent, "sua", l.ID}))
        Finally
            System.Threading.Thread.CurrentThread.CurrentCulture = cu
        End Try
        ' The amount typed in the dialog was saved.
        Assert.AreEqual(250.0, Doc("SELECT ThanhTien FROM DATA_FOFolio WHERE ID = " & l.ID))
    End Sub

    <Test()> _
    Public Sub J020_4_CardNumberWrittenInGroupsIsAccepted()
        Dim nBill As Integer = TaoBill(9206)
        Khi("frmPayment", Sub(f)
                              CType(O(f, "cboPaymentBy"), ComboBox).SelectedIndex = 1
                              CType(O(f, "cboCCMadeBy"), ComboBox).SelectedIndex = 0
                              Go(f, "txtSoTien", "200", "txtCCNumber", "4111 1111 1111 1111", "cmdOk")
                              ' If the number is rejected, Cancel lets the command return, and the
                              ' count below fails.
                              If f.DialogResult = DialogResult.None Then Go(f, "cmdCancel")
                          End Sub)
        Chay(Sub() Start.Jobs.J020_4(New String() {nBill}))
        ' A payment row exists, so the grouped card number was accepted.
        Assert.AreEqual(1, Doc("SELECT COUNT(*) FROM DATA_FOGroupFolioPayment WHERE Parent = " & nBill))
    End Sub

    <Test()> _
    Public Sub J020_5_BlankNumberBoxesCountAsZero()
        Khi("frmInvoiceVAT", Sub(f) Go(f, "txtSo", "HD022", "txtSoTien", "", "txtPTThanhToan", "", "cmdOk", "cmdNone"))
        ' A blank amount prints as 0.
        StringAssert.Contains("| HD022 | 0 |", Chay(Sub() Start.Jobs.J020_5(New String() {})))
    End Sub

End Class
