''' <summary>
''' NUnit tests for the BLData60 layer: saving a collection whose items differ in IO method, saving
''' and listing a BLIndex, reading numbers aloud in words, and checking digit input. The database
''' tests run on the connection from StandIn.Open().
''' </summary>
<TestFixture()> _
Public Class Test_BLData60

    ''' <summary>
    ''' A collection saves items by their IO method: an SQL name of another part (SQLGenie) reaches
    ''' the stand-in, an Access name (Connected) takes the Access path, which has no connection here
    ''' and reports it, and a no-store name (Disconnected) writes nothing.
    ''' </summary>
    <Test()> _
    Public Sub IOMethod_NamesLeadToTheirStore()
        Using cn As SqlConnection = StandIn.Open()
            Dim col As New LorreVia.BLColKhoHang
            ' A new Guid in each name keeps reruns from finding rows left over by earlier runs.
            Dim sTen() As String = {"IO sql " & Guid.NewGuid().ToString("N"), "IO acc " & Guid.NewGuid().ToString("N"), "IO none " & Guid.NewGuid().ToString("N")}
            Dim eIO() As BLData60.BNHEnumData.BNHDatabeseIOMethod = {BLData60.BNHEnumData.BNHDatabeseIOMethod.SQLGenie, BLData60.BNHEnumData.BNHDatabeseIOMethod.Connected, BLData60.BNHEnumData.BNHDatabeseIOMethod.Disconnected}
            For i As Integer = 0 To 2
                Dim o As New LorreVia.BLKhoHang
                o.DBWork = cn
                o.Ten = sTen(i)
                o.DataIOMethod = eIO(i)
                col.Add(o)
            Next
            Dim nMessages As Integer = 0
            ' Every form shown is counted and closed, so no message blocks the save.
            UI.WhenShown(Of Form)(Sub(f)
                                      nMessages += 1
                                      f.Close()
                                  End Sub)
            col.Save()
            ' DoEvents lets any pending window messages run before the count is checked.
            Application.DoEvents()
            ' Exactly one message is expected while saving the three items.
            Assert.AreEqual(1, nMessages)
            Dim cmd As New SqlCommand("SELECT Ten FROM DMUC_KHKhoHang WHERE Ten IN (@a, @b, @c)", cn)
            cmd.Parameters.AddWithValue("@a", sTen(0))
            cmd.Parameters.AddWithValue("@b", sTen(1))
            cmd.Parameters.AddWithValue("@c", sTen(2))
            ' The query matches all three names, and the SQLGenie name is the one expected back.
            Assert.AreEqual(sTen(0), cmd.ExecuteScalar())
        End Using
    End Sub

    <Test()> _
    Public Sub BLIndex_SavesReloadsAndListsByName()
        Using cn As SqlConnection = StandIn.Open()
            Dim o As New BLData60.BLIndex("DMUC_CHPaymentMethod")
            o.DBWork = cn
            o.Ten = "Voucher"
            ' Save returns True, and assigns the ID that the reload below uses.
            Assert.IsTrue(o.Save())
            Dim r As New BLData60.BLIndex("DMUC_CHPaymentMethod")
            r.DBWork = cn
            r.ID = o.ID
            ' A separate object, given only the ID, reads the saved row back.
            Assert.IsTrue(r.Load())
            ' ToString returns Ten, which is also the text the combo box shows.
            Assert.AreEqual("Voucher", r.ToString())
            Dim col As New BLData60.BLColIndex("DMUC_CHPaymentMethod")
            col.DBWork = cn
            col.LoadAll()
            Dim cb As New ComboBox
            col.ShowToComboBox(cb)
            ' The combo holds the BLIndex objects themselves, so the item found by its text can be
            ' cast and checked by ID.
            Assert.AreEqual(o.ID, CType(cb.Items(cb.FindStringExact("Voucher")), BLData60.BLIndex).ID)
        End Using
    End Sub

    <Test()> _
    Public Sub BLSpeller_ReadsAmounts()
        Dim sp As New BLData60.BLSpeller
        Assert.AreEqual("Không", sp.ReadNum(0))
        Assert.AreEqual("Một triệu", sp.ReadNum(1000000))
        ' For 1215021, the groups 1, 215 and 021 are read in order, and the group 021 is read with
        ' its zero hundreds.
        Assert.AreEqual("Một triệu hai trăm mười lăm nghìn không trăm hai mươi mốt", sp.ReadNum(1215021))
    End Sub

    <Test()> _
    Public Sub IsNumber_TakesDigitsRefusesLetters()
        Assert.IsTrue(BLData60.BNHDataLibrary.IsNumber(New KeyPressEventArgs("7"c)))
        Assert.IsFalse(BLData60.BNHDataLibrary.IsNumber(New KeyPressEventArgs("a"c)))
        ' ZENLETECDataLibrary has its own IsNumber, which also refuses a letter.
        Assert.IsFalse(BLData60.ZENLETECDataLibrary.IsNumber(New KeyPressEventArgs("x"c)))
    End Sub

End Class
