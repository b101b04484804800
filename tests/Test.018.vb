''' <summary>
''' 018_BLDinhMucMonAn: recipe lines of a dish entered and edited through the real dialogs.
''' </summary>
<TestFixture()> _
Public Class Test_018
    Inherits TestHangHoa

    <Test()> _
    Public Sub J018_1_SoLuongKhongBiTuChoiDongHopLeLuuDuoiMon()
        ' The SQL runs with @p0 and @p1 bound to the following values in order.
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "M18", "Phở bò")
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia) VALUES (@p0, @p1, 3000)", "L18", "Bánh phở")
        mLoiCho.Add("Định mức món ăn:")
        ' Only one line with quantity 2 is expected at the end, so the first Ok with quantity 0
        ' must not store a line.
        Khi("frmChiTietDinhMuc", Sub(f) Go(f, "txtMa", "L18", "txtSoLuong", "0", "cmdOk", "txtSoLuong", "2", "cmdOk", "cmdNone"))
        ' Worked line: quantity 2 × price 3000 = 6000, printed tab-separated after the code and
        ' name.
        StringAssert.Contains("L18" & vbTab & "Bánh phở" & vbTab & "2" & vbTab & "3000" & vbTab & "6000", Ra(Sub() Start.Jobs.J018_1(New String() {"M18"})))
        ' The line is found through its parent dish code, and NguoiDung2 = 1 is the user expected
        ' on the stored line.
        Assert.AreEqual(1, Chay("SELECT COUNT(*) FROM DMUC_CHDinhMucSanPham d JOIN DMUC_CHHangHoaDichVu m ON m.ID = d.Parent WHERE m.Ma = @p0 AND d.SoLuong = 2 AND d.NguoiDung2 = 1", "M18"))
    End Sub

    <Test()> _
    Public Sub J018_2_SuaDongGiuNgayTaoBoQuaInDongDaLuu()
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "M19", "Bún chả")
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "L19", "Bún")
        ' The seeded line has a fixed TGTN2, which the check after the edit compares to show the
        ' edit left it unchanged.
        Chay("INSERT INTO DMUC_CHDinhMucSanPham (Parent, HangHoa, SoLuong, NguoiDung2, TGTN2) SELECT m.ID, l.ID, 1, 1, @p2 FROM DMUC_CHHangHoaDichVu m, DMUC_CHHangHoaDichVu l WHERE m.Ma = @p0 AND l.Ma = @p1", "M19", "L19", New Date(2020, 1, 2))
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "L20", "Chả")
        Dim aChong As New List(Of String)
        Khi("frmDinhMucSanPham", Sub(f)
                                     ' Whatever UI.Overlapping reports for the form is collected
                                     ' here and must stay empty at the end of the test.
                                     aChong.AddRange(UI.Overlapping(f))
                                     Go(f, "txtSoLuong", "3", "cmdOk")
                                 End Sub)
        StringAssert.Contains("L19" & vbTab & "Bún" & vbTab & "3", Ra(Sub() Start.Jobs.J018_2(New String() {"M19"})))
        Assert.AreEqual(New Date(2020, 1, 2), Chay("SELECT d.TGTN2 FROM DMUC_CHDinhMucSanPham d JOIN DMUC_CHHangHoaDichVu m ON m.ID = d.Parent WHERE m.Ma = @p0", "M19"))
        ' Another ingredient picked, then Cancel: the stored line is printed.
        Khi("frmDinhMucSanPham", Sub(f)
                                     Dim cb As ComboBox = O(f, "cboHangHoa")
                                     ' Items are matched on x.Ma through late binding on Object,
                                     ' so the pick is by code L20.
                                     cb.SelectedItem = cb.Items.Cast(Of Object)().First(Function(x) x.Ma = "L20")
                                     Go(f, "cmdCancel")
                                 End Sub)
        ' After Cancel the printout still shows L19 with quantity 3, so the other ingredient
        ' picked was not stored.
        StringAssert.Contains("L19" & vbTab & "Bún" & vbTab & "3", Ra(Sub() Start.Jobs.J018_2(New String() {"M19"})))
        Assert.IsEmpty(aChong)
    End Sub

    <Test()> _
    Public Sub J018_1_TimTheoTenChiTrongNhomDangChon()
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "M22", "Lẩu")
        For Each a As String() In {New String() {"N22A", "L22A", "Rau22 muống"}, New String() {"N22B", "L22B", "Rau22 cải"}}
            ' Two groups, N22A and N22B, each get one item whose name starts with "Rau22".
            Chay("INSERT INTO DMUC_CHNhomHang (Parent, Ma, Ten, GhiChu) VALUES (0, @p0, @p0, N'')", a(0))
            Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, NhomHang) SELECT @p0, @p1, ID FROM DMUC_CHNhomHang WHERE Ma = @p2", a(1), a(2), a(0))
        Next
        Dim nDong As Integer
        Khi("frmChiTietDinhMuc", Sub(f)
                                     CType(O(f, "lvNhom"), ListView).Items.Cast(Of ListViewItem)().First(Function(i) i.Text = "N22B").Selected = True
                                     Go(f, "txtTen", "Rau22")
                                     Test_024.SuKien(O(f, "txtTen"), "OnLeave")
                                     Dim lv As ListView = O(f, "lvChiTiet")
                                     nDong = lv.Items.Count
                                     lv.Items(0).Selected = True
                                     Go(f, "txtSoLuong", "1", "cmdOk", "cmdNone")
                                 End Sub)
        StringAssert.Contains("L22B" & vbTab & "Rau22 cải", Ra(Sub() Start.Jobs.J018_1(New String() {"M22"})))
        ' Both items match "Rau22", yet only one row is listed because only group N22B was
        ' selected.
        Assert.AreEqual(1, nDong)
    End Sub

    <Test()> _
    Public Sub J018_2_OSoDeTrongLaSo0()
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "M23", "Xôi")
        Chay("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten) VALUES (@p0, @p1)", "L23", "Gạo nếp")
        Chay("INSERT INTO DMUC_CHDinhMucSanPham (Parent, HangHoa, SoLuong, DonGia, ThanhTien) SELECT m.ID, l.ID, 1, 5000, 5000 FROM DMUC_CHHangHoaDichVu m, DMUC_CHHangHoaDichVu l WHERE m.Ma = @p0 AND l.Ma = @p1", "M23", "L23")
        Khi("frmDinhMucSanPham", Sub(f)
                                     ' Price and amount boxes are cleared while the stored line
                                     ' held 5000; the printout expects 2, 0 and 0.
                                     Go(f, "txtSoLuong", "2", "txtDonGia", "", "txtThanhTien", "", "cmdOk")
                                     ' If Ok did not close the form, Cancel ends it so the job
                                     ' returns and the printed line shows the failure.
                                     If f.DialogResult = DialogResult.None Then Go(f, "cmdCancel")
                                 End Sub)
        StringAssert.Contains("L23" & vbTab & "Gạo nếp" & vbTab & "2" & vbTab & "0" & vbTab & "0", Ra(Sub() Start.Jobs.J018_2(New String() {"M23"})))
    End Sub

End Class
