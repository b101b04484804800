''' <summary>
''' Covers job J016_1 and the BLColThongTinGiayTo collection. The first test answers the job's form
''' through a UI.WhenShown handler registered before the job runs, then reloads the record by its
''' number and checks parent, type, date and issuing place. The second test needs no database and
''' checks that Remove drops exactly the given item.
''' </summary>
<TestFixture()> _
Public Class Test_016

    <Test()> _
    Public Sub J016_1_PassportEnteredWithItsTypeIsReloadedByNumber()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            UI.WhenShown(Of Form)(Sub(f)
                                      ' Index 1 of the type list is the entry the assertion at the
                                      ' end expects as BLHoChieuPhoThong.
                                      CType(f.Controls("cboPhanLoai"), ComboBox).SelectedIndex = 1
                                      f.Controls("txtSo").Text = "B1234567"
                                      f.Controls("txtNgayThang").Text = "2020-05-06"
                                      f.Controls("txtNoiCap").Text = "Hà Nội"
                                      CType(f.Controls("cmdOk"), Button).PerformClick()
                                      CType(f.Controls("cmdNone"), Button).PerformClick()
                                  End Sub)
            ' Parent 601 passed here is what the reloaded record must carry.
            Start.Jobs.J016_1(New String() {"601", "new"})
            Dim p As New ThongTinGiayTo.BLThongTinGiayTo With {.DBWork = cn, .So = "B1234567"}
            Assert.IsTrue(p.LoadBySo())
            Assert.AreEqual(601, p.Parent)
            Assert.AreEqual(ThongTinGiayTo.BLThongTinGiayTo.TypePhanLoaiGiayTo.BLHoChieuPhoThong, CType(p.PhanLoai, ThongTinGiayTo.BLThongTinGiayTo.TypePhanLoaiGiayTo))
            Assert.AreEqual(New Date(2020, 5, 6), p.NgayThang)
            Assert.AreEqual("Hà Nội", p.NoiCap)
        End Using
    End Sub

    <Test()> _
    Public Sub RemoveTakesOutThePaperGivenWhateverItsKey()
        Dim mCol As New ThongTinGiayTo.BLColThongTinGiayTo
        Dim a As New ThongTinGiayTo.BLThongTinGiayTo With {.ID = 1}
        Dim b As New ThongTinGiayTo.BLThongTinGiayTo With {.ID = 7}
        mCol.Add(a)
        mCol.Add(b)
        mCol.Remove(a)
        ' Single fails on zero or on more than one item, so this checks both that a was removed
        ' and that b stayed.
        Assert.AreSame(b, mCol.Cast(Of Object)().Single())
    End Sub

End Class
