<TestFixture()> _
Public Class Test_001

    <Test()> _
    Public Sub J001_2_LogLineReachesTheFile()
        Dim f As String = Path.Combine(StandIn.Root, "bin", "logs", "IxdaLio.log")
        Dim mark As String = "pwd-test " & Guid.NewGuid().ToString("N")
        IxdaLio.ModLogger.LogInfo(mark & " password=secret1")
        NLog.LogManager.Flush()
        Dim line As String = File.ReadAllLines(f).Last(Function(l) l.Contains(mark))
        StringAssert.DoesNotContain("secret1", line)
    End Sub

    <Test()> _
    Public Sub J001_3_ParsesDateOrFallsBack()
        Assert.AreEqual(New Date(2024, 5, 6), IxdaLio.PRIRELORDefineBaseFunction.CreateDateFromString_YYYY_MM_DD("2024/05/06"))
        Assert.AreEqual(New Date(1900, 1, 1), IxdaLio.PRIRELORDefineBaseFunction.CreateDateFromString_YYYY_MM_DD("20x4-0y-06"))
    End Sub

    <Test()> _
    Public Sub J001_4_ThisMachineAnswers()
        Assert.IsTrue(IxdaLio.NetworkHelper.PingIPAddress("127.0.0.1"))
    End Sub

End Class
