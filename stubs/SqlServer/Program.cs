// Stand-in for SQL Server used for running and testing the program: the entry of the TDS server.
// dotnet SqlServer.dll --port N --schema DIR --data DIR [--catalogs A,B] ; listens on 127.0.0.1, prints READY.
using System.Net;
using System.Net.Sockets;
using System.Text;
using SqlServerStandIn.Tds;

namespace SqlServerStandIn
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            int port = 1433;
            string schemaDir = null, dataDir = null;
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                switch (args[i])
                {
                    case "--port": port = int.Parse(args[i + 1]); break;
                    case "--schema": schemaDir = args[i + 1]; break;
                    case "--data": dataDir = args[i + 1]; break;
                    case "--catalogs": foreach (var c in args[i + 1].Split(',')) Engine.Catalogs.Add(c.Trim()); break;
                    default: Console.Error.WriteLine("usage: SqlServer --port N --schema DIR --data DIR [--catalogs A,B]"); return 2;
                }
            }
            Encoding.RegisterProvider(CodePagesEncodingProvider.Instance);
            var listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            Engine.Init(schemaDir, dataDir);
            Console.WriteLine("READY");
            Console.Out.Flush();
            while (true)
            {
                var client = listener.AcceptTcpClient();
                client.NoDelay = true;
                new Thread(() => new TdsConnection(client).Run()) { IsBackground = true }.Start();
            }
        }
    }
}
