''' <summary>
''' 018_BLDinhMucMonAn: recipe lines of a dish entered and edited through the real dialogs.
''' </summary>
<TestFixture()> _
Public Class Test_018
    Inherits TestHangHoa

    <Test()> _
    Public Sub J018_1_SoLuongKhongBiTuChoiDongHopLeLuuDuoiMon()
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "M18", "Phở bò")
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia) VALUES (@p0, @p1, 3000)", "L18", "Bánh phở")
        mLoiCho.Add("Định mức món ăn:")
        Khi("frmChiTietDinhMuc", Sub(f) Go(f, "txtMa", "L18", "txtSoLuong", "0", "cmdOk", "txtSoLuong", "2", "cmdOk", "cmdNone"))
        StringAssert.Contains("L18" & vbTab & "Bánh phở" & vbTab & "2" & vbTab & "3000" & vbTab & "6000", Ra(Sub() Start.Jobs.J018_1(New String() {"M18"})))
        Assert.AreEqual(1, Chay("SELECT COUNT(*) FROM DMUC_CHDinhMucSanPham d JOIN DMUC_CHHangHoaDichVu m ON m.ID = d.Parent WHERE m.Ma = @p0 AND d.SoLuong = 2 AND d.NguoiDung2 = 1", "M18"))
    End Sub

    <Test()> _
    Public Sub J018_2_SuaDongGiuNgayTaoBoQuaInDongDaLuu()
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "M19", "Bún chả")
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "L19", "Bún")
        Chay("INSERT INTO DMUC_CHDinhMucSanPham (Parent, HangHoa, SoLuong, NguoiDung2, TGTN2) SELECT m.ID, l.ID, 1, 1, @p2 FROM DMUC_CHHangHoaDichVu m, DMUC_CHHangHoaDichVu l WHERE m.Ma = @p0 AND l.Ma = @p1", "M19", "L19", New Date(2020, 1, 2))
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "L20", "Chả")
        Dim aChong As New List(Of String)
        Khi("frmDinhMucSanPham", Sub(f)
                                     aChong.AddRange(UI.Overlapping(f))
                                     Go(f, "txtSoLuong", "3", "cmdOk")
                                 End Sub)
        StringAssert.Contains("L19" & vbTab & "Bún" & vbTab & "3", Ra(Sub() Start.Jobs.J018_2(New String() {"M19"})))
        Assert.AreEqual(New Date(2020, 1, 2), Chay("SELECT d.TGTN2 FROM DMUC_CHDinhMucSanPham d JOIN DMUC_CHHangHoaDichVu m ON m.ID = d.Parent WHERE m.Ma = @p0", "M19"))
        ' Another ingredient picked, then Cancel: the stored line is printed.
        Khi("frmDinhMucSanPham", Sub(f)
                                     Dim cb As ComboBox = O(f, "cboHangHoa")
                                     cb.SelectedItem = cb.Items.Cast(Of Object)().First(Function(x) x.Ma = "L20")
                                     Go(f, "cmdCancel")
                                 End Sub)
        StringAssert.Contains("L19" & vbTab & "Bún" & vbTab & "3", Ra(Sub() Start.Jobs.J018_2(New String() {"M19"})))
        Assert.IsEmpty(aChong)
    End Sub

End Class
