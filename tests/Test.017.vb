''' <summary>
''' Drives job J017_1 with a line table name, a parent number and either "new" or an existing line
''' ID, answering its form through UI.WhenShown handlers registered before each job runs. The checks
''' cover the totals shown as fields change, which keys the price box refuses, the item kept when
''' one code begins another, fractional values kept on edit, and the text left in the code box while
''' typing. Results are read back through BFOColGiaoDichSLGiaVatTu1 or plain SQL.
''' </summary>
<TestFixture()> _
Public Class Test_017

    <Test()> _
    Public Sub J017_1_LineTotalTakesEitherDiscountAndIsSaved()
        Using cn As SqlConnection = StandIn.Open()
            Dim cmd As New SqlCommand("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (N'NUOC17', N'Nước suối')", cn)
            cmd.ExecuteNonQuery()
            Start.Program.DBWork = cn
            Dim totals As New List(Of String)
            Dim refused As Boolean
            UI.WhenShown(Of Form)(Sub(f)
                                      ' Lowercase "nuoc17" still has to find item NUOC17, as the
                                      ' name check on the saved line shows.
                                      f.Controls("txtMa").Text = "nuoc17"
                                      f.Controls("txtSoLuong").Text = "3"
                                      f.Controls("txtDonGia").Text = "10"
                                      f.Controls("txtSoTienGiamTru").Text = "5"
                                      ' Totals traced: 3 × 10 = 30, less 5 gives 25; after the
                                      ' rate of 10 is entered, 10% of 30 is 3 and 30 − 3 gives 27,
                                      ' so the rate replaces the typed amount, which is stored as
                                      ' 3.
                                      totals.Add(f.Controls("txtTongSoTien").Text)
                                      f.Controls("txtTyLeGiamTru").Text = "10"
                                      totals.Add(f.Controls("txtTongSoTien").Text)
                                      ' And does not short-circuit, so both keys are always
                                      ' pressed; "a" must be refused and "5" accepted.
                                      refused = TypeKey(f.Controls("txtDonGia"), "a"c) And Not TypeKey(f.Controls("txtDonGia"), "5"c)
                                      CType(f.Controls("cmdOk"), Button).PerformClick()
                                      CType(f.Controls("cmdNone"), Button).PerformClick()
                                  End Sub)
            Start.Jobs.J017_1(New String() {"DATA_GiaoDichHangHoaDichVuKhac", "701", "new"})
            Assert.AreEqual(New String() {"25", "27"}, totals.ToArray())
            Assert.IsTrue(refused)
            ' TableNameHangHoa is set so each loaded line can resolve HangHoa from the item table
            ' for the name check.
            Dim mCol As New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1("DATA_GiaoDichHangHoaDichVuKhac") With {.DBWork = cn, .TableNameHangHoa = "DMUC_CHHangHoaDichVu"}
            Assert.IsTrue(mCol.LoadByParent(701))
            Dim mLine As BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1 = mCol.Cast(Of BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1)().Single()
            Assert.AreEqual("Nước suối", mLine.HangHoa.Ten)
            Assert.AreEqual(3, mLine.SoTienGiamTru)
            Assert.AreEqual(27, mCol.TinhTongSoTien())
        End Using
    End Sub

    ''' <summary>
    ''' Presses a key in a box as the keyboard does; True when the box refuses it.
    ''' </summary>
    Private Function TypeKey(ByVal box As Control, ByVal c As Char) As Boolean
        Dim e As New KeyPressEventArgs(c)
        ' OnKeyPress is Protected, so it is reached by reflection with NonPublic and Instance;
        ' invoking it through Control still dispatches to any override on the box, which, like
        ' KeyPress handlers, can set Handled.
        GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, New Object() {e})
        Return e.Handled
    End Function

    <Test()> _
    Public Sub J017_1_ItemPickedWhoseCodeStartsAnEarlierCodeIsKept()
        Using cn As SqlConnection = StandIn.Open()
            ' K17A1 is inserted before K17A, so the code picked, K17A, begins an earlier code; the
            ' saved line must keep K17A and not the longer code.
            For Each sMaTen As String In New String() {"N'K17A1', N'Trà xanh'", "N'K17A', N'Trà đá'"}
                Dim cmd As New SqlCommand("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (" & sMaTen & ")", cn)
                cmd.ExecuteNonQuery()
            Next
            Start.Program.DBWork = cn
            UI.WhenShown(Of Form)(Sub(f)
                                      Dim cbo As ComboBox = f.Controls("cboHangHoa")
                                      ' FindStringExact matches the whole displayed text, so the
                                      ' item is picked by name only.
                                      cbo.SelectedIndex = cbo.FindStringExact("Trà đá")
                                      f.Controls("txtSoLuong").Text = "1"
                                      f.Controls("txtDonGia").Text = "10"
                                      CType(f.Controls("cmdOk"), Button).PerformClick()
                                      CType(f.Controls("cmdNone"), Button).PerformClick()
                                  End Sub)
            Start.Jobs.J017_1(New String() {"DATA_GiaoDichHangHoaDichVuKhac", "702", "new"})
            Dim mCol As New BLFOGiaoDichSLGiaVatTu1.BFOColGiaoDichSLGiaVatTu1("DATA_GiaoDichHangHoaDichVuKhac") With {.DBWork = cn, .TableNameHangHoa = "DMUC_CHHangHoaDichVu"}
            Assert.IsTrue(mCol.LoadByParent(702))
            Assert.AreEqual("K17A", mCol.Cast(Of BLFOGiaoDichSLGiaVatTu1.BFOGiaoDichSLGiaVatTu1)().Single().HangHoa.Ma)
        End Using
    End Sub

    <Test()> _
    Public Sub J017_1_EditedLineKeepsItsFractionalPriceAndRate()
        Using cn As SqlConnection = StandIn.Open()
            Dim cmd As New SqlCommand("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (N'BIA17', N'Bia')", cn)
            cmd.ExecuteNonQuery()
            ' A line of 2 at 12500.5 less 2.5%, as stored before the edit.
            cmd.CommandText = "INSERT INTO DATA_GiaoDichHangHoaDichVuKhac (Parent, NgayThang, HangHoa, SoLuong, DonGia, ThanhTien, TyLeGiamTru, SoTienGiamTru, TongSoTien) SELECT 703, '2026-03-01', MAX(ID), N'2', 12500.5, 25001, 2.5, 625.025, 24375.975 FROM DMUC_CHHangHoaDichVu"
            ' Worked numbers: 2 × 12500.5 = 25001, 2.5% of that is 625.025, and 25001 − 625.025 =
            ' 24375.975.
            cmd.ExecuteNonQuery()
            cmd.CommandText = "SELECT MAX(ID) FROM DATA_GiaoDichHangHoaDichVuKhac"
            Dim nID As Integer = cmd.ExecuteScalar()
            Start.Program.DBWork = cn
            UI.WhenShown(Of Form)(Sub(f)
                                      f.Controls("txtGhiChu").Text = "sửa ghi chú"
                                      CType(f.Controls("cmdOk"), Button).PerformClick()
                                  End Sub)
            ' Passing the line's ID instead of "new" opens the existing line; only the note is
            ' changed, so price and rate must come back with their fractions intact.
            Start.Jobs.J017_1(New String() {"DATA_GiaoDichHangHoaDichVuKhac", "703", nID})
            Dim r As SqlDataReader = New SqlCommand("SELECT DonGia, TyLeGiamTru, GhiChu FROM DATA_GiaoDichHangHoaDichVuKhac WHERE ID = " & nID, cn).ExecuteReader()
            r.Read()
            Assert.AreEqual(New Object() {12500.5, 2.5, "sửa ghi chú"}, New Object() {r.GetDouble(0), r.GetDouble(1), r.GetString(2)})
            r.Close()
        End Using
    End Sub

    <Test()> _
    Public Sub J017_1_PartOfACodeTypedStaysInTheCodeBox()
        Using cn As SqlConnection = StandIn.Open()
            Dim cmd As New SqlCommand("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (N'K17B1', N'Bánh mì')", cn)
            cmd.ExecuteNonQuery()
            Start.Program.DBWork = cn
            Dim aThay As String() = Nothing
            UI.WhenShown(Of Form)(Sub(f)
                                      ' Typed key by key at the caret, as the keyboard does.
                                      Dim txtMa As TextBox = f.Controls("txtMa")
                                      ' "k17b" begins only K17B1, so the box must keep the partial
                                      ' lowercase text while the item list already shows that
                                      ' item.
                                      For Each c As Char In "k17b"
                                          txtMa.SelectedText = c
                                      Next
                                      aThay = New String() {txtMa.Text, f.Controls("cboHangHoa").Text}
                                      ' Cancel leaves without saving; the values were captured
                                      ' before it.
                                      CType(f.Controls("cmdCancel"), Button).PerformClick()
                                  End Sub)
            Start.Jobs.J017_1(New String() {"DATA_GiaoDichHangHoaDichVuKhac", "704", "new"})
            Assert.AreEqual(New String() {"k17b", "Bánh mì"}, aThay)
        End Using
    End Sub

End Class
