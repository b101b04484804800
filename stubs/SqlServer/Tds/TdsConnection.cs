// Stand-in for SQL Server used for running and testing the program: one client connection of the
// TDS server (pre-login, login, SQL batches, RPC, transaction manager requests, attention), each on
// its own thread, with one engine session.
using System.Net.Sockets;

namespace SqlServerStandIn.Tds
{
    internal sealed class TdsConnection
    {
        private const byte PacketResult = 4;
        private const ushort CmdSelect = 0xC1, CmdUpdate = 0xC5;
        private const int ProcExecuteSql = 10, ProcPrepare = 11, ProcExecute = 12, ProcPrepExec = 13, ProcUnprepare = 15;

        private static int smvarNextSpid = 51;
        private static long smvarNextDescriptor;
        private static int smvarNextHandle;

        private readonly TcpClient mvarClient;
        private readonly NetworkStream mvarStream;
        private readonly ushort mvarSpid;
        private int mvarPacketSize = 4096;
        private ISession mvarSession;
        private long mvarDescriptor;
        private bool mvarClose;
        private readonly Dictionary<int, (string Sql, string Decl)> mvarPrepared = new();

        public TdsConnection(TcpClient client)
        {
            mvarClient = client;
            mvarStream = client.GetStream();
            mvarSpid = (ushort)Interlocked.Increment(ref smvarNextSpid);
        }

        public void Run()
        {
            try
            {
                while (!mvarClose)
                {
                    var message = ReadMessage(out byte type, out byte status);
                    if (message == null) return;
                    var w = new TdsWriter();
                    try
                    {
                        Dispatch(type, status, message, w);
                    }
                    catch (Exception ex) when (ex is not IOException && ex is not SocketException)
                    {
                        Console.Error.WriteLine(ex);
                        w = new TdsWriter();
                        w.Message(true, 50000, 16, ex.Message);
                        w.Done(TdsWriter.TokDone, TdsWriter.DoneError, 0, 0);
                    }
                    Send(w);
                }
            }
            catch (IOException) { }
            catch (SocketException) { }
            catch (ObjectDisposedException) { }
            finally
            {
                try { mvarSession?.Dispose(); } catch (Exception ex) { Console.Error.WriteLine(ex); }
                mvarClient.Close();
            }
        }

        private void Dispatch(byte type, byte status, byte[] message, TdsWriter w)
        {
            // a pooled connection handed to a new user: drop what the last one left open
            if ((status & 0x08) != 0 && mvarSession != null)
            {
                // On a reset request this stub only drops prepared statements and rolls back an
                // open transaction, whereas SQL Server also resets the session's SET options,
                // temporary objects and database context.
                mvarPrepared.Clear();
                if (mvarSession.InTransaction) { mvarSession.Rollback(); mvarDescriptor = 0; }
            }
            switch (type)
            {
                case 18: PreLogin(w); break;
                case 16: Login(new TdsReader(message), w); break;
                case 1: Batch(new TdsReader(message), w); break;
                case 3: Rpc(new TdsReader(message), w); break;
                case 14: TransactionRequest(new TdsReader(message), w); break;
                case 6: w.Done(TdsWriter.TokDone, TdsWriter.DoneAttn, 0, 0); break;
                default: throw new NotSupportedException("TDS packet type " + type + " is not supported");
            }
        }

        // ---------------- packets ----------------

        private byte[] ReadMessage(out byte type, out byte status)
        {
            var header = new byte[8];
            var body = new MemoryStream();
            type = 0; status = 0;
            for (bool first = true; ; first = false)
            {
                if (!ReadFull(header)) return null;
                if (first) { type = header[0]; status = header[1]; }
                int length = (header[2] << 8) | header[3];
                if (length < 8) throw new IOException("bad TDS packet");
                var payload = new byte[length - 8];
                if (!ReadFull(payload)) return null;
                body.Write(payload);
                if ((header[1] & 0x01) != 0) return body.ToArray();
            }
        }

