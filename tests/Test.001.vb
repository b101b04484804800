<TestFixture()> _
Public Class Test_001

    <Test()> _
    Public Sub J001_2_LogLineReachesTheFile()
        Dim f As String = Path.Combine(StandIn.Root, "bin", "logs", "IxdaLio.log")
        ' A unique mark finds this run's line in a log file that may hold lines from earlier runs;
        ' Flush is called first so the line is on disk before the file is read.
        Dim mark As String = "pwd-test " & Guid.NewGuid().ToString("N")
        IxdaLio.ModLogger.LogInfo(mark & " password=secret1")
        NLog.LogManager.Flush()
        Dim line As String = File.ReadAllLines(f).Last(Function(l) l.Contains(mark))
        ' The line is written, but the password value given to LogInfo must not appear in it.
        StringAssert.DoesNotContain("secret1", line)
    End Sub

    <Test()> _
    Public Sub J001_3_ParsesDateOrFallsBack()
        Assert.AreEqual(New Date(2024, 5, 6), IxdaLio.PRIRELORDefineBaseFunction.CreateDateFromString_YYYY_MM_DD("2024/05/06"))
        ' A string that cannot be parsed gives the asserted fallback date instead of an error.
        Assert.AreEqual(New Date(1900, 1, 1), IxdaLio.PRIRELORDefineBaseFunction.CreateDateFromString_YYYY_MM_DD("20x4-0y-06"))
    End Sub

    <Test()> _
    Public Sub J001_4_ThisMachineAnswers()
        Assert.IsTrue(IxdaLio.NetworkHelper.PingIPAddress("127.0.0.1"))
    End Sub

    <Test()> _
    Public Sub J001_1_ColumnUpdatesReadBack()
        Dim cs As String = StandIn.ConnectionString
        Dim db As New IxdaLio.PRIRELOR_DatabaseManager(cs)
        Dim g As Guid
        Using cn As SqlConnection = StandIn.Open()
            g = IxdaLio.PRIRELORDefineBaseFunction.GetHotelGUID(cn)
        End Using
        Assert.AreEqual(New Guid("6F9619FF-8B86-D011-B42D-00C04FC964FF"), g)
        ' Row 1 is addressed by integer ID and by the hotel GUID alike, so the 121 written through
        ' the GUID replaces the 120 and is what is read back; ID 999 matches no row, so that
        ' update returns False.
        Assert.IsTrue(IxdaLio.PRIRELOR_DatabaseManager.UpdateColumn_INT(cs, "DMUC_CHHotelSetting", "SoPhong", 120, 1))
        Assert.IsTrue(IxdaLio.PRIRELOR_DatabaseManager.UpdateColumn_String(cs, "DMUC_CHHotelSetting", "Ten", "Sea View", g))
        Assert.IsTrue(IxdaLio.PRIRELOR_DatabaseManager.UpdateColumn_Double(cs, "DMUC_CHHotelSetting", "TyGia", 25400.5, 1))
        Assert.IsTrue(IxdaLio.PRIRELOR_DatabaseManager.UpdateColumn_INT(cs, "DMUC_CHHotelSetting", "SoPhong", 121, g))
        Assert.IsFalse(IxdaLio.PRIRELOR_DatabaseManager.UpdateColumn_INT(cs, "DMUC_CHHotelSetting", "SoPhong", 5, 999))
        Assert.AreEqual("121", db.GetStringValueById(cs, "DMUC_CHHotelSetting", "SoPhong", 1))
        Assert.AreEqual("Sea View", db.GetStringValueById(cs, "DMUC_CHHotelSetting", "Ten", 1))
        ' TyGia is read back through the load procedure to check that the fractional part survives
        ' the round trip.
        Dim dt As DataTable = db.ExecuteQuery("DMUC_CHHotelSetting_Load", New List(Of SqlParameter) From {New SqlParameter("@mvarID", 1)}, True).Result
        Assert.AreEqual(25400.5, dt.Rows(0)("TyGia"))
        Assert.IsTrue(IxdaLio.ModLogger.InsertMaTenParent_DynamicTable(cs, "DATA_FOLogNight", 7, "21:00", "Night audit"))
        Assert.AreEqual("Night audit", db.ExecuteQuery("SELECT Ten FROM DATA_FOLogNight WHERE Parent = 7", Nothing).Result.Rows(0)(0))
    End Sub

    <Test()> _
    Public Sub J001_1_OpenOnAMissingCatalogFails()
        Dim cn As SqlConnection = Nothing
        Dim b As New SqlConnectionStringBuilder(StandIn.ConnectionString)
        ' Every form shown is closed at once, so a message the failed open may show cannot block
        ' the test; cn is then checked, so OpenDatabase must have assigned it.
        UI.WhenShown(Of Form)(Sub(f) f.Close())
        Assert.IsFalse(IxdaLio.PRIRELORDefineBaseFunction.OpenDatabase(cn, "NoSuchCatalog", b.DataSource, "sa", "sa"))
        Assert.AreNotEqual(ConnectionState.Open, cn.State)
    End Sub

End Class
