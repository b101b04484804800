''' <summary>
''' Checks hotel options loaded through SyviVex.BLColHotelOptions and the latest company discounts
''' read by BLHDiscountComAgent, using discount rows the test inserts for company 4242.
''' </summary>
<TestFixture()> _
Public Class Test_005

    ''' <summary>
    ''' J005.1: the options by position (Item(n) = option ID n + 1) and a company's last discounts,
    ''' the laundry one only from the nights it applies.
    ''' </summary>
    <Test()> _
    Public Sub J005_1_OptionsAndDiscounts()
        Using cn As SqlConnection = StandIn.Open()
            Dim col As New SyviVex.BLColHotelOptions
            col.DBWork = cn
            Assert.IsTrue(col.LoadAll())
            Assert.AreEqual("1", col.Item(4).GiaTri)
            Assert.AreEqual("14:00", col.Item(21).GiaTri)
            Assert.AreEqual(12, CInt(col.Item(56).GiaTri))
            Dim cmd As New SqlCommand("INSERT INTO DATA_HDiscountComAgent (Company, NgayThang, MiniBar, Laundry, SoNgayO) VALUES (@c, @d, @m, @l, @n)", cn)
            ' Two discount rows for the same company: the earlier one covers 1 night, the later
            ' one has higher values and covers 5 nights.
            For Each r As Object() In {New Object() {#1/1/2025#, 5.0, 8.0, 1}, New Object() {#6/1/2025#, 7.5, 12.0, 5}}
                ' The command is reused for each row, so the previous row's parameters are cleared
                ' first; otherwise adding @c again would duplicate the name.
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@c", 4242)
                cmd.Parameters.AddWithValue("@d", r(0))
                cmd.Parameters.AddWithValue("@m", r(1))
                cmd.Parameters.AddWithValue("@l", r(2))
                cmd.Parameters.AddWithValue("@n", r(3))
                cmd.ExecuteNonQuery()
            Next
            Assert.AreEqual(7.5, SyviVex.BLHDiscountComAgent.LoadLastDiscountMiniBar(cn, 4242))
            ' With 3 nights the later row's 5 is too many, so the earlier row's 8 is taken; with 6
            ' nights the later row's 12 applies.
            Assert.AreEqual(8.0, SyviVex.BLHDiscountComAgent.LoadLastDiscountLaundrySoNgayO(cn, 4242, 3))
            Assert.AreEqual(12.0, SyviVex.BLHDiscountComAgent.LoadLastDiscountLaundrySoNgayO(cn, 4242, 6))
            ' A company with no rows gives 0.
            Assert.AreEqual(0.0, SyviVex.BLHDiscountComAgent.LoadLastDiscountMiniBar(cn, 4343))
        End Using
    End Sub

End Class