        private bool ReadFull(byte[] buffer)
        {
            for (int at = 0; at < buffer.Length;)
            {
                int n = mvarStream.Read(buffer, at, buffer.Length - at);
                if (n <= 0) return false;
                at += n;
            }
            return true;
        }

        private void Send(TdsWriter w, int packetSize = 0)
        {
            var data = w.Ms.ToArray();
            if (data.Length == 0) return;
            int chunk = (packetSize > 0 ? packetSize : mvarPacketSize) - 8;
            byte packetId = 1;
            var output = new MemoryStream();
            for (int at = 0; at < data.Length; at += chunk)
            {
                int n = Math.Min(chunk, data.Length - at);
                bool last = at + n >= data.Length;
                output.Write(new byte[] { PacketResult, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), (byte)(mvarSpid >> 8), (byte)mvarSpid, packetId++, 0 });
                output.Write(data, at, n);
            }
            output.Position = 0;
            output.CopyTo(mvarStream);
            mvarStream.Flush();
        }

        // ---------------- pre-login and login ----------------

        private void PreLogin(TdsWriter w)
        {
            // options: VERSION, ENCRYPTION (not supported), INSTOPT, THREADID, MARS (off), then the data
            var options = new (byte Token, byte[] Data)[]
            {
                (0, new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }),
                (1, new byte[] { 2 }),
                (2, new byte[] { 0 }),
                (3, BitConverter.GetBytes((uint)mvarSpid)),
                (4, new byte[] { 0 })
            };
            int offset = options.Length * 5 + 1;
            foreach (var (token, data) in options)
            {
                w.Byte(token); w.Byte((byte)(offset >> 8)); w.Byte((byte)offset); w.Byte(0); w.Byte((byte)data.Length);
                offset += data.Length;
            }
            w.Byte(0xFF);
            foreach (var (_, data) in options) w.Bytes(data);
        }

        private void Login(TdsReader r, TdsWriter w)
        {
            // User name and password in the login record are never read, so any login succeeds,
            // whereas SQL Server authenticates them and refuses a bad login.
            r.Pos = 4;
            uint tdsVersion = r.UInt();
            int packetSize = r.Int();
            r.Pos = 68;
            int dbOffset = r.UShort(), dbLength = r.UShort();
            r.Pos = dbOffset;
            string catalog = r.Unicode(dbLength);
            // An empty database name opens master, whereas SQL Server opens the login's default
            // database.
            if (catalog.Length == 0) catalog = "master";
            try
            {
                mvarSession = Engine.Open(catalog);
            }
            catch (Exception ex)
            {
                w.Message(true, 4060, 11, "Cannot open database \"" + catalog + "\" requested by the login. " + ex.Message);
                w.Done(TdsWriter.TokDone, TdsWriter.DoneError, 0, 0);
                mvarClose = true;
                return;
            }
            if (packetSize < 512 || packetSize > 32767) packetSize = 4096;
            w.EnvChange(1, catalog, "master");
            w.Message(false, 5701, 0, "Changed database context to '" + catalog + "'.");
            w.EnvChange(7, TdsTypes.Collation, Array.Empty<byte>());
            w.EnvChange(2, "us_english", "");
            w.LoginAck(tdsVersion >= 0x74000004 ? 0x74000004 : tdsVersion, "SQL Server stand-in");
            w.EnvChange(4, packetSize.ToString(), mvarPacketSize.ToString());
            w.Done(TdsWriter.TokDone, TdsWriter.DoneFinal, 0, 0);
            Send(w);
            w.Ms.SetLength(0);
            mvarPacketSize = packetSize;
        }

        // ---------------- requests ----------------

        private void Batch(TdsReader r, TdsWriter w)
        {
            RequireSession();
            r.SkipAllHeaders();
            string sql = r.Unicode((r.Length - r.Pos) / 2);
            bool wasInTransaction = mvarSession.InTransaction;
            var result = Execute(() => mvarSession.ExecuteBatch(sql));
            WriteItems(w, result, TdsWriter.TokDone);
            WriteTransactionChange(w, wasInTransaction);
            // Every failure becomes error 50000 at severity 16 with the exception's text, whereas
            // SQL Server sends the real error number, state and severity.
            if (result.Error != null) w.Message(true, 50000, 16, result.Error);
            w.Done(TdsWriter.TokDone, result.Error != null ? TdsWriter.DoneError : TdsWriter.DoneFinal, 0, 0);
        }

        private void Rpc(TdsReader r, TdsWriter w)
        {
            RequireSession();
            r.SkipAllHeaders();
            while (!r.End)
            {
                string name = null;
                int procId = 0;
                ushort nameLength = r.UShort();
                if (nameLength == 0xFFFF) procId = r.UShort(); else name = r.Unicode(nameLength);
                r.UShort();
                var args = new List<Param>();
                var types = new List<TypeInfo>();
                while (!r.End && r.Peek() != 0x80 && r.Peek() != 0xFF && r.Peek() != 0xFE)
                {
                    var p = new Param { Name = r.BVarChar() };
                    p.IsOutput = (r.Byte() & 0x01) != 0;
                    var ti = TdsTypes.ReadTypeInfo(r);
                    p.Value = TdsTypes.ReadValue(r, ti);
                    p.Type = TdsTypes.ColTypeOf(ti);
                    p.Precision = ti.Precision;
                    p.Scale = ti.Scale;
                    p.Size = ti.IsPlp || ti.Type == TdsTypes.NText || ti.Type == TdsTypes.Text || ti.Type == TdsTypes.Image ? -1
                        : ti.Type == TdsTypes.NVarChar || ti.Type == TdsTypes.NChar ? ti.Length / 2 : ti.Length;
                    if (ti.Type == TdsTypes.Tvp) { p.TableValue = (ResultSet)p.Value; p.Value = null; p.TypeName = ti.TypeName; }
                    args.Add(p);
                    types.Add(ti);
                }
                bool more = !r.End;
                if (more) r.Byte();
                ExecuteRpc(w, name, procId, args, types, more);
            }
        }

        private void ExecuteRpc(TdsWriter w, string name, int procId, List<Param> args, List<TypeInfo> types, bool more)
        {
            if (name != null)
            {
                name = name.Replace("[", "").Replace("]", "");
                name = name.Substring(name.LastIndexOf('.') + 1);
                procId = name.ToLowerInvariant() switch
                {
                    "sp_executesql" => ProcExecuteSql, "sp_prepare" => ProcPrepare, "sp_execute" => ProcExecute,
                    "sp_prepexec" => ProcPrepExec, "sp_unprepare" => ProcUnprepare, _ => 0
                };
            }
            bool wasInTransaction = mvarSession.InTransaction;
            int firstUserArg = 0;
            BatchResult result;
            switch (procId)
            {
                case 0:
                    result = Execute(() => mvarSession.ExecuteProcedure(name, args));
                    result.ReturnStatus ??= result.Error == null ? 0 : null;
                    break;
                case ProcExecuteSql:
                    firstUserArg = Math.Min(2, args.Count);
                    result = Execute(() => mvarSession.ExecuteSql(Text(args, 0), Text(args, 1), args.GetRange(firstUserArg, args.Count - firstUserArg)));
                    break;
                case ProcPrepare:
                case ProcPrepExec:
                    {
                        int handle = Interlocked.Increment(ref smvarNextHandle);
                        mvarPrepared[handle] = (Text(args, 2), Text(args, 1));
                        args[0].Value = handle;
                        firstUserArg = procId == ProcPrepare ? args.Count : Math.Min(3, args.Count);
                        result = procId == ProcPrepare ? new BatchResult()
                            : Execute(() => mvarSession.ExecuteSql(Text(args, 2), Text(args, 1), args.GetRange(firstUserArg, args.Count - firstUserArg)));
                        break;
                    }
                case ProcExecute:
                    {
                        if (!mvarPrepared.TryGetValue((int)TdsTypes.ToLong(args[0].Value), out var prepared))
                            throw new InvalidOperationException("Could not find prepared statement with handle " + args[0].Value + ".");
                        firstUserArg = 1;
                        result = Execute(() => mvarSession.ExecuteSql(prepared.Sql, prepared.Decl, args.GetRange(1, args.Count - 1)));
                        break;
                    }
                case ProcUnprepare:
                    if (args.Count > 0) mvarPrepared.Remove((int)TdsTypes.ToLong(args[0].Value));
                    result = new BatchResult();
                    break;
                default:
                    throw new NotSupportedException("Procedure id " + procId + " is not supported");
            }

            WriteItems(w, result, TdsWriter.TokDoneInProc);
            if (result.Error == null)
            {
                if (result.ReturnStatus.HasValue) w.ReturnStatus(result.ReturnStatus.Value);
                var outputs = result.Outputs ?? new List<Param>();
                for (int i = 0; i < args.Count; i++)
                {
                    if (!args[i].IsOutput) continue;
                    object value = args[i].Value;
                    if (i >= firstUserArg)
                    {
                        var output = outputs.FirstOrDefault(o => SameName(o.Name, args[i].Name));
                        if (output == null && string.IsNullOrEmpty(args[i].Name))
                            output = outputs.ElementAtOrDefault(args.Take(i).Count(a => a.IsOutput) - args.Take(firstUserArg).Count(a => a.IsOutput));
                        if (output != null) value = output.Value;
                    }
                    var ti = TdsTypes.ForOutput(types[i]);
                    w.Byte(0xAC);
                    w.UShort((ushort)i);
                    w.BVarChar(args[i].Name);
                    w.Byte(0x01);
                    w.UInt(0);
                    w.UShort(0x0001);
                    TdsTypes.WriteTypeInfo(w, ti);
                    TdsTypes.WriteValue(w, ti, value);
                }
            }
            WriteTransactionChange(w, wasInTransaction);
            if (result.Error != null) w.Message(true, 50000, 16, result.Error, name ?? "");
            ushort status = (ushort)((more ? TdsWriter.DoneMore : 0) | (result.Error != null ? TdsWriter.DoneError : 0));
            w.Done(TdsWriter.TokDoneProc, status, 0, 0);
        }

        private void TransactionRequest(TdsReader r, TdsWriter w)
        {
            RequireSession();
            r.SkipAllHeaders();
            ushort request = r.UShort();
            switch (request)
            {
                case 5: // TM_BEGIN_XACT: isolation level, name
                    // The isolation level byte is skipped and any transaction name is ignored,
                    // whereas SQL Server applies the requested isolation level.
                    if (!r.End) r.Byte();
                    BeginTransaction(w);
                    break;
                case 7: // TM_COMMIT_XACT / TM_ROLLBACK_XACT: name, flags (1: begin a new one)
                case 8:
                    {
                        // The transaction name is read and ignored, so a named rollback undoes the
                        // whole transaction, whereas SQL Server rolls back only to the savepoint
                        // of that name.
                        if (!r.End) r.BVarChar();
                        byte flags = r.End ? (byte)0 : r.Byte();
                        var old = Descriptor(mvarDescriptor);
                        if (request == 7) mvarSession.Commit(); else mvarSession.Rollback();
                        mvarDescriptor = 0;
                        w.EnvChange(request == 7 ? (byte)9 : (byte)10, Array.Empty<byte>(), old);
                        if ((flags & 0x01) != 0) BeginTransaction(w);
                        break;
                    }
                case 9: // TM_SAVE_XACT
                    // The savepoint request is acknowledged without creating any savepoint,
                    // whereas SQL Server records one that the client can later roll back to.
                    break;
                default:
                    throw new NotSupportedException("Distributed transactions are not supported by this server (request " + request + ").");
            }
            w.Done(TdsWriter.TokDone, TdsWriter.DoneFinal, 0, 0);
        }

        // ---------------- results ----------------

        private void BeginTransaction(TdsWriter w)
        {
            long descriptor = mvarSession.BeginTransaction();
            mvarDescriptor = descriptor != 0 ? descriptor : Interlocked.Increment(ref smvarNextDescriptor);
            w.EnvChange(8, Descriptor(mvarDescriptor), Array.Empty<byte>());
        }

        /// <summary>Tells the client of a transaction a batch or procedure began or ended.</summary>
        private void WriteTransactionChange(TdsWriter w, bool wasInTransaction)
        {
            bool inTransaction = mvarSession.InTransaction;
            if (!wasInTransaction && inTransaction)
            {
                mvarDescriptor = Interlocked.Increment(ref smvarNextDescriptor) | 0x4000_0000_0000L;
                w.EnvChange(8, Descriptor(mvarDescriptor), Array.Empty<byte>());
            }
            else if (wasInTransaction && !inTransaction)
            {
                w.EnvChange(9, Array.Empty<byte>(), Descriptor(mvarDescriptor));
                mvarDescriptor = 0;
            }
        }

        private static byte[] Descriptor(long value) => BitConverter.GetBytes(value);

        private static void WriteItems(TdsWriter w, BatchResult result, byte doneToken)
        {
            foreach (var item in result.Items)
            {
                if (item is ResultSet rs)
                {
                    if (rs.Columns.Count > 0) WriteResultSet(w, rs);
                    w.Done(doneToken, TdsWriter.DoneMore | TdsWriter.DoneCount, CmdSelect, rs.Rows.Count);
                }
                else
                {
                    w.Done(doneToken, TdsWriter.DoneMore | TdsWriter.DoneCount, CmdUpdate, Convert.ToInt64(item));
                }
            }
        }

        private static void WriteResultSet(TdsWriter w, ResultSet rs)
        {
            var types = new TypeInfo[rs.Columns.Count];
            for (int i = 0; i < types.Length; i++)
            {
                var c = rs.Columns[i];
                // A string or binary column is sent as a max type only when some value in this
                // result exceeds 8000 bytes, whereas SQL Server decides from the column's declared
                // type.
                bool isLong = c.Type is ColType.NVarChar or ColType.VarChar or ColType.VarBinary
                    && rs.Rows.Any(row => TdsTypes.WireLength(c.Type, row[i]) > 8000);
                // Result column types differ from SQL Server's: char and varchar columns go out as
                // nvarchar, every decimal as precision 38, every date-time type other than date as
                // datetime, and money always as 8-byte money.
                types[i] = TdsTypes.ForColumn(c, isLong);
                if (c.Type == ColType.Decimal)
                    types[i].Scale = (byte)Math.Max(types[i].Scale, rs.Rows.Select(row => TdsTypes.ScaleOf(row[i])).DefaultIfEmpty(0).Max());
            }
            w.Byte(0x81);
            w.UShort((ushort)types.Length);
            for (int i = 0; i < types.Length; i++)
            {
                w.UInt(0);
                w.UShort(0x0009); // nullable, updatability unknown
                TdsTypes.WriteTypeInfo(w, types[i]);
                w.BVarChar(rs.Columns[i].Name);
            }
            foreach (var row in rs.Rows)
            {
                w.Byte(0xD1);
                for (int i = 0; i < types.Length; i++) TdsTypes.WriteValue(w, types[i], i < row.Length ? row[i] : null);
            }
        }

        // ---------------- helpers ----------------

        private static BatchResult Execute(Func<BatchResult> run)
        {
            try
            {
                return run() ?? new BatchResult();
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex);
                return new BatchResult { Error = ex.Message };
            }
        }

        private void RequireSession()
        {
            if (mvarSession == null) throw new InvalidOperationException("Login required");
        }

        private static string Text(List<Param> args, int index) => index < args.Count && args[index].Value != null ? TdsTypes.ToText(args[index].Value) : null;

        private static bool SameName(string a, string b) =>
            !string.IsNullOrEmpty(a) && !string.IsNullOrEmpty(b) && string.Equals(a.TrimStart('@'), b.TrimStart('@'), StringComparison.OrdinalIgnoreCase);
    }
}
