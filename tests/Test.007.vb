''' <summary>
''' 007_ChiTietSoLuongVatTu1: a stock-quantity line entered for an item picked by its code, then
''' edited to another item and quantity, through the real dialog.
''' </summary>
<TestFixture()> _
Public Class Test_007
    Inherits TestHangHoa

    <Test()> _
    Public Sub J007_1_DongNhapTheoMaRoiSua()
        ' Two items the stock line can point to; the second is the one the line is later moved to.
        Chay("INSERT INTO DMUC_CHVatTu (Ma, Ten) VALUES (@p0, @p1)", "S07", "Đường")
        Chay("INSERT INTO DMUC_CHVatTu (Ma, Ten) VALUES (@p0, @p1)", "S07B", "Muối")
        ' Khi sets up a watch for the dialog before the job runs; the callback types code,
        ' quantity and note, confirms, then presses cmdNone to stop adding.
        Khi("frmChiTietSoLuongVatTu1", Sub(f) Go(f, "txtMa", "S07", "txtSoLuong", "5", "txtGhiChu", "đầu kỳ", "cmdOk", "cmdNone"))
        StringAssert.Contains("S07" & vbTab & "5" & vbTab & "đầu kỳ", Ra(Sub() Start.Jobs.J007_1(New String() {})))
        ' The ID of the line tied to S07 is needed so the job can open that same line for editing.
        Dim nID As Integer = Chay("SELECT d.ID FROM DATA_ChiTietSoLuongVatTu1 d JOIN DMUC_CHVatTu v ON v.ID = d.HangHoa WHERE v.Ma = @p0", "S07")
        Khi("frmChiTietSoLuongVatTu1", Sub(f) Go(f, "txtMa", "S07B", "txtSoLuong", "7", "cmdOk"))
        Start.Jobs.J007_1(New String() {"sua", nID.ToString()})
        ' After the edit, the line is expected to point at S07B with quantity 7.
        Assert.AreEqual(7, Chay("SELECT d.SoLuong FROM DATA_ChiTietSoLuongVatTu1 d JOIN DMUC_CHVatTu v ON v.ID = d.HangHoa WHERE d.ID = @p0 AND v.Ma = N'S07B'", nID))
    End Sub

    <Test()> _
    Public Sub J007_1_ItemPickedWhoseCodeStartsAnEarlierCodeIsKept()
        Chay("INSERT INTO DMUC_CHVatTu (Ma, Ten) VALUES (@p0, @p1)", "K07A1", "Gạo nếp")
        ' K07A is a prefix of the earlier K07A1, so a pick resolved by code prefix would land on
        ' the wrong item.
        Chay("INSERT INTO DMUC_CHVatTu (Ma, Ten) VALUES (@p0, @p1)", "K07A", "Gạo tẻ")
        Khi("frmChiTietSoLuongVatTu1", Sub(f)
                                           Dim cbo As ComboBox = O(f, "cboHangHoa")
                                           cbo.SelectedIndex = cbo.FindStringExact("Gạo tẻ")
                                           Go(f, "txtSoLuong", "2", "cmdOk", "cmdNone")
                                       End Sub)
        ' Tabs on both sides make the match exact: a row for K07A1 would not have a tab right
        ' after K07A.
        StringAssert.Contains(vbTab & "K07A" & vbTab & "2" & vbTab, Ra(Sub() Start.Jobs.J007_1(New String() {})))
    End Sub

End Class
