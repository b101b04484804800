''' <summary>
''' Covers job J013_1 through its dialog and the BFOGiaoDichDienThoai classes directly. In the first
''' test a handler is registered with UI.WhenShown before the job runs, so it acts on the form the
''' job shows: it enters and confirms two calls, leaves through cmdNone, and the stored rows are
''' reloaded by parent 501 and rendered into a ListView. The second test saves one call under parent
''' 503, then deletes by parent through a fresh object that carries only Parent and DBWork.
''' </summary>
<TestFixture()> _
Public Class Test_013

    <Test()> _
    Public Sub J013_1_CallsEnteredInTheDialogAreStoredAndListedByStay()
        Using cn As SqlConnection = StandIn.Open()
            Start.Program.DBWork = cn
            UI.WhenShown(Of Form)(Sub(f)
                                      For Each n As String In New String() {"0901", "0902"}
                                          f.Controls("txtSoDuocGoi").Text = n
                                          f.Controls("txtBatDau").Text = "2026-12-14 10:00"
                                          f.Controls("txtKetThuc").Text = "2026-12-14 10:05"
                                          f.Controls("txtThanhTien").Text = "5000"
                                          ' Each Ok press stores the current fields, and the loop
                                          ' refills the same form for the second number.
                                          CType(f.Controls("cmdOk"), Button).PerformClick()
                                      Next
                                      CType(f.Controls("cmdNone"), Button).PerformClick()
                                  End Sub)
            ' Parent 501 here is the key that LoadByParent uses below to find both calls.
            Start.Jobs.J013_1(New String() {"501", "new"})
            Dim mCol As New BLFOGiaoDichDienThoai.BFOColGiaoDichDienThoai With {.DBWork = cn}
            Assert.IsTrue(mCol.LoadByParent(501))
            ' At least two columns are needed because the check reads SubItems(1), the second
            ' column, in list order.
            Dim lv As New ListView
            lv.Columns.Add("Ngày tháng")
            lv.Columns.Add("Số gọi")
            mCol.ShowToListView(lv)
            Assert.AreEqual(New String() {"0901", "0902"}, lv.Items.Cast(Of ListViewItem)().Select(Function(r) r.SubItems(1).Text).ToArray())
        End Using
    End Sub

    <Test()> _
    Public Sub CallsOfAStayDeletedByParentFromACallNotYetSaved()
        Using cn As SqlConnection = StandIn.Open()
            Dim mCall As New BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai With {.DBWork = cn, .Parent = 503, .SoDuocGoi = "0903", .BatDau = #12/14/2026 10:00:00 AM#, .KetThuc = #12/14/2026 10:05:00 AM#}
            Assert.IsTrue(mCall.Save())
            ' mMoi has no ID and no call fields, so the delete works from Parent alone, without a
            ' loaded or saved call.
            Dim mMoi As New BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai With {.DBWork = cn, .Parent = 503}
            Assert.IsTrue(mMoi.DeleteByParent())
            Dim mCol As New BLFOGiaoDichDienThoai.BFOColGiaoDichDienThoai With {.DBWork = cn}
            Assert.IsTrue(mCol.LoadByParent(503))
            Assert.AreEqual(0, mCol.Cast(Of BLFOGiaoDichDienThoai.BFOGiaoDichDienThoai)().Count())
        End Using
    End Sub

End Class
