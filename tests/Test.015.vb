''' <summary>
''' Checks job J015_1 and TemplateAcc.BLDinhNghiaTK against the test database. The first test
''' creates an outlet through BLMaTenParent on DMUC_CHOutlet, runs the job with the outlet ID, a
''' code, a name and two account numbers, then confirms the record is gone and the activity log
''' gained exactly one matching row beyond a count taken first. The second saves a record twice,
''' checks the ID is kept, and reloads it by ID to read the changed field, the rate and the linked
''' outlet's name.
''' </summary>
<TestFixture()> _
Public Class Test_015

    <Test()> _
    Public Sub J015_1_TemplateSavedLoadedByCodeAndOutletThenDeleted()
        Using cn As SqlConnection = StandIn.Open()
            ' Counted before anything runs, so the later check measures only this test's row
            ' whatever earlier tests logged.
            Dim logBefore As Integer = New SqlCommand("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 79", cn).ExecuteScalar()
            Start.Program.DBWork = cn
            Start.Program.UserLogin = StandIn.User(cn)
            Dim outlet As New BLData60.BLMaTenParent("DMUC_CHOutlet")
            outlet.DBWork = cn
            outlet.Ma = "RES"
            outlet.Ten = "Restaurant"
            outlet.Save()
            Start.Jobs.J015_1(New String() {outlet.ID, "T015", "Food sales", "131", "5113"})

            Dim tk As New TemplateAcc.BLDinhNghiaTK
            tk.DBWork = cn
            tk.Parent = outlet.ID
            tk.Ma = "T015"
            ' Looks the record up by outlet and code; an ID of 0 afterwards means no row was
            ' found.
            tk.LoadByParentAndMa()
            Assert.AreEqual(0, tk.ID, "deleted by the job")
            ' Saved once: one insert row in the activity log, by the user of the start.
            Assert.AreEqual(logBefore + 1, New SqlCommand("SELECT COUNT(*) FROM BS_DATA_TheoDoiHoatDong WHERE TableID = 79 AND ActionID = 1 AND NguoiDung = 1", cn).ExecuteScalar())
        End Using
    End Sub

    <Test()> _
    Public Sub SecondSaveUpdatesAndLoadReadsOutlet()
        Using cn As SqlConnection = StandIn.Open()
            Dim outlet As New BLData60.BLMaTenParent("DMUC_CHOutlet")
            outlet.DBWork = cn
            outlet.Ten = "Bar"
            outlet.Save()
            Dim tk As New TemplateAcc.BLDinhNghiaTK
            tk.DBWork = cn
            tk.NguoiDung = StandIn.User(cn)
            tk.Parent = outlet.ID
            tk.Ma = "B1"
            tk.TyLeThue = 10
            Assert.IsTrue(tk.Save())
            Dim id As Integer = tk.ID
            tk.TKNo = "1111"
            Assert.IsTrue(tk.Save())
            ' The same ID after the second Save shows that save updated the row instead of
            ' inserting another.
            Assert.AreEqual(id, tk.ID)
            Dim back As New TemplateAcc.BLDinhNghiaTK
            back.DBWork = cn
            back.ID = id
            back.Load()
            Assert.AreEqual("1111", back.TKNo)
            Assert.AreEqual(10.0, back.TyLeThue)
            Assert.AreEqual("Bar", back.ObjectOutlet.Ten)
        End Using
    End Sub

End Class
