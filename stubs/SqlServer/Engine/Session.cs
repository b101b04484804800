// Stand-in for SQL Server used for running and testing the program: one client session; runs
// batches, procedures and sp_executesql, interpreting control flow and DDL in C# and handing
// each translated DML statement to its own SQLite connection.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
    sealed class Var { public TypeSpec Type; public object Value; public TableDef Table; }
    sealed class Frame { public Dictionary<string, Var> Vars = new(StringComparer.OrdinalIgnoreCase); public List<TableDef> Owned = new(); }
    sealed class ReturnSignal : Exception { public int Value; }
    sealed class LoopSignal : Exception { public bool Break; }

    sealed class Session : ISession
    {
        public readonly Catalog Cat;
        readonly SqliteConnection conn;
        public object LastIdentity; public int RowCount, LastError, TranCount; public string ErrorMessage;
        bool nocount; long tranId; int depth; static int tempSeq;
        Frame frame = new();
        BatchResult cur;
        readonly Dictionary<string, TableDef> temps = new(StringComparer.OrdinalIgnoreCase);
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        static readonly bool Trace = Environment.GetEnvironmentVariable("TSQL_TRACE") == "1";

        public Session(Catalog cat)
        {
            Cat = cat;
            conn = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = cat.File, DefaultTimeout = 60, Pooling = false }.ToString());
            conn.Open();
            Functions.Register(conn);
            Exec("PRAGMA busy_timeout=15000");
        }

        public void Dispose()
        {
            try { if (TranCount > 0) Exec("ROLLBACK"); } catch { }
            conn.Dispose();
        }

        public void Exec(string sql) { using var c = conn.CreateCommand(); c.CommandText = sql; c.ExecuteNonQuery(); }

        public Var GetVar(string name) => frame.Vars.TryGetValue(name, out var v) ? v : throw new TsqlError($"Must declare the scalar variable \"{name}\".");
        public TableDef FindTable(string name)
        {
            if (name.StartsWith("#")) return temps.GetValueOrDefault(name);
            lock (Cat) return Cat.Tables.GetValueOrDefault(name);
        }

        // ---------------- ISession ----------------
        public bool InTransaction => TranCount > 0;
        public long BeginTransaction() { BeginTran(); return ++tranId; }
        public void Commit() { if (TranCount > 0) { TranCount = 0; Exec("COMMIT"); } }
        public void Rollback() { if (TranCount > 0) { TranCount = 0; Exec("ROLLBACK"); } }

        public BatchResult ExecuteBatch(string sql)
        {
            var r = new BatchResult();
            return Run(r, () =>
            {
                frame = new Frame();
                try { foreach (var b in Lexer.SplitGo(sql)) { if (!string.IsNullOrWhiteSpace(b)) ExecList(Parser.ParseBatch(b)); } }
                finally { DropOwned(frame); frame = new Frame(); }
            });
        }

        /// <summary>Runs a schema script batch statement by statement, going on after a failing statement; returns the errors.</summary>
        public List<string> LoadBatch(string sql)
        {
            var errors = new List<string>(); List<Stmt> stmts;
            try { stmts = Parser.ParseBatch(sql); } catch (TsqlError e) { errors.Add(e.Message); return errors; }
            frame = new Frame();
            foreach (var st in stmts)
            {
                var r = Run(new BatchResult(), () => ExecStmt(st));
                if (r.Error != null) errors.Add(r.Error);
            }
            frame = new Frame();
            return errors;
        }

        public BatchResult ExecuteProcedure(string name, List<Param> args)
        {
            var r = new BatchResult();
            // The schema and brackets are stripped from the name, so dbo.P and P in any other
            // schema find the same procedure, whereas SQL Server resolves procedures per schema.
            var bare = name.Split('.').Last().Trim('[', ']');
            if (bare.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                if (args.Count == 0) { r.Error = "Procedure expects parameter '@statement', which was not supplied."; return r; }
                return ExecuteSql(args[0].Value as string ?? "", args.Count > 1 ? args[1].Value as string : null, args.Skip(2).ToList());
            }
            return Run(r, () =>
            {
                ProcDef pd; lock (Cat) pd = Cat.Procs.GetValueOrDefault(bare);
                if (pd == null) throw new TsqlError($"Could not find stored procedure '{bare}'.");
                r.ReturnStatus = Call(pd, args, r);
            });
        }

        public BatchResult ExecuteSql(string sql, string paramDecl, List<Param> args)
        {
            var r = new BatchResult();
            return Run(r, () =>
            {
                var pd = new ProcDef { Name = "sp_executesql", Params = Parser.ParseParams(paramDecl), Body = Parser.ParseBatch(sql) };
                r.ReturnStatus = Call(pd, args, r);
            });
        }

        BatchResult Run(BatchResult r, Action a)
        {
            var saved = cur; cur = r;
            try { a(); }
            catch (ReturnSignal) { }
            catch (LoopSignal) { }
            catch (Exception e) { r.Error = Message(e); }
            finally { cur = saved; }
            return r;
        }

        static string Message(Exception e)
        {
            if (e is TsqlError) return e.Message;
            if (e is SqliteException se)
            {
                var m = se.Message; int i = m.IndexOf(": '"); if (i >= 0) m = m.Substring(i + 3).TrimEnd('.', '\'');
                if (m.StartsWith("no such table: ")) return $"Invalid object name '{m.Substring(15).Split('.').Last()}'.";
                if (m.StartsWith("no such column: ")) return $"Invalid column name '{m.Substring(16).Split('.').Last()}'.";
                // Every SQLite UNIQUE failure, including one from a plain UNIQUE constraint, is
                // reported as a PRIMARY KEY violation named PK_ plus the table, whereas SQL Server
                // names the actual constraint and reports UNIQUE KEY violations separately.
                if (m.StartsWith("UNIQUE constraint failed: ")) { var tbl = m.Substring(26).Split('.')[0]; return $"Violation of PRIMARY KEY constraint 'PK_{tbl}'. Cannot insert duplicate key in object 'dbo.{tbl}'."; }
                if (m.StartsWith("NOT NULL constraint failed: ")) { var x = m.Substring(28).Split('.'); return $"Cannot insert the value NULL into column '{x.Last()}', table 'dbo.{x[0]}'; column does not allow nulls. INSERT fails."; }
                if (m.Contains("database is locked")) return "Lock request time out period exceeded.";
                if (m.Contains("ambiguous column name")) return "Ambiguous column name '" + m.Split(':').Last().Trim() + "'.";
                return m;
            }
            if (e is FormatException or InvalidCastException or OverflowException) return "Conversion failed: " + e.Message;
            return e.Message;
        }

        // ---------------- calls ----------------
        int Call(ProcDef pd, List<Param> args, BatchResult r)
        {
            var vals = new List<(string name, object value, bool output, ResultSet tv, TableDef tvar)>();
            foreach (var a in args) vals.Add((a.Name, a.Value is DBNull ? null : a.Value, a.IsOutput, a.TableValue, null));
            var outs = Invoke(pd, vals, out int ret);
            foreach (var a in args)
                if (a.IsOutput)
                {
                    int ix = args.IndexOf(a);
                    var key = !string.IsNullOrEmpty(a.Name) ? a.Name : ix < pd.Params.Count ? pd.Params[ix].Name : "";
                    var p = pd.Params.FirstOrDefault(x => x.Name.Equals(key, StringComparison.OrdinalIgnoreCase));
                    var ts = p?.Type;
                    r.Outputs.Add(new Param { Name = a.Name, IsOutput = true, Type = ts != null && ts.Known ? ts.Type : a.Type, Precision = ts?.Prec > 0 ? ts.Prec : a.Precision, Scale = ts?.Scale ?? a.Scale, Size = a.Size,
                        Value = outs.TryGetValue(key, out var v) ? v : a.Value, TypeName = a.TypeName });
                }
            return ret;
        }

        /// <summary>Binds the arguments to the parameters and runs the body in a fresh frame; returns the parameters' final values.</summary>
        Dictionary<string, object> Invoke(ProcDef pd, List<(string name, object value, bool output, ResultSet tv, TableDef tvar)> args, out int ret)
        {
            if (depth >= 32) throw new TsqlError("Maximum stored procedure, function, trigger, or view nesting level exceeded (limit 32).");
            var f = new Frame(); var given = new Dictionary<ParamDef, (object value, ResultSet tv, TableDef tvar, bool isDefault)>();
            int pos = 0;
            foreach (var a in args)
            {
                ParamDef p;
                if (string.IsNullOrEmpty(a.name))
                {
                    if (pos >= pd.Params.Count) throw new TsqlError($"Procedure or function {pd.Name} has too many arguments specified.");
                    p = pd.Params[pos++];
                }
                else p = pd.Params.FirstOrDefault(x => x.Name.Equals(a.name.StartsWith("@") ? a.name : "@" + a.name, StringComparison.OrdinalIgnoreCase))
                    ?? throw new TsqlError($"{a.name} is not a parameter for procedure {pd.Name}.");
                if (a.output && !p.Output) throw new TsqlError($"The formal parameter \"{p.Name}\" was not declared as an OUTPUT parameter, but the actual parameter passed in requested output.");
                given[p] = (a.value, a.tv, a.tvar, a.value is DefaultMarker);
            }
            var saved = frame;
            try
            {
                foreach (var p in pd.Params)
                {
                    var ts = Resolve(p.Type);
                    var v = new Var { Type = ts };
                    bool has = given.TryGetValue(p, out var g) && !g.isDefault;
                    if (ts.Table != null)
                    {
                        v.Table = MakeTemp(ts.Table, f);
                        if (has && g.tv != null) FillTable(v.Table, g.tv);
                        if (has && g.tvar != null) Exec($"INSERT INTO {v.Table.SqlName} SELECT * FROM {g.tvar.SqlName}");
                    }
                    else if (has) v.Value = Assign(ts, g.value);
                    else if (p.Default != null) { frame = f; v.Value = Assign(ts, Eval(p.Default).v); frame = saved; }
                    else throw new TsqlError($"Procedure or function '{pd.Name}' expects parameter '{p.Name}', which was not supplied.");
                    f.Vars[p.Name] = v;
                }
                frame = f; ret = 0;
                bool savedNc = nocount;
                depth++;
                try { ExecList(pd.Body); }
                catch (ReturnSignal rs) { ret = rs.Value; }
                finally { nocount = savedNc; depth--; }
                return f.Vars.ToDictionary(k => k.Key, k => k.Value.Value, StringComparer.OrdinalIgnoreCase);
            }
            finally { frame = saved; DropOwned(f); }
        }

        sealed class DefaultMarker { public static readonly DefaultMarker I = new(); }

        TypeSpec Resolve(TypeSpec ts)
        {
            if (ts.Known || ts.Table != null) return ts;
            lock (Cat)
            {
                if (Cat.Types.TryGetValue(ts.Name, out var tt)) return new TypeSpec { Name = ts.Name, Table = tt };
                if (Cat.Aliases.TryGetValue(ts.Name, out var a)) return a;
            }
            throw new TsqlError($"Column, parameter, or variable: Cannot find data type {ts.Name}.");
        }

        TableDef MakeTemp(TableDef shape, Frame owner)
        {
            var td = new TableDef { Name = shape.Name, Cols = shape.Cols, Pk = shape.Pk, Uniques = shape.Uniques, SqlName = Tx.Q("tv" + System.Threading.Interlocked.Increment(ref tempSeq) + "_" + shape.Name.TrimStart('@')) };
            CreateSqlTable(td, true);
            owner.Owned.Add(td);
            return td;
        }

        void DropOwned(Frame f)
        {
            foreach (var td in f.Owned) { try { Exec("DROP TABLE IF EXISTS temp." + td.SqlName); } catch { } if (td.Name.StartsWith("#")) temps.Remove(td.Name); }
            f.Owned.Clear();
        }

        void FillTable(TableDef td, ResultSet rs)
        {
            var cols = td.Cols.Where(c => c.Computed == null).ToList();
            if (rs.Rows.Count == 0) return;
            using var cmd = conn.CreateCommand();
            int n = Math.Min(cols.Count, rs.Columns.Count > 0 ? rs.Columns.Count : cols.Count);
            cmd.CommandText = $"INSERT INTO {td.SqlName} ({string.Join(", ", cols.Take(n).Select(c => Tx.Q(c.Name)))}) VALUES ({string.Join(", ", Enumerable.Range(0, n).Select(i => "@c" + i))})";
            foreach (var row in rs.Rows)
            {
                cmd.Parameters.Clear();
                for (int i = 0; i < n; i++) cmd.Parameters.AddWithValue("@c" + i, Conv.ToDb(Assign(cols[i].Type, i < row.Length ? row[i] : null)));
                cmd.ExecuteNonQuery();
            }
        }

        // ---------------- statements ----------------
        void ExecList(List<Stmt> l) { foreach (var s in l) ExecStmt(s); }

        void ExecStmt(Stmt s)
        {
            switch (s)
            {
                case SqlStmt q: RunSql(q.T); break;
                case DeclareStmt d:
                    foreach (var v in d.Vars)
                    {
                        var ts = v.Type.Table != null ? v.Type : Resolve(v.Type);
                        var nv = new Var { Type = ts };
                        if (ts.Table != null) { ts.Table.Name = v.Name; nv.Table = MakeTemp(ts.Table, frame); }
                        frame.Vars[v.Name] = nv;
                        if (v.Init != null) nv.Value = Assign(ts, Eval(v.Init).v);
                    }
                    break;
                case SetVarStmt sv:
                    {
                        var v = GetVar(sv.Var);
                        List<Tok> ex = sv.Expr;
                        if (sv.Op != "=")
                        {
                            ex = new List<Tok> { new Tok { K = TK.Var, V = sv.Var }, new Tok { K = TK.Op, V = sv.Op.Substring(0, 1) }, new Tok { K = TK.Op, V = "(" } };
                            ex.AddRange(sv.Expr.Take(sv.Expr.Count - 1)); ex.Add(new Tok { K = TK.Op, V = ")" }); ex.Add(new Tok { K = TK.EOF, V = "" });
                        }
                        v.Value = Assign(v.Type, Eval(ex).v); RowCount = 1;
                        break;
                    }
                // Only NOCOUNT takes effect here; every other SET option is accepted and ignored,
                // while SQL Server applies it.
                case SetOptStmt so: if (so.Opt == "NOCOUNT") nocount = so.On; break;
                case IfStmt i:
                    if (Cond(i.Cond)) ExecStmt(i.Then); else if (i.Else != null) ExecStmt(i.Else);
                    break;
                case WhileStmt w:
                    // The guard ends a WHILE with an error after about ten million iterations; SQL
                    // Server puts no such limit on loops.
                    for (int guard = 0; Cond(w.Cond); guard++)
                    {
                        if (guard > 10_000_000) throw new TsqlError("WHILE loop runs too long.");
                        try { ExecStmt(w.Body); }
                        catch (LoopSignal ls) { if (ls.Break) break; }
                    }
                    break;
                case BlockStmt b: ExecList(b.Body); break;
                case TryStmt tr:
                    try { ExecList(tr.Try.Body); }
                    catch (Exception e) when (e is TsqlError or SqliteException or FormatException or InvalidCastException or OverflowException)
                    { ErrorMessage = Message(e); LastError = 50000; ExecList(tr.Catch.Body); }
                    break;
                case ReturnStmt rt: throw new ReturnSignal { Value = rt.Expr == null ? 0 : Convert.ToInt32(Conv.ToClr(Eval(rt.Expr).v, ColType.Int) ?? 0) };
                case ExecStmt ex: RunExec(ex); break;
                case TranStmt t:
                    if (t.What == "BEGIN") BeginTran();
                    else if (t.What == "COMMIT") { if (TranCount == 0) throw new TsqlError("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION."); if (--TranCount == 0) Exec("COMMIT"); }
                    else { if (TranCount == 0) throw new TsqlError("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION."); TranCount = 0; Exec("ROLLBACK"); }
                    break;
                case RaiseStmt rz: Raise(rz); break;
                case CtlStmt c: throw new LoopSignal { Break = c.What == "BREAK" };
                case CreateTableStmt ct: CreateTable(ct.Def, ct.IsType); break;
                case CreateProcStmt cp:
                    lock (Cat)
                    {
                        var dict = cp.Def.IsFunction ? Cat.Funcs : Cat.Procs;
                        // The name clash is checked only against procedures or only against
                        // functions, so a procedure may share its name with a table, view or
                        // function; in SQL Server these objects share one namespace per schema.
                        if (!cp.Alter && dict.ContainsKey(cp.Def.Name)) throw new TsqlError($"There is already an object named '{cp.Def.Name}' in the database.");
                        dict[cp.Def.Name] = cp.Def;
                    }
                    break;
                // A view with an existing name is silently replaced, while SQL Server's CREATE
                // VIEW fails when the object already exists.
                case CreateViewStmt cv: lock (Cat) Cat.Views[cv.Name] = cv.Select; break;
                case AliasTypeStmt at: lock (Cat) Cat.Aliases[at.Name] = at.Type; break;
                case DropStmt dr: Drop(dr); break;
                case AlterAddStmt aa:
                    {
                        var td = FindTable(aa.Table) ?? throw new TsqlError($"Invalid object name '{aa.Table}'.");
                        if (aa.DefaultFor != null)
                        {
                            var col = td.Col(aa.DefaultFor) ?? throw new TsqlError($"Invalid column name '{aa.DefaultFor}'.");
                            col.Default = aa.Default;
                            var old = Tx.Q(td.Name + "__old");
                            Exec($"ALTER TABLE {td.SqlName} RENAME TO {old}");
                            CreateSqlTable(td, false);
                            Exec($"INSERT INTO {td.SqlName} SELECT * FROM {old}; DROP TABLE {old}");
                            break;
                        }
                        foreach (var c in aa.Cols) { Exec($"ALTER TABLE {td.SqlName} ADD COLUMN {ColSql(c, td)}"); lock (Cat) td.Cols.Add(c); }
                        break;
                    }
                case NoopStmt: break;
                default: throw new TsqlError("Unsupported statement.");
            }
        }

        void BeginTran() { if (TranCount == 0) Exec("BEGIN IMMEDIATE"); TranCount++; }

        void Raise(RaiseStmt rz)
        {
            var a = rz.Args.Select(x => Eval(x).v).ToList();
            if (rz.Throw)
            {
                if (a.Count == 0) throw new TsqlError(ErrorMessage ?? "THROW without an active error.");
                throw new TsqlError(Convert.ToString(a.ElementAtOrDefault(1), Inv));
            }
            var msg = Convert.ToString(a.ElementAtOrDefault(0), Inv) ?? "";
            int k = 3;
            msg = System.Text.RegularExpressions.Regex.Replace(msg, "%[-+ 0#]*\\d*(\\.\\d+)?[sdiuxXo]", m => k < a.Count ? Convert.ToString(a[k++], Inv) : m.Value);
            int sev = a.Count > 1 ? Convert.ToInt32(Conv.ToClr(a[1], ColType.Int)) : 16;
            // RAISERROR with severity 10 or less does nothing here, while SQL Server returns it to
            // the client as an informational message; THROW above also discards the error number
            // and state it is given.
            if (sev > 10) throw new TsqlError(msg);
        }

        void RunExec(ExecStmt ex)
        {
            if (ex.Proc == null)
            {
                var sql = Convert.ToString(Eval(ex.Dyn).v, Inv) ?? "";
                var f = frame; frame = new Frame();
                try { ExecList(Parser.ParseBatch(sql)); } finally { DropOwned(frame); frame = f; }
                return;
            }
            ProcDef pd;
            lock (Cat) pd = Cat.Procs.GetValueOrDefault(ex.Proc);
            var args = new List<(string, object, bool, ResultSet, TableDef)>();
            // sp_addextendedproperty returns without evaluating its arguments, while SQL Server
            // stores the property.
            if (ex.Proc.Equals("sp_addextendedproperty", StringComparison.OrdinalIgnoreCase)) return;
            if (ex.Proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            {
                var sql = Convert.ToString(Eval(ex.Args[0].Value).v, Inv);
                var decl = ex.Args.Count > 1 ? Convert.ToString(Eval(ex.Args[1].Value).v, Inv) : null;
                pd = new ProcDef { Name = "sp_executesql", Params = Parser.ParseParams(decl), Body = Parser.ParseBatch(sql) };
                ex = new ExecStmt { RetVar = ex.RetVar, Proc = ex.Proc, Args = ex.Args.Skip(2).ToList() };
            }
            if (pd == null) throw new TsqlError($"Could not find stored procedure '{ex.Proc}'.");
            foreach (var a in ex.Args)
            {
                if (a.Value.Count == 2 && a.Value[0].Is("DEFAULT")) { args.Add((a.Name, DefaultMarker.I, false, null, null)); continue; }
                if (a.Value.Count == 2 && a.Value[0].K == TK.Var && !a.Value[0].V.StartsWith("@@") && GetVar(a.Value[0].V).Table is TableDef tv) { args.Add((a.Name, null, false, null, tv)); continue; }
                object v = a.Value.Count == 2 && a.Value[0].K == TK.Ident && !a.Value[0].Is("NULL") ? a.Value[0].V : Eval(a.Value).v;
                args.Add((a.Name, v, a.Output, null, null));
            }
            var outs = Invoke(pd, args, out int ret);
            for (int i = 0; i < ex.Args.Count; i++)
            {
                var a = ex.Args[i];
                if (!a.Output || a.Value[0].K != TK.Var) continue;
                var pname = a.Name ?? (i < pd.Params.Count ? pd.Params[i].Name : null);
                if (pname != null && outs.TryGetValue(pname, out var ov)) { var v = GetVar(a.Value[0].V); v.Value = Assign(v.Type, ov); }
            }
            if (ex.RetVar != null) { var v = GetVar(ex.RetVar); v.Value = Assign(v.Type, ret); }
        }

        /// <summary>Converts a value to a variable's declared type (with its length).</summary>
        public static object Assign(TypeSpec ts, object v)
        {
            if (ts == null || !ts.Known) return v is DBNull ? null : v;
            var r = Conv.ToClr(v, ts.Type, ts.Scale);
            if (r is string s && ts.Size > 0 && s.Length > ts.Size) r = s.Substring(0, ts.Size);
            return r;
        }

        public (object v, TypeSpec t) Eval(List<Tok> toks)
        {
            var tx = new Tx(this, toks); var e = tx.Expr();
            if (!tx.AtEnd) throw new TsqlError($"Incorrect syntax near '{toks[toks.Count - 2]}'.");
            var v = Scalar("SELECT " + e.Sql, tx.Binds);
            return (e.T != null && e.T.Known ? Conv.ToClr(v, e.T.Type, e.T.Scale) : v, e.T);
        }

        bool Cond(List<Tok> toks)
        {
            var tx = new Tx(this, toks); var e = tx.Expr();
            if (!tx.AtEnd) throw new TsqlError($"Incorrect syntax near '{toks[toks.Count - 2]}'.");
            return Convert.ToInt64(Scalar("SELECT CASE WHEN " + e.Sql + " THEN 1 ELSE 0 END", tx.Binds)) == 1;
        }

        SqliteCommand Cmd(string sql, Dictionary<string, object> binds)
        {
            var c = conn.CreateCommand(); c.CommandText = sql;
            if (Trace) Console.Error.WriteLine("sqlite: " + sql + "  " + string.Join(", ", binds.Select(kv => kv.Key + "=" + kv.Value)));
            foreach (var kv in binds) c.Parameters.AddWithValue(kv.Key, kv.Value ?? DBNull.Value);
            return c;
        }

        object Scalar(string sql, Dictionary<string, object> binds)
        {
            using var c = Cmd(sql, binds); var v = c.ExecuteScalar(); return v is DBNull ? null : v;
        }

        void RunSql(List<Tok> toks)
        {
            var tx = new Tx(this, toks); var tr = tx.Statement();
            if (tr.Kind == "SELECT" && tr.Into != null)
            {
                // Only #temporary tables can be the target of SELECT ... INTO, unlike SQL Server,
                // which also creates permanent tables this way.
                if (!tr.Into.StartsWith("#")) throw new TsqlError("SELECT ... INTO is supported for #temporary tables only.");
                if (temps.ContainsKey(tr.Into)) throw new TsqlError($"There is already an object named '{tr.Into}' in the database.");
                var td = new TableDef { Name = tr.Into };
                foreach (var c in tr.Cols) td.Cols.Add(new ColDef { Name = c.Name, Type = c.T ?? TypeSpec.Of(ColType.NVarChar) });
                CreateTable(td, false);
                using var cmd = Cmd($"INSERT INTO {td.SqlName} ({string.Join(", ", td.Cols.Select(c => Tx.Q(c.Name)))}) {tr.Sql}", tx.Binds);
                Done(cmd.ExecuteNonQuery());
                return;
            }
            if (tr.Kind == "SELECT" || tr.Returns)
            {
                var rs = Query(tr.Sql, tx.Binds, tr.Cols, out var raw);
                if (tr.Kind == "INSERT") SetIdentity(tr.Target, raw.Count);
                if (tr.Assign != null)
                {
                    if (raw.Count > 0)
                        for (int i = 0; i < tr.Assign.Count; i++)
                            if (tr.Assign[i] != null) { var v = GetVar(tr.Assign[i]); v.Value = Assign(v.Type, rs.Rows.Count > 0 ? rs.Rows[^1][i] : null); }
                    RowCount = raw.Count;
                    return;
                }
                cur.Items.Add(rs); RowCount = rs.Rows.Count;
                if (tr.Kind != "SELECT" && !nocount) cur.Items.Add(rs.Rows.Count);
                return;
            }
            using (var cmd = Cmd(tr.Sql, tx.Binds))
            {
                int n = cmd.ExecuteNonQuery();
                if (tr.Kind == "INSERT") SetIdentity(tr.Target, n);
                Done(n);
            }
        }

        void Done(int n) { RowCount = n; if (!nocount) cur.Items.Add(n); }

        void SetIdentity(TableDef td, int n)
        {
            if (n > 0 && td?.IdentityCol != null) LastIdentity = (decimal)Convert.ToInt64(Scalar("SELECT last_insert_rowid()", new()));
        }

        ResultSet Query(string sql, Dictionary<string, object> binds, List<OutCol> cols, out List<object[]> raw)
        {
            raw = new();
            using var cmd = Cmd(sql, binds);
            using (var rd = cmd.ExecuteReader())
                while (rd.Read()) { var row = new object[rd.FieldCount]; rd.GetValues(row); raw.Add(row); }
            var rs = new ResultSet();
            for (int i = 0; i < cols.Count; i++)
            {
                var ts = cols[i].T;
                ColType ty;
                if (ts != null && ts.Known) ty = ts.Type;
                else { var first = raw.Select(r => r[i]).FirstOrDefault(x => x != null && x is not DBNull); ty = first == null ? ColType.Int : Conv.Guess(first); }
                var col = new Column { Name = cols[i].Name, Type = ty };
                if (ty == ColType.Decimal) { col.Precision = ts?.Prec > 0 ? Math.Min(ts.Prec, 38) : 18; col.Scale = Math.Min(ts?.Scale ?? 0, col.Precision); }
                if (ty == ColType.Money) { col.Precision = 19; col.Scale = 4; }
                rs.Columns.Add(col);
            }
            foreach (var r in raw)
            {
                var row = new object[cols.Count];
                for (int i = 0; i < cols.Count; i++)
                {
                    row[i] = Conv.ToClr(r[i], rs.Columns[i].Type, rs.Columns[i].Scale);
                    if (row[i] is string str && cols[i].T is TypeSpec ct && ct.Size > 0 && (ct.Name.Equals("char", StringComparison.OrdinalIgnoreCase) || ct.Name.Equals("nchar", StringComparison.OrdinalIgnoreCase)))
                        row[i] = str.PadRight(ct.Size);
                }
                rs.Rows.Add(row);
                for (int i = 0; i < cols.Count; i++)
                    if (row[i] is decimal m && rs.Columns[i].Type == ColType.Decimal && Math.Truncate(Math.Abs(m)).ToString(Inv).Length + rs.Columns[i].Scale > rs.Columns[i].Precision) rs.Columns[i].Precision = 38;
            }
            return rs;
        }

        // ---------------- DDL ----------------
        void CreateTable(TableDef def, bool isType)
        {
            foreach (var c in def.Cols) if (c.Computed == null) c.Type = Resolve(c.Type);
            if (isType) { lock (Cat) Cat.Types[def.Name] = def; return; }
            bool temp = def.Name.StartsWith("#");
            if (FindTable(def.Name) != null) throw new TsqlError($"There is already an object named '{def.Name}' in the database.");
            def.SqlName = Tx.Q(def.Name);
            CreateSqlTable(def, temp);
            if (temp) { temps[def.Name] = def; if (depth > 0) frame.Owned.Add(def); }
            else lock (Cat) Cat.Tables[def.Name] = def;
        }

        void CreateSqlTable(TableDef def, bool temp)
        {
            var parts = def.Cols.Select(c => ColSql(c, def)).ToList();
            var id = def.IdentityCol;
            if (def.Pk != null && !(id != null && def.Pk.Count == 1 && def.Pk[0].Equals(id.Name, StringComparison.OrdinalIgnoreCase)))
                parts.Add((id != null ? "UNIQUE (" : "PRIMARY KEY (") + string.Join(", ", def.Pk.Select(Tx.Q)) + ")");
            foreach (var u in def.Uniques) parts.Add("UNIQUE (" + string.Join(", ", u.Select(Tx.Q)) + ")");
            Exec($"CREATE {(temp ? "TEMP " : "")}TABLE {def.SqlName} ({string.Join(", ", parts)})");
            if (id != null && id.Seed != 1) Exec($"INSERT INTO {(temp ? "temp." : "")}sqlite_sequence (name, seq) VALUES ('{def.SqlName.Trim('"').Replace("'", "''")}', {id.Seed - 1})");
        }

        string ColSql(ColDef c, TableDef def)
        {
            if (c.Computed != null) return Tx.Q(c.Name);
            var t = c.Type.Type;
            // Decimal and money columns are stored as SQLite REAL, an 8-byte float, so stored
            // values do not keep SQL Server's exact decimal arithmetic.
            string decl = t switch
            {
                ColType.Int or ColType.BigInt or ColType.SmallInt or ColType.TinyInt or ColType.Bit => "INT",
                ColType.Float or ColType.Real or ColType.Decimal or ColType.Money => "REAL",
                ColType.NVarChar or ColType.VarChar or ColType.NText or ColType.UniqueIdentifier => "TEXT COLLATE CI",
                ColType.DateTime or ColType.Date => "TEXT",
                _ => "BLOB"
            };
            if (c.Identity) return Tx.Q(c.Name) + " INTEGER PRIMARY KEY AUTOINCREMENT";
            var s = Tx.Q(c.Name) + " " + decl;
            if (c.NotNull) s += " NOT NULL";
            if (c.Default != null) { var d = DefaultSql(c); if (d != null) s += " DEFAULT (" + d + ")"; }
            return s;
        }

        const string NowSql = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')";
        const string NewIdSql = "upper(hex(randomblob(4))||'-'||hex(randomblob(2))||'-4'||substr(hex(randomblob(2)),2)||'-'||substr('89AB',1+(abs(random())%4),1)||substr(hex(randomblob(2)),2)||'-'||hex(randomblob(6)))";

        string DefaultSql(ColDef c)
        {
            var names = c.Default.Where(x => x.K == TK.Ident).Select(x => x.V.ToUpperInvariant()).ToList();
            // GETUTCDATE gets the same local time as GETDATE here, unlike SQL Server, where it
            // gives UTC.
            if (names.Any(n => n is "GETDATE" or "SYSDATETIME" or "CURRENT_TIMESTAMP" or "GETUTCDATE"))
                return c.Type.Type == ColType.Date ? "date('now','localtime') || ' 00:00:00.000'" : NowSql;
            // NEWSEQUENTIALID defaults get random GUIDs here, while SQL Server generates
            // increasing ones.
            if (names.Contains("NEWID") || names.Contains("NEWSEQUENTIALID")) return NewIdSql;
            try
            {
                var v = Conv.ToDb(Assign(c.Type, Eval(c.Default).v));
                return v switch
                {
                    DBNull => null, long l => l.ToString(Inv), double d => d.ToString("R", Inv), string s => "'" + s.Replace("'", "''") + "'",
                    byte[] b => "X'" + Convert.ToHexString(b) + "'", _ => null
                };
            }
            catch (TsqlError) { return null; }
        }

        void Drop(DropStmt dr)
        {
            foreach (var name in dr.Names)
            {
                bool found;
                lock (Cat)
                    switch (dr.Kind)
                    {
                        case "TABLE":
                            {
                                var td = FindTable(name); found = td != null;
                                if (found) { Exec("DROP TABLE " + (name.StartsWith("#") ? "temp." : "") + td.SqlName); if (name.StartsWith("#")) temps.Remove(name); else Cat.Tables.Remove(name); }
                                break;
                            }
                        case "PROC": case "PROCEDURE": found = Cat.Procs.Remove(name); break;
                        case "FUNCTION": found = Cat.Funcs.Remove(name); break;
                        case "VIEW": found = Cat.Views.Remove(name); break;
                        case "TYPE": found = Cat.Types.Remove(name) | Cat.Aliases.Remove(name); break;
                        // A DROP of any other kind of object is ignored and counts as found, so it
                        // neither removes anything nor fails, unlike SQL Server.
                        default: found = true; break;
                    }
                if (!found && !dr.IfExists) throw new TsqlError($"Cannot drop the {dr.Kind.ToLowerInvariant()} '{name}', because it does not exist or you do not have permission.");
            }
        }
    }
}
