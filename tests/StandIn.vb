<Assembly: Apartment(Threading.ApartmentState.STA)>

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer) once for the whole run, on a free port of this
''' machine with a fresh catalog loaded from database/*.sql, and points the program's code at it.
''' </summary>
<SetUpFixture()> _
Public Class StandIn

    Public Shared Root As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(StandIn).Assembly.Location), ".."))
    Public Shared ConnectionString As String
    Private Shared mServer As Process
    Private Shared mDataDir As String

    <OneTimeSetUp()> _
    Public Sub StartServer()
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim port As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        mDataDir = Path.Combine(Path.GetTempPath(), "hotel-tests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(mDataDir)
        Dim psi As New ProcessStartInfo("dotnet", String.Format("""{0}"" --port {1} --catalogs master,Hotel,MELREMEX --schema ""{2}"" --data ""{3}""",
            Path.Combine(Root, "bin", "SqlServer", "SqlServer.dll"), port, Path.Combine(Root, "database"), mDataDir))
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        mServer = Process.Start(psi)
        Dim line As String = mServer.StandardOutput.ReadLine()
        Do While line IsNot Nothing AndAlso Not line.Contains("READY")
            line = mServer.StandardOutput.ReadLine()
        Loop
        ConnectionString = String.Format("Data Source=127.0.0.1,{0};Initial Catalog=Hotel;User ID=sa;Password=sa;", port)
        Start.Program.ConnectionString = ConnectionString
    End Sub

    <OneTimeTearDown()> _
    Public Sub StopServer()
        If mServer IsNot Nothing AndAlso Not mServer.HasExited Then mServer.Kill()
        Try
            Directory.Delete(mDataDir, True)
        Catch
        End Try
    End Sub

    ''' <summary>An open connection to the stand-in.</summary>
    Public Shared Function Open() As SqlConnection
        Dim cn As New SqlConnection(ConnectionString)
        cn.Open()
        Return cn
    End Function

    ''' <summary>The seeded user 1, loaded on the connection as the start loads it.</summary>
    Public Shared Function User(ByVal cn As SqlConnection) As BNH_SECURYTY05.BSNguoiDung
        Return Start.Jobs.LoadUser(cn, 1)
    End Function

End Class
