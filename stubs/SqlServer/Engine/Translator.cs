// Stand-in for SQL Server used for running and testing the program: translation of one T-SQL
// DML statement or expression into SQLite SQL, with the static type of every result column.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;

namespace SqlServerStandIn
{
    sealed class E
    {
        public string Sql; public TypeSpec T; public bool StrLit;
        public E(string sql, TypeSpec t = null) { Sql = sql; T = t; }
        public bool IsText => T != null && Conv.IsText(T.Type);
        public bool IsDate => T != null && Conv.IsDate(T.Type);
        public bool IsNum => T != null && Conv.IsNum(T.Type);
        public override string ToString() => Sql;
    }
    sealed class OutCol { public string Name; public TypeSpec T; }
    sealed class Src { public string Alias, Table; public TableDef Def; }
    sealed class Scope { public List<Src> Srcs = new(); public Scope Parent; }

    sealed class Translated
    {
        public string Sql, Kind, Into; public List<OutCol> Cols; public List<string> Assign; public TableDef Target; public bool Returns;
    }

    sealed class Tx
    {
        readonly Session S; readonly List<Tok> t; int p;
        public readonly Dictionary<string, object> Binds;
        readonly Dictionary<string, string> varParams;
        Dictionary<string, E> subst;
        Scope sc;
        readonly Dictionary<string, TableDef> ctes = new(StringComparer.OrdinalIgnoreCase);

        public Tx(Session s, List<Tok> toks, Dictionary<string, object> binds = null, Dictionary<string, string> vp = null)
        { S = s; t = toks; Binds = binds ?? new(); varParams = vp ?? new(StringComparer.OrdinalIgnoreCase); }

        Tok Cur => t[p];
        Tok Peek(int k = 1) => t[Math.Min(p + k, t.Count - 1)];
        bool Accept(string kw) { if (Cur.Is(kw)) { p++; return true; } return false; }
        bool AcceptOp(string op) { if (Cur.IsOp(op)) { p++; return true; } return false; }
        void Expect(string kw) { if (!Accept(kw)) throw Syntax(); }
        void ExpectOp(string op) { if (!AcceptOp(op)) throw Syntax(); }
        TsqlError Syntax() => new TsqlError(Cur.K == TK.EOF ? "Incorrect syntax near the end of the batch." : $"Incorrect syntax near '{Cur.V}'.");
        public static string Q(string n) => "\"" + n.Replace("\"", "\"\"") + "\"";
        static string Lit(string s) => "'" + s.Replace("'", "''") + "'";
        public bool AtEnd => Cur.K == TK.EOF || Cur.IsOp(";");
        static TypeSpec TS(ColType c) => TypeSpec.Of(c);

        string Bind(object v) { var n = "@p" + Binds.Count; Binds[n] = Conv.ToDb(v); return n; }

        static readonly HashSet<string> Reserved = new(StringComparer.OrdinalIgnoreCase) {
            "FROM","WHERE","GROUP","ORDER","HAVING","UNION","EXCEPT","INTERSECT","INTO","AS","ON","JOIN","INNER","LEFT","RIGHT","FULL","OUTER","CROSS",
            "FOR","OPTION","AND","OR","NOT","WHEN","THEN","ELSE","END","OUTPUT","VALUES","SET","WITH","OFFSET","FETCH","APPLY","PIVOT","IS","IN","LIKE","BETWEEN" };
        bool IsAlias(Tok x) => x.K == TK.QIdent || x.K == TK.Str || (x.K == TK.Ident && !Reserved.Contains(x.V) && !Parser.IsBoundary(x));

        // ---------------- statements ----------------
        public Translated Statement()
        {
            string prefix = "";
            if (Accept("WITH")) prefix = Ctes();
            Translated r;
            if (Cur.Is("SELECT") || Cur.IsOp("(")) { var s = Select(null); r = new Translated { Kind = "SELECT", Sql = s.sql, Cols = s.cols, Assign = s.assign, Into = s.into }; }
            else if (Accept("INSERT")) r = Insert();
            else if (Accept("UPDATE")) r = Update();
            else if (Accept("DELETE")) r = Delete();
            else if (Accept("TRUNCATE")) { Expect("TABLE"); var td = TableByName(NameParts().Last()); r = new Translated { Kind = "DELETE", Sql = "DELETE FROM " + td.SqlName, Target = td }; }
            else throw Syntax();
            if (!AtEnd) throw Syntax();
            r.Sql = prefix + r.Sql;
            return r;
        }

        string Ctes()
        {
            var sb = new StringBuilder("WITH ");
            while (true)
            {
                var name = Cur.V; p++;
                List<string> names = null;
                if (Cur.IsOp("(")) { p++; names = new(); while (true) { names.Add(Cur.V); p++; if (!AcceptOp(",")) break; } ExpectOp(")"); }
                Expect("AS"); ExpectOp("(");
                var saved = sc; sc = null; var s = Select(null); sc = saved; ExpectOp(")");
                var td = new TableDef { Name = name, SqlName = Q(name) };
                for (int i = 0; i < s.cols.Count; i++) td.Cols.Add(new ColDef { Name = names != null && i < names.Count ? names[i] : s.cols[i].Name, Type = s.cols[i].T });
                ctes[name] = td;
                sb.Append(Q(name));
                if (names != null) sb.Append(" (" + string.Join(", ", names.Select(Q)) + ")");
                sb.Append(" AS (" + s.sql + ")");
                if (!AcceptOp(",")) break; sb.Append(", ");
            }
            return sb.Append(' ').ToString();
        }

        List<string> NameParts()
        {
            if (!Cur.IsName && Cur.K != TK.Var) throw Syntax();
            var parts = new List<string> { Cur.V }; p++;
            while (Cur.IsOp(".") && (Peek().IsName || Peek().IsOp("."))) { p++; if (Cur.IsOp(".")) { parts.Add("dbo"); continue; } parts.Add(Cur.V); p++; }
            return parts;
        }

        TableDef TableByName(string name)
        {
            if (name.StartsWith("@")) return S.GetVar(name).Table ?? throw new TsqlError($"Must declare the table variable \"{name}\".");
            if (ctes.TryGetValue(name, out var c)) return c;
            var td = S.FindTable(name);
            if (td == null) throw new TsqlError($"Invalid object name '{name}'.");
            return td;
        }

        void SkipHints()
        {
            // Table hints such as NOLOCK or UPDLOCK, and a WITH (...) hint group, are read past
            // and dropped in this stub, so they change nothing. SQL Server applies them to locking
            // and access.
            if (Cur.Is("WITH") && Peek().IsOp("(")) { p++; SkipGroup(); }
            else if (Cur.IsOp("(") && Peek().K == TK.Ident && (Peek().Is("NOLOCK") || Peek().Is("READPAST") || Peek().Is("UPDLOCK") || Peek().Is("ROWLOCK") || Peek().Is("HOLDLOCK"))) SkipGroup();
        }
        void SkipGroup() { int d = 0; do { if (Cur.IsOp("(")) d++; else if (Cur.IsOp(")")) d--; p++; } while (d > 0 && Cur.K != TK.EOF); }

        Translated Insert()
        {
            Accept("INTO");
            var td = TableByName(NameParts().Last()); SkipHints();
            List<ColDef> cols;
            if (Cur.IsOp("(") && !Peek().Is("SELECT"))
            {
                p++; cols = new();
                while (true)
                {
                    var n = NameParts().Last();
                    cols.Add(td.Col(n) ?? throw new TsqlError($"Invalid column name '{n}'."));
                    if (!AcceptOp(",")) break;
                }
                ExpectOp(")");
            }
            else cols = td.Cols.Where(c => !c.Identity && c.Computed == null).ToList();
            var r = new Translated { Kind = "INSERT", Target = td };
            string ret = Output(td);
            var sb = new StringBuilder("INSERT INTO " + td.SqlName);
            if (Accept("DEFAULT")) { Expect("VALUES"); sb.Append(" DEFAULT VALUES"); }
            else
            {
                sb.Append(" (" + string.Join(", ", cols.Select(c => Q(c.Name))) + ") ");
                if (Accept("VALUES"))
                {
                    sc = new Scope { Parent = sc };
                    sb.Append("VALUES ");
                    while (true)
                    {
                        ExpectOp("("); var vals = new List<string>();
                        while (true)
                        {
                            if (vals.Count >= cols.Count) throw new TsqlError("There are more columns in the INSERT statement than values specified in the VALUES clause.");
                            // A DEFAULT value becomes NULL in this stub, unlike SQL Server, which
                            // stores the column's default constraint value and uses NULL only when
                            // the column has no default.
                            vals.Add(Accept("DEFAULT") ? "NULL" : Coerce(Expr(), cols[vals.Count].Type).Sql);
                            if (!AcceptOp(",")) break;
                        }
                        ExpectOp(")");
                        if (vals.Count != cols.Count) throw new TsqlError("There are fewer columns in the INSERT statement than values specified in the VALUES clause.");
                        sb.Append("(" + string.Join(", ", vals) + ")");
                        if (!AcceptOp(",")) break; sb.Append(", ");
                    }
                    sc = sc.Parent;
                }
                else if (Cur.Is("SELECT") || Cur.IsOp("(") || Cur.Is("WITH"))
                {
                    string pre = Accept("WITH") ? Ctes() : "";
                    var s = Select(cols.Select(c => c.Type).ToList());
                    if (s.cols.Count != cols.Count) throw new TsqlError("Column name or number of supplied values does not match table definition.");
                    sb.Append(pre + s.sql);
                }
                else if (Cur.Is("EXEC") || Cur.Is("EXECUTE")) throw new TsqlError("INSERT ... EXEC is not supported by the stand-in.");
                else throw Syntax();
            }
            if (ret != null) { sb.Append(ret); r.Returns = true; r.Cols = outCols; }
            r.Sql = sb.ToString();
            return r;
        }

        List<OutCol> outCols;
        string Output(TableDef td)
        {
            if (!Accept("OUTPUT")) return null;
            outCols = new(); var items = new List<string>();
            while (true)
            {
                var parts = NameParts(); var name = parts.Last();
                if (parts.Count > 1 && !(parts[^2].Equals("INSERTED", StringComparison.OrdinalIgnoreCase) || parts[^2].Equals("DELETED", StringComparison.OrdinalIgnoreCase))) throw Syntax();
                string alias = null;
                if (Accept("AS") || IsAlias(Cur)) { alias = Cur.V; p++; }
                if (name == "*") { foreach (var c in td.Cols) { items.Add(Q(c.Name)); outCols.Add(new OutCol { Name = c.Name, T = c.Type }); } }
                else { var c = td.Col(name) ?? throw new TsqlError($"Invalid column name '{name}'."); items.Add(Q(c.Name)); outCols.Add(new OutCol { Name = alias ?? c.Name, T = c.Type }); }
                if (!AcceptOp(",")) break;
            }
            if (Cur.Is("INTO")) throw new TsqlError("OUTPUT ... INTO is not supported by the stand-in.");
            return " RETURNING " + string.Join(", ", items);
        }

        int ScanTo(params string[] kws)
        {
            int i = p, d = 0, cs = 0;
            for (; t[i].K != TK.EOF; i++)
            {
                var c = t[i];
                if (c.IsOp("(")) d++;
                else if (c.IsOp(")")) { if (d == 0) break; d--; }
                else if (d == 0)
                {
                    if (c.Is("CASE")) cs++;
                    else if (c.Is("END") && cs > 0) cs--;
                    else if (cs == 0 && c.K == TK.Ident && kws.Any(k => c.Is(k))) break;
                    else if (c.IsOp(";")) break;
                }
            }
            return i;
        }

        Src FindSrc(string name) => sc.Srcs.FirstOrDefault(s => s.Alias.Equals(name, StringComparison.OrdinalIgnoreCase))
            ?? sc.Srcs.FirstOrDefault(s => s.Table != null && s.Table.Equals(name, StringComparison.OrdinalIgnoreCase));

        Translated Update()
        {
            var target = NameParts().Last(); SkipHints();
            Expect("SET");
            int setStart = p, setEnd = ScanTo("FROM", "WHERE", "OUTPUT");
            p = setEnd;
            sc = new Scope { Parent = sc };
            string ret = null, from = null, where = null; TableDef td; Src tsrc;
            if (Cur.Is("OUTPUT")) throw new TsqlError("UPDATE ... OUTPUT is not supported by the stand-in.");
            if (Accept("FROM"))
            {
                from = Sources();
                tsrc = FindSrc(target);
                if (tsrc == null) { td = TableByName(target); tsrc = new Src { Alias = td.Name, Table = td.Name, Def = td }; from = td.SqlName + ", " + from; sc.Srcs.Insert(0, tsrc); }
                td = tsrc.Def;
                if (td.SqlName == null || tsrc.Table == null) throw new TsqlError($"The target '{target}' of the UPDATE statement is not a table.");
            }
            else { td = TableByName(target); tsrc = new Src { Alias = td.Name, Table = td.Name, Def = td }; sc.Srcs.Add(tsrc); }
            if (Accept("WHERE")) where = Expr().Sql;
            int end = p; p = setStart;
            var sets = new List<(string col, E e)>();
            while (true)
            {
                if (Cur.K == TK.Var) throw new TsqlError("Assigning variables in UPDATE is not supported by the stand-in.");
                var parts = NameParts(); var c = td.Col(parts.Last()) ?? throw new TsqlError($"Invalid column name '{parts.Last()}'.");
                var op = Cur.V; p++;
                if (!(op is "=" or "+=" or "-=" or "*=" or "/=")) throw Syntax();
                // SET col = DEFAULT writes NULL in this stub, while SQL Server writes the column's
                // declared default when one exists.
                E e = Accept("DEFAULT") ? new E("NULL") : Expr();
                if (op != "=") e = Arith(ColRef(new List<string> { tsrc.Alias, c.Name }), op.Substring(0, 1), e);
                sets.Add((c.Name, Coerce(e, c.Type)));
                if (!AcceptOp(",")) break;
            }
            if (p != setEnd) throw Syntax();
            p = end; sc = sc.Parent;
            string sql;
            if (from == null)
                sql = "UPDATE " + td.SqlName + " SET " + string.Join(", ", sets.Select(s => Q(s.col) + " = " + s.e.Sql)) + (where != null ? " WHERE " + where : "");
            else
                sql = "UPDATE " + td.SqlName + " SET " + string.Join(", ", sets.Select((s, i) => Q(s.col) + " = __u.v" + i)) +
                    " FROM (SELECT " + Q(tsrc.Alias) + ".rowid AS __rid" + string.Concat(sets.Select((s, i) => ", " + s.e.Sql + " AS v" + i)) +
                    " FROM " + from + (where != null ? " WHERE " + where : "") + ") AS __u WHERE " + td.SqlName + ".rowid = __u.__rid";
            return new Translated { Kind = "UPDATE", Sql = sql + (ret ?? ""), Target = td };
        }

        Translated Delete()
        {
            Accept("FROM");
            var target = NameParts().Last(); SkipHints();
            string ret = null;
            sc = new Scope { Parent = sc };
            TableDef td; string sql;
            if (Cur.Is("OUTPUT")) { td = TableByName(target); ret = Output(td); }
            if (Accept("FROM"))
            {
                var from = Sources(); var tsrc = FindSrc(target) ?? throw new TsqlError($"Invalid object name '{target}'.");
                td = tsrc.Def;
                string where = Accept("WHERE") ? " WHERE " + Expr().Sql : "";
                sql = "DELETE FROM " + td.SqlName + " WHERE rowid IN (SELECT " + Q(tsrc.Alias) + ".rowid FROM " + from + where + ")";
            }
            else
            {
                td = TableByName(target); sc.Srcs.Add(new Src { Alias = td.Name, Table = td.Name, Def = td });
                sql = "DELETE FROM " + td.SqlName + (Accept("WHERE") ? " WHERE " + Expr().Sql : "");
            }
            sc = sc.Parent;
            return new Translated { Kind = "DELETE", Sql = sql + (ret ?? ""), Target = td, Returns = ret != null, Cols = outCols };
        }

        // ---------------- SELECT ----------------
        public (string sql, List<OutCol> cols, List<string> assign, string into) Select(List<TypeSpec> target)
        {
            var sb = new StringBuilder(); List<OutCol> cols = null; List<string> assign = null; string into = null; bool first = true; string limit = null;
            while (true)
            {
                string part;
                if (Cur.IsOp("(")) { p++; var s = Select(target); ExpectOp(")"); part = "SELECT * FROM (" + s.sql + ")"; if (cols == null) cols = s.cols; }
                else
                {
                    var c = Core(target, !first, out var cc, out var asg, out var inn, out var lim);
                    bool more = Cur.Is("UNION") || Cur.Is("EXCEPT") || Cur.Is("INTERSECT");
                    if (first) { cols = cc; assign = asg; into = inn; }
                    if (lim != null && (more || !first)) part = "SELECT * FROM (" + c + lim + ")";
                    else { part = c; limit = lim; }
                }
                sb.Append(part);
                if (Accept("UNION")) sb.Append(Accept("ALL") ? " UNION ALL " : " UNION ");
                else if (Accept("EXCEPT")) sb.Append(" EXCEPT ");
                else if (Accept("INTERSECT")) sb.Append(" INTERSECT ");
                else break;
                first = false;
            }
            if (limit != null) sb.Append(limit);
            return (sb.ToString(), cols, assign, into);
        }

        string Core(List<TypeSpec> target, bool bareOrder, out List<OutCol> cols, out List<string> assign, out string into, out string limit)
        {
            Expect("SELECT");
            bool distinct = false; limit = null; into = null;
            if (Accept("DISTINCT")) distinct = true; else Accept("ALL");
            if (Accept("TOP"))
            {
                E n; if (AcceptOp("(")) { n = Expr(); ExpectOp(")"); } else n = Primary();
                // TOP n PERCENT adds no LIMIT in this stub, so every row comes back. SQL Server
                // returns only that percentage of the rows.
                if (!Accept("PERCENT")) limit = " LIMIT " + n.Sql;
                // WITH TIES is accepted but has no effect here, so the result stops at n rows. SQL
                // Server also returns the rows that tie with the last one on the ORDER BY values.
                if (Accept("WITH")) Expect("TIES");
            }
            if (Accept("DISTINCT")) distinct = true;
            int itemsStart = p, itemsEnd = ScanTo("FROM", "INTO", "WHERE", "GROUP", "HAVING", "ORDER", "UNION", "EXCEPT", "INTERSECT", "OPTION", "FOR",
                "SELECT", "INSERT", "UPDATE", "DELETE", "DECLARE", "SET", "IF", "WHILE", "BEGIN", "RETURN", "EXEC", "EXECUTE", "PRINT", "COMMIT", "ROLLBACK");
            p = itemsEnd;
            if (Accept("INTO")) { into = NameParts().Last(); }
            sc = new Scope { Parent = sc };
            var sb = new StringBuilder();
            if (Accept("FROM")) sb.Append(" FROM " + Sources());
            if (Accept("WHERE")) sb.Append(" WHERE " + Expr().Sql);
            if (Accept("GROUP")) { Expect("BY"); sb.Append(" GROUP BY " + string.Join(", ", ExprList().Select(e => e.Sql))); }
            if (Accept("HAVING")) sb.Append(" HAVING " + Expr().Sql);
            int after = p; p = itemsStart;
            var items = new List<string>(); cols = new(); assign = null;
            while (true)
            {
                if (Cur.IsOp("*")) { p++; foreach (var s in sc.Srcs) Star(s, items, cols); }
                else if (Cur.IsName && Peek().IsOp(".") && Peek(2).IsOp("*")) { var s = FindSrc(Cur.V) ?? throw new TsqlError($"The multi-part identifier \"{Cur.V}\" could not be bound."); p += 3; Star(s, items, cols); }
                else if (Cur.IsName && Peek().IsOp(".") && Peek(2).IsName && Peek(3).IsOp(".") && Peek(4).IsOp("*")) { var s = FindSrc(Peek(2).V) ?? throw Syntax(); p += 5; Star(s, items, cols); }
                else
                {
                    string alias = null, var = null;
                    if (Cur.K == TK.Var && Peek().IsOp("=")) { var = Cur.V; p += 2; }
                    else if ((Cur.IsName || Cur.K == TK.Str) && Peek().IsOp("=")) { alias = Cur.V; p += 2; }
                    int st = p; var e = Expr();
                    if (Accept("AS")) { alias = Cur.V; p++; }
                    else if (IsAlias(Cur) && p < itemsEnd) { alias = Cur.V; p++; }
                    if (target != null && cols.Count < target.Count) e = Coerce(e, target[cols.Count]);
                    var name = alias ?? (t[p - 1].IsName && (p - st == 1 || t[p - 2].IsOp(".")) ? t[p - 1].V : "");
                    items.Add(e.Sql + " AS " + Q(name == "" ? "c" + cols.Count : name));
                    cols.Add(new OutCol { Name = name, T = e.T });
                    if (var != null) { assign ??= new(); while (assign.Count < cols.Count - 1) assign.Add(null); assign.Add(var); }
                }
                if (!AcceptOp(",")) break;
            }
            if (p != itemsEnd) throw Syntax();
            p = after;
            if (Accept("ORDER"))
            {
                Expect("BY"); var ob = new List<string>();
                while (true)
                {
                    string it;
                    if (bareOrder && Cur.IsName) { var parts = NameParts(); it = Q(parts.Last()); }
                    else
                    {
                        var e = Expr(); it = e.Sql;
                        if (e.IsText) it += " COLLATE CI";
                    }
                    if (Accept("DESC")) it += " DESC"; else Accept("ASC");
                    ob.Add(it);
                    if (!AcceptOp(",")) break;
                }
                sb.Append(" ORDER BY " + string.Join(", ", ob));
                if (Accept("OFFSET"))
                {
                    var off = Expr().Sql; if (!Accept("ROWS")) Accept("ROW");
                    string lim = "-1";
                    if (Accept("FETCH")) { if (!Accept("NEXT")) Expect("FIRST"); lim = Expr().Sql; if (!Accept("ROWS")) Accept("ROW"); Expect("ONLY"); }
                    limit = " LIMIT " + lim + " OFFSET " + off;
                }
            }
            // Query hints in OPTION (...) are skipped unread in this stub, while SQL Server
            // applies them to the query plan.
            if (Accept("OPTION")) SkipGroup();
            sc = sc.Parent;
            return "SELECT " + (distinct ? "DISTINCT " : "") + string.Join(", ", items) + sb;
        }

        void Star(Src s, List<string> items, List<OutCol> cols)
        {
            foreach (var c in s.Def.Cols) { items.Add(Q(s.Alias) + "." + Q(c.Name) + " AS " + Q(c.Name)); cols.Add(new OutCol { Name = c.Name, T = c.Type }); }
        }

        List<E> ExprList() { var l = new List<E>(); while (true) { l.Add(Expr()); if (!AcceptOp(",")) break; } return l; }

        string Sources()
        {
            var sb = new StringBuilder(TableRef());
            while (true)
            {
                if (AcceptOp(",")) { sb.Append(", " + TableRef()); continue; }
                string jt = null;
                if (Cur.Is("JOIN")) jt = "JOIN";
                else if (Cur.Is("INNER")) { p++; jt = "JOIN"; }
                else if (Cur.Is("LEFT") || Cur.Is("RIGHT") || Cur.Is("FULL")) { jt = Cur.V.ToUpperInvariant() + " JOIN"; p++; Accept("OUTER"); }
                else if (Cur.Is("CROSS") && Peek().Is("JOIN")) { p++; jt = "CROSS JOIN"; }
                else if ((Cur.Is("CROSS") || Cur.Is("OUTER")) && Peek().Is("APPLY")) throw new TsqlError("APPLY is not supported by the stand-in.");
                if (jt == null) break;
                Expect("JOIN");
                sb.Append(" " + jt + " " + TableRef());
                if (jt != "CROSS JOIN") { Expect("ON"); sb.Append(" ON " + Expr().Sql); }
            }
            return sb.ToString();
        }

        string TableRef()
        {
            string sql; TableDef def; string table = null; string alias = null;
            if (Cur.IsOp("("))
            {
                if (Peek().Is("SELECT") || Peek().Is("WITH") || Peek().IsOp("("))
                {
                    p++; var s = Select(null); ExpectOp(")");
                    def = new TableDef(); foreach (var c in s.cols) def.Cols.Add(new ColDef { Name = c.Name, Type = c.T });
                    sql = "(" + s.sql + ")";
                }
                else { p++; var inner = Sources(); ExpectOp(")"); return "(" + inner + ")"; }
            }
            else
            {
                var parts = NameParts(); var name = parts.Last();
                if (Cur.IsOp("(") && !(Peek().Is("NOLOCK") || Peek().Is("READPAST") || Peek().Is("UPDLOCK") || Peek().Is("ROWLOCK") || Peek().Is("HOLDLOCK")))
                {
                    var f = S.Cat.Funcs.GetValueOrDefault(name);
                    if (f == null || f.Select == null) throw new TsqlError($"Invalid object name '{name}'.");
                    p++; var args = new List<E>();
                    if (!Cur.IsOp(")")) while (true) { args.Add(Accept("DEFAULT") ? null : Expr()); if (!AcceptOp(",")) break; }
                    ExpectOp(")");
                    var s = Inline(f, args, true, out var cols);
                    def = new TableDef(); foreach (var c in cols) def.Cols.Add(new ColDef { Name = c.Name, Type = c.T });
                    sql = "(" + s + ")"; alias = name;
                }
                else if (!name.StartsWith("@") && !ctes.ContainsKey(name) && S.FindTable(name) == null && S.Cat.Views.TryGetValue(name, out var vt))
                {
                    var sub = new Tx(S, vt, Binds, varParams); var s = sub.Select(null); if (!sub.AtEnd) throw new TsqlError($"View '{name}' has invalid SQL.");
                    def = new TableDef(); foreach (var c in s.cols) def.Cols.Add(new ColDef { Name = c.Name, Type = c.T });
                    sql = "(" + s.sql + ")"; alias = name;
                }
                else if (parts.Count > 1 && (parts[^2].Equals("sys", StringComparison.OrdinalIgnoreCase) || parts[^2].Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase)))
                { sql = SysView(parts[^2].ToLowerInvariant(), name.ToLowerInvariant(), out def); alias = name; }
                else { def = TableByName(name); sql = def.SqlName; table = def.Name; alias = name.StartsWith("@") ? name : def.Name; }
            }
            SkipHints();
            if (Accept("AS") || IsAlias(Cur)) { if (Cur.K == TK.Str) throw Syntax(); alias = Cur.V; p++; }
            if (alias == null) throw new TsqlError("A derived table must have a correlation name.");
            if (Cur.IsOp("(") && def.SqlName == null && Peek().IsName && !Peek().Is("NOLOCK")) { p++; int i = 0; while (true) { if (i < def.Cols.Count) def.Cols[i].Name = Cur.V; i++; p++; if (!AcceptOp(",")) break; } ExpectOp(")"); }
            SkipHints();
            sc.Srcs.Add(new Src { Alias = alias, Table = table, Def = def });
            return sql + " AS " + Q(alias);
        }

        /// <summary>
        /// The object id is computed from the name, not assigned when the object is created as SQL
        /// Server does. Two names can therefore share an id, and OBJECT_ID and the catalog views
        /// below all use this same value.
        /// </summary>
        public static int ObjectId(string name) => (StringComparer.OrdinalIgnoreCase.GetHashCode(name) & 0x3FFFFFFF) + 1;

        /// <summary>The catalog views a schema script may query (sys.objects, INFORMATION_SCHEMA.TABLES ...), built from the catalog.</summary>
        string SysView(string schema, string view, out TableDef def)
        {
            var rows = new List<object[]>(); string[] names; ColType[] types;
            var cat = S.Cat; List<(string n, string t)> objs;
            lock (cat) objs = cat.Tables.Keys.Select(n => (n, "U")).Concat(cat.Procs.Keys.Select(n => (n, "P"))).Concat(cat.Views.Keys.Select(n => (n, "V")))
                .Concat(cat.Funcs.Values.Select(f => (f.Name, f.Select != null ? "IF" : "FN"))).ToList();
            switch (schema + "." + view)
            {
                // Only tables, procedures, views and functions from the catalog are listed, and
                // schema_id is always 1. sys.all_objects gives the same rows as sys.objects here,
                // unlike SQL Server, where it also includes system objects and sys.objects also
                // lists constraints and other user objects.
                case "sys.objects": case "sys.tables": case "sys.procedures": case "sys.views": case "sys.all_objects":
                    names = new[] { "name", "object_id", "type", "schema_id" }; types = new[] { ColType.NVarChar, ColType.Int, ColType.NVarChar, ColType.Int };
                    foreach (var o in objs)
                        if (view is "objects" or "all_objects" || (view == "tables" && o.t == "U") || (view == "procedures" && o.t == "P") || (view == "views" && o.t == "V"))
                            rows.Add(new object[] { o.n, ObjectId(o.n), o.t, 1 });
                    break;
                case "sys.types": case "sys.table_types":
                    // sys.types here lists only the catalog's user-defined types and marks every
                    // one with is_table_type 1. SQL Server's sys.types also lists the system types
                    // and sets is_table_type only for table types.
                    names = new[] { "name", "is_table_type", "user_type_id" }; types = new[] { ColType.NVarChar, ColType.Bit, ColType.Int };
                    lock (cat) foreach (var n in cat.Types.Keys) rows.Add(new object[] { n, 1, ObjectId(n) });
                    break;
                case "sys.columns":
                    // Only table columns are listed, with three fields each. SQL Server's
                    // sys.columns also covers the columns of views and other objects and has many
                    // more fields.
                    names = new[] { "object_id", "name", "column_id" }; types = new[] { ColType.Int, ColType.NVarChar, ColType.Int };
                    lock (cat) foreach (var td in cat.Tables.Values) for (int i = 0; i < td.Cols.Count; i++) rows.Add(new object[] { ObjectId(td.Name), td.Cols[i].Name, i + 1 });
                    break;
                case "information_schema.tables": case "information_schema.routines":
                    // Both views share these six columns in this stub, and TABLE_SCHEMA is always
                    // dbo. In SQL Server, INFORMATION_SCHEMA.TABLES has only the first four
                    // columns, while ROUTINES has its own, much larger set.
                    names = new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE", "ROUTINE_NAME", "ROUTINE_TYPE" }; types = Enumerable.Repeat(ColType.NVarChar, 6).ToArray();
                    foreach (var o in objs)
                        if (view == "tables" ? o.t is "U" or "V" : o.t is "P" or "FN" or "IF")
                            rows.Add(new object[] { cat.Name, "dbo", o.n, o.t == "U" ? "BASE TABLE" : "VIEW", o.n, o.t == "P" ? "PROCEDURE" : "FUNCTION" });
                    break;
                case "information_schema.columns":
                    // Only tables are covered, with six columns. SQL Server's
                    // INFORMATION_SCHEMA.COLUMNS also includes view columns and fields such as
                    // IS_NULLABLE and CHARACTER_MAXIMUM_LENGTH.
                    names = new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "COLUMN_NAME", "ORDINAL_POSITION", "DATA_TYPE" };
                    types = new[] { ColType.NVarChar, ColType.NVarChar, ColType.NVarChar, ColType.NVarChar, ColType.Int, ColType.NVarChar };
                    lock (cat) foreach (var td in cat.Tables.Values) for (int i = 0; i < td.Cols.Count; i++) rows.Add(new object[] { cat.Name, "dbo", td.Name, td.Cols[i].Name, i + 1, td.Cols[i].Type.Name.ToLowerInvariant() });
                    break;
                default: throw new TsqlError($"Invalid object name '{schema}.{view}'.");
            }
            def = new TableDef(); for (int i = 0; i < names.Length; i++) def.Cols.Add(new ColDef { Name = names[i], Type = TS(types[i]) });
            string V(object v) => v is string x ? Lit(x) : System.Convert.ToString(v, CultureInfo.InvariantCulture);
            var sel = "SELECT " + string.Join(", ", names.Select((n, i) => "column" + (i + 1) + " AS " + Q(n)));
            return rows.Count == 0 ? "(SELECT " + string.Join(", ", names.Select(n => "NULL AS " + Q(n))) + " WHERE 0)"
                : "(" + sel + " FROM (VALUES " + string.Join(", ", rows.Select(r => "(" + string.Join(", ", r.Select(V)) + ")")) + "))";
        }

        /// <summary>Translates an inline function body with its parameters replaced by the argument expressions.</summary>
        string Inline(ProcDef f, List<E> args, bool table, out List<OutCol> cols)
        {
            if (args.Count > f.Params.Count) throw new TsqlError($"Procedure or function {f.Name} has too many arguments specified.");
            var sub = new Tx(S, table ? f.Select : ((ReturnStmt)f.Body[0]).Expr, Binds, varParams) { subst = new(StringComparer.OrdinalIgnoreCase) };
            for (int i = 0; i < f.Params.Count; i++)
            {
                var pd = f.Params[i]; E a = i < args.Count ? args[i] : null;
                if (a == null)
                {
                    if (pd.Default == null) throw new TsqlError($"An insufficient number of arguments were supplied for the procedure or function {f.Name}.");
                    a = new Tx(S, pd.Default, Binds, varParams).Expr();
                }
                sub.subst[pd.Name] = new E("(" + Coerce(a, pd.Type).Sql + ")", pd.Type);
            }
            if (table) { var s = sub.Select(null); cols = s.cols; return s.sql; }
            cols = null; var e = sub.Expr(); return Convert(e, f.Returns, null).Sql;
        }

        // ---------------- expressions ----------------
        public E Expr() => Or();

        E Or() { var l = And(); while (Accept("OR")) { var r = And(); l = new E("(" + l.Sql + " OR " + r.Sql + ")", TS(ColType.Bit)); } return l; }
        E And() { var l = Not(); while (Accept("AND")) { var r = Not(); l = new E("(" + l.Sql + " AND " + r.Sql + ")", TS(ColType.Bit)); } return l; }
        E Not() { if (Accept("NOT")) { var e = Not(); return new E("(NOT " + e.Sql + ")", TS(ColType.Bit)); } return Pred(); }

        E Pred()
        {
            if (Accept("EXISTS")) { ExpectOp("("); var s = SubSelect(); ExpectOp(")"); return new E("EXISTS (" + s.sql + ")", TS(ColType.Bit)); }
            var l = Add();
            var c = Cur;
            if (c.K == TK.Op && c.V is "=" or "<>" or "!=" or "<" or ">" or "<=" or ">=" or "!<" or "!>")
            {
                p++; var r = Add();
                var op = c.V switch { "!=" => "<>", "!<" => ">=", "!>" => "<=", _ => c.V };
                return Cmp(l, op, r);
            }
            bool not = false;
            if (c.Is("NOT") && (Peek().Is("LIKE") || Peek().Is("IN") || Peek().Is("BETWEEN"))) { not = true; p++; }
            if (Accept("LIKE"))
            {
                var r = Add(); string esc = "";
                if (Accept("ESCAPE")) esc = ", " + Add().Sql;
                return new E((not ? "NOT " : "") + "tsql_like(" + l.Sql + ", " + r.Sql + esc + ")", TS(ColType.Bit));
            }
            if (Accept("IN"))
            {
                ExpectOp("(");
                string inner;
                if (Cur.Is("SELECT") || Cur.Is("WITH")) inner = SubSelect().sql;
                else inner = string.Join(", ", ExprList().Select(e => CoerceCmp(e, l).Sql));
                ExpectOp(")");
                return new E("(" + l.Sql + (l.IsText ? " COLLATE CI" : "") + (not ? " NOT IN (" : " IN (") + inner + "))", TS(ColType.Bit));
            }
            if (Accept("BETWEEN"))
            {
                var a = Add(); Expect("AND"); var b = Add();
                return new E("(" + l.Sql + (l.IsText ? " COLLATE CI" : "") + (not ? " NOT BETWEEN " : " BETWEEN ") + CoerceCmp(a, l).Sql + " AND " + CoerceCmp(b, l).Sql + ")", TS(ColType.Bit));
            }
            if (Accept("IS")) { bool n = Accept("NOT"); Expect("NULL"); return new E("(" + l.Sql + (n ? " IS NOT NULL)" : " IS NULL)"), TS(ColType.Bit)); }
            return l;
        }

        (string sql, List<OutCol> cols) SubSelect()
        {
            string pre = Accept("WITH") ? Ctes() : "";
            var s = Select(null); return (pre + s.sql, s.cols);
        }

        E CoerceCmp(E e, E other)
        {
            if (other.IsDate && !e.IsDate && (e.IsText || e.T == null && e.StrLit)) return new E("tsql_dt(" + e.Sql + ")", other.T);
            if (other.T != null && other.T.Type == ColType.UniqueIdentifier && e.IsText) return new E("upper(" + e.Sql + ")", other.T);
            if (other.IsNum && e.IsText && (e.StrLit || e.Sql.StartsWith("@p")))
                return new E(other.T.Type == ColType.Bit ? "tsql_conv(" + e.Sql + ", 'bit', 0, 0, NULL, NULL)" : "CAST(" + e.Sql + " AS NUMERIC)", other.T);
            return e;
        }

        E Cmp(E l, string op, E r)
        {
            l = CoerceCmp(l, r); r = CoerceCmp(r, l);
            bool text = l.IsText || r.IsText || (l.T?.Type == ColType.UniqueIdentifier) || (r.T?.Type == ColType.UniqueIdentifier);
            return new E("(" + l.Sql + " " + op + " " + r.Sql + (text ? " COLLATE CI" : "") + ")", TS(ColType.Bit));
        }

        E Add()
        {
            var l = Mul();
            while (Cur.K == TK.Op && Cur.V is "+" or "-" or "&" or "|" or "^" or "||") { var op = Cur.V; p++; var r = Mul(); l = Arith(l, op, r); }
            return l;
        }

        static TypeSpec Wider(TypeSpec a, TypeSpec b)
        {
            if (a == null) return b; if (b == null) return a;
            return Conv.Rank(b.Type) > Conv.Rank(a.Type) ? b : a;
        }

        E Arith(E l, string op, E r)
        {
            switch (op)
            {
                case "+":
                    if ((l.IsText && (r.IsText || r.T == null && !IsDyn(r))) || (r.IsText && l.T == null && !IsDyn(l)) || op == "||")
                        return new E("(" + l.Sql + " || " + r.Sql + ")", l.IsText ? (r.IsText && r.T.Type == ColType.NVarChar ? r.T : l.T) : r.T);
                    if (l.IsDate && !r.IsDate) return new E("tsql_dateadd('day', " + r.Sql + ", " + l.Sql + ")", l.T);
                    if (r.IsDate && !l.IsDate) return new E("tsql_dateadd('day', " + l.Sql + ", " + r.Sql + ")", r.T);
                    if (l.IsNum && r.IsNum) return new E("(" + l.Sql + " + " + r.Sql + ")", NumType(l, op, r));
                    return new E("tsql_add(" + l.Sql + ", " + r.Sql + ")", l.IsText && r.IsText ? l.T : l.IsNum ? Wider(l.T, r.T) : l.T ?? r.T);
                case "-":
                    if (l.IsDate && !r.IsDate) return new E("tsql_dateadd('day', -(" + r.Sql + "), " + l.Sql + ")", l.T);
                    if (l.IsDate && r.IsDate) return new E("tsql_datediff('day', " + r.Sql + ", " + l.Sql + ")", TS(ColType.Int));
                    return new E("(" + l.Sql + " - " + r.Sql + ")", NumType(l, op, r));
                case "^": return new E("((" + l.Sql + " | " + r.Sql + ") - (" + l.Sql + " & " + r.Sql + "))", Wider(l.T, r.T));
                case "||": return new E("(" + l.Sql + " || " + r.Sql + ")", l.T);
                case "/":
                    {
                        var w = Wider(l.T, r.T);
                        // Decimal or money division is done in floating point here and always
                        // typed decimal(38, 6). SQL Server divides exact decimals and derives the
                        // result precision and scale from both operands.
                        if (w != null && w.Type is ColType.Decimal or ColType.Money) return new E("(CAST(" + l.Sql + " AS REAL) / " + r.Sql + ")", TS(ColType.Decimal).With(38, 6));
                        return new E("(" + l.Sql + " / " + r.Sql + ")", w);
                    }
                default: return new E("(" + l.Sql + " " + op + " " + r.Sql + ")", NumType(l, op, r));
            }
        }

        /// <summary>Result type of numeric arithmetic; exact decimals keep the scale SQL Server gives them.</summary>
        static TypeSpec NumType(E l, string op, E r)
        {
            var w = Wider(l.T, r.T);
            if (w == null || w.Type != ColType.Decimal || !l.IsNum || !r.IsNum || l.T.Type is ColType.Float or ColType.Real || r.T.Type is ColType.Float or ColType.Real) return w;
            int sl = l.T.Type is ColType.Decimal or ColType.Money ? l.T.Scale : 0, sr = r.T.Type is ColType.Decimal or ColType.Money ? r.T.Scale : 0;
            return TS(ColType.Decimal).With(38, Math.Min(op == "*" ? sl + sr : Math.Max(sl, sr), 12));
        }
        static bool IsDyn(E e) => e.Sql.StartsWith("@") || e.Sql.StartsWith("tsql_add(");

        E Mul()
        {
            var l = Unary();
            while (Cur.K == TK.Op && Cur.V is "*" or "/" or "%") { var op = Cur.V; p++; var r = Unary(); l = Arith(l, op, r); }
            return l;
        }

        E Unary()
        {
            if (AcceptOp("-")) { var e = Unary(); return new E("(-" + e.Sql + ")", e.T); }
            if (AcceptOp("+")) return Unary();
            if (AcceptOp("~")) { var e = Unary(); return new E("(~" + e.Sql + ")", e.T); }
            return Primary();
        }

        E Primary()
        {
            var c = Cur;
            switch (c.K)
            {
                case TK.Num:
                    p++;
                    if (c.V.Contains('e') || c.V.Contains('E')) return new E(c.V, TS(ColType.Float));
                    if (c.V.Contains('.')) { int sc2 = c.V.Length - c.V.IndexOf('.') - 1; return new E(c.V.StartsWith(".") ? "0" + c.V : c.V, TS(ColType.Decimal).With(Math.Max(c.V.Length - 1, 1), sc2)); }
                    return new E(c.V, TS(long.Parse(c.V) <= int.MaxValue ? ColType.Int : ColType.BigInt));
                case TK.Str: p++; return new E(Lit(c.V), TS(c.N ? ColType.NVarChar : ColType.VarChar)) { StrLit = true };
                case TK.Bin: p++; return new E("X'" + (c.V.Length % 2 == 1 ? "0" : "") + c.V + "'", TS(ColType.VarBinary));
                case TK.Var: p++; return Var(c.V);
                case TK.Op:
                    if (c.V == "(")
                    {
                        p++;
                        if (Cur.Is("SELECT") || Cur.Is("WITH")) { var s = SubSelect(); ExpectOp(")"); return new E("(" + s.sql + ")", s.cols.Count > 0 ? s.cols[0].T : null); }
                        var e = Expr(); ExpectOp(")"); return new E("(" + e.Sql + ")", e.T) { StrLit = e.StrLit };
                    }
                    throw Syntax();
                case TK.Ident: case TK.QIdent:
                    if (c.K == TK.Ident)
                    {
                        if (c.Is("NULL")) { p++; return new E("NULL"); }
                        if (c.Is("CASE")) { p++; return Case(); }
                        if (c.Is("CURRENT_TIMESTAMP")) { p++; return new E("tsql_getdate()", TS(ColType.DateTime)); }
                        if (c.Is("DEFAULT")) throw Syntax();
                    }
                    var parts = NameParts();
                    if (Cur.IsOp("(") && c.K == TK.Ident || Cur.IsOp("(") && parts.Count > 1) { p++; return Call(parts.Last(), parts.Count > 1); }
                    return ColRef(parts);
            }
            throw Syntax();
        }

        E Var(string v)
        {
            if (v.StartsWith("@@"))
                switch (v.ToUpperInvariant())
                {
                    case "@@IDENTITY": return new E(Bind(S.LastIdentity), TS(ColType.Decimal).With(38, 0));
                    case "@@ROWCOUNT": return new E(Bind(S.RowCount), TS(ColType.Int));
                    case "@@ERROR": return new E(Bind(S.LastError), TS(ColType.Int));
                    case "@@TRANCOUNT": return new E(Bind(S.TranCount), TS(ColType.Int));
                    // @@FETCH_STATUS is always -1 in this stub, while SQL Server reports the
                    // outcome of the session's last cursor FETCH.
                    case "@@FETCH_STATUS": return new E("-1", TS(ColType.Int));
                    // @@SPID is fixed at 51 here, while SQL Server returns the id of the current
                    // session.
                    case "@@SPID": return new E("51", TS(ColType.SmallInt));
                    case "@@VERSION": return new E("'SQL Server stand-in (SQLite)'", TS(ColType.NVarChar));
                    case "@@SERVERNAME": return new E("'localhost'", TS(ColType.NVarChar));
                    default: throw new TsqlError($"Unknown global variable '{v}'.");
                }
            if (subst != null && subst.TryGetValue(v, out var e)) return e;
            var vr = S.GetVar(v);
            if (vr.Table != null) throw new TsqlError($"Must declare the scalar variable \"{v}\".");
            if (!varParams.TryGetValue(v, out var pn)) { pn = Bind(vr.Value); varParams[v] = pn; }
            else Binds[pn] = Conv.ToDb(vr.Value);
            return new E(pn, vr.Type);
        }

        E ColRef(List<string> parts)
        {
            var name = parts[^1]; var qual = parts.Count >= 2 ? parts[^2] : null;
            for (var s = sc; s != null; s = s.Parent)
                foreach (var src in s.Srcs)
                {
                    if (qual != null && !src.Alias.Equals(qual, StringComparison.OrdinalIgnoreCase) && !(src.Table ?? "").Equals(qual, StringComparison.OrdinalIgnoreCase)) continue;
                    var cd = src.Def.Col(name);
                    if (cd != null) return new E(Q(src.Alias) + "." + Q(cd.Name), cd.Type);
                    if (qual != null) throw new TsqlError($"Invalid column name '{name}'.");
                }
            if (qual != null) throw new TsqlError($"The multi-part identifier \"{string.Join(".", parts)}\" could not be bound.");
            if (sc == null || sc.Srcs.Count == 0 && sc.Parent == null) throw new TsqlError($"Invalid column name '{name}'.");
            // An unqualified name that matches no column of any source in scope is passed on as a
            // bare quoted identifier. SQL Server would raise an invalid column name error at this
            // point.
            return new E(Q(name));
        }

        E Case()
        {
            E baseE = Cur.Is("WHEN") ? null : Expr();
            var sb = new StringBuilder("(CASE"); if (baseE != null) sb.Append(" " + baseE.Sql + (baseE.IsText ? " COLLATE CI" : ""));
            TypeSpec ty = null; var results = new List<E>();
            while (Accept("WHEN"))
            {
                var w = Expr(); if (baseE != null) w = CoerceCmp(w, baseE);
                Expect("THEN"); var r = Expr(); results.Add(r);
                sb.Append(" WHEN " + w.Sql + " THEN " + r.Sql);
            }
            if (Accept("ELSE")) { var r = Expr(); results.Add(r); sb.Append(" ELSE " + r.Sql); }
            Expect("END");
            // The result type is the first typed branch, widened only when both that branch and a
            // later one are numeric. For example, a varchar branch followed by a datetime branch
            // stays varchar here, while SQL Server takes the type with the highest precedence
            // across all branches, datetime in that case.
            foreach (var r in results) if (r.T != null) { ty = ty == null ? r.T : (Conv.IsNum(ty.Type) && Conv.IsNum(r.T.Type) ? Wider(ty, r.T) : ty); }
            return new E(sb.Append(" END)").ToString(), ty);
        }

        E Coerce(E e, TypeSpec target)
        {
            if (target == null || !target.Known || e.Sql == "NULL") return e;
            var tt = target.Type;
            if (Conv.IsDate(tt) && !e.IsDate) return new E("tsql_dt(" + e.Sql + (tt == ColType.Date ? ", 1)" : ")"), target);
            if (tt == ColType.Date && e.IsDate && e.T.Type != ColType.Date) return new E("tsql_dt(" + e.Sql + ", 1)", target);
            if (tt == ColType.UniqueIdentifier && e.T?.Type != ColType.UniqueIdentifier) return new E("upper(" + e.Sql + ")", target);
            if (tt == ColType.Bit && (e.T == null || !e.IsNum || e.T.Type != ColType.Bit)) return new E("tsql_conv(" + e.Sql + ", 'bit', 0, 0, NULL, NULL)", target);
            if (tt is ColType.Int or ColType.BigInt or ColType.SmallInt or ColType.TinyInt && (e.T == null || !(e.T.Type is ColType.Int or ColType.BigInt or ColType.SmallInt or ColType.TinyInt or ColType.Bit)))
                return new E("tsql_conv(" + e.Sql + ", 'bigint', 0, 0, NULL, NULL)", target);
            if (tt is ColType.Decimal or ColType.Money && (e.T == null || e.T.Type is ColType.Float or ColType.Real or ColType.Decimal or ColType.Money || e.IsText))
                return new E("round(tsql_conv(" + e.Sql + ", 'float', 0, 0, NULL, NULL), " + target.Scale + ")", target);
            if (tt is ColType.Float or ColType.Real && e.IsText) return new E("tsql_conv(" + e.Sql + ", 'float', 0, 0, NULL, NULL)", target);
            if (Conv.IsText(tt) && e.T != null && !e.IsText) return Convert(e, target, null);
            return e;
        }

        E Convert(E x, TypeSpec ts, E style)
        {
            if (!ts.Known) { var a = S.Cat.Aliases.GetValueOrDefault(ts.Name) ?? throw new TsqlError($"Type {ts.Name} is not a defined system type."); ts = a; }
            return new E($"tsql_conv({x.Sql}, {Lit(ts.Type.ToString().ToLowerInvariant())}, {ts.Size}, {ts.Scale}, {(style == null ? "NULL" : style.Sql)}, {(x.T == null ? "NULL" : Lit(x.T.Type.ToString()))})", ts);
        }

        E Call(string fname, bool qualified)
        {
            var f = fname.ToUpperInvariant();
            E one() { var e = Expr(); return e; }
            List<E> args()
            {
                var l = new List<E>();
                if (!Cur.IsOp(")")) l = ExprList();
                ExpectOp(")"); return l;
            }
            string datepart() { var d = Cur.V.ToLowerInvariant(); p++; ExpectOp(","); return Lit(d); }
            E r;
            switch (f)
            {
                case "CAST": case "TRY_CAST":
                    { var x = one(); Expect("AS"); var ts = new Parser.TypeReader(t, p).Read(out p); ExpectOp(")"); r = Convert(x, ts, null); break; }
                case "CONVERT": case "TRY_CONVERT":
                    { var ts = new Parser.TypeReader(t, p).Read(out p); ExpectOp(","); var x = one(); E st = AcceptOp(",") ? one() : null; ExpectOp(")"); r = Convert(x, ts, st); break; }
                case "COUNT": case "COUNT_BIG":
                    {
                        string inner;
                        if (AcceptOp("*")) inner = "*"; else { bool d = Accept("DISTINCT"); Accept("ALL"); inner = (d ? "DISTINCT " : "") + one().Sql; }
                        ExpectOp(")"); r = new E("count(" + inner + ")", TS(f == "COUNT" ? ColType.Int : ColType.BigInt)); break;
                    }
                case "SUM": case "AVG": case "MIN": case "MAX": case "STDEV": case "VAR":
                    {
                        bool d = Accept("DISTINCT"); Accept("ALL"); var x = one(); ExpectOp(")");
                        var ty = x.T;
                        if (f is "SUM" or "AVG" && ty != null)
                            ty = ty.Type switch { ColType.Bit or ColType.TinyInt or ColType.SmallInt or ColType.Int => TS(ColType.Int), ColType.Decimal => TS(ColType.Decimal).With(38, ty.Scale), ColType.Real => TS(ColType.Float), _ => ty };
                        // STDEV and VAR always yield NULL in this stub, whatever their input. SQL
                        // Server computes the sample standard deviation and variance.
                        if (f is "STDEV" or "VAR") { r = new E("NULL", TS(ColType.Float)); break; }
                        var sql = f.ToLowerInvariant() + "(" + (d ? "DISTINCT " : "") + x.Sql + (x.IsText && f is "MIN" or "MAX" ? " COLLATE CI" : "") + ")";
                        if (f == "AVG" && ty?.Type == ColType.Int) sql = "CAST(" + sql + " AS INTEGER)";
                        r = new E(sql, ty); break;
                    }
                case "DATEADD": { var d = datepart(); var a = args(); r = new E($"tsql_dateadd({d}, {a[0]}, {a[1]})", a[1].IsDate ? a[1].T : TS(ColType.DateTime)); break; }
                case "DATEDIFF": { var d = datepart(); var a = args(); r = new E($"tsql_datediff({d}, {a[0]}, {a[1]})", TS(ColType.Int)); break; }
                case "DATEPART": { var d = datepart(); var a = args(); r = new E($"tsql_datepart({d}, {a[0]})", TS(ColType.Int)); break; }
                case "DATENAME": { var d = datepart(); var a = args(); r = new E($"tsql_datename({d}, {a[0]})", TS(ColType.NVarChar)); break; }
                default:
                    {
                        var a = args();
                        string A(int i) => i < a.Count ? a[i].Sql : throw new TsqlError($"The {fname} function requires more arguments.");
                        switch (f)
                        {
                            case "GETDATE": case "SYSDATETIME": case "GETUTCDATE": case "SYSUTCDATETIME": r = new E(f.Contains("UTC") ? "tsql_getutcdate()" : "tsql_getdate()", TS(ColType.DateTime)); break;
                            case "ISNULL": r = new E("ifnull(" + A(0) + ", " + Coerce(a[1], a[0].T).Sql + ")", a[0].T ?? a[1].T); break;
                            // The result type is that of the first typed argument. SQL Server
                            // gives COALESCE the type with the highest precedence among all its
                            // arguments.
                            case "COALESCE": r = new E("coalesce(" + string.Join(", ", a.Select(x => x.Sql)) + ")", a.FirstOrDefault(x => x.T != null)?.T); break;
                            case "NULLIF": r = new E("nullif(" + A(0) + ", " + A(1) + ")", a[0].T); break;
                            // The type is taken from the THEN value, or from the ELSE value when
                            // the THEN value has none. SQL Server uses the higher-precedence type
                            // of the two.
                            case "IIF": r = new E("(CASE WHEN " + A(0) + " THEN " + A(1) + " ELSE " + A(2) + " END)", a[1].T ?? a[2].T); break;
                            case "YEAR": case "MONTH": case "DAY": r = new E($"tsql_datepart('{f.ToLowerInvariant()}', {A(0)})", TS(ColType.Int)); break;
                            case "EOMONTH": r = new E($"tsql_eomonth({A(0)}, {(a.Count > 1 ? A(1) : "0")})", TS(ColType.Date)); break;
                            case "DATEFROMPARTS": r = new E($"tsql_dt(printf('%04d-%02d-%02d', {A(0)}, {A(1)}, {A(2)}))", TS(ColType.Date)); break;
                            case "ISDATE": r = new E($"tsql_isdate({A(0)})", TS(ColType.Int)); break;
                            case "ISNUMERIC": r = new E($"tsql_isnumeric({A(0)})", TS(ColType.Int)); break;
                            case "LEN": r = new E($"length(rtrim({A(0)}))", TS(ColType.Int)); break;
                            case "DATALENGTH": r = new E($"tsql_datalength({A(0)}, {(a[0].T?.Type == ColType.NVarChar || a[0].T?.Type == ColType.NText ? 2 : 1)})", TS(ColType.Int)); break;
                            case "SUBSTRING": r = new E($"tsql_substring({A(0)}, {A(1)}, {A(2)})", a[0].IsText ? a[0].T : TS(ColType.NVarChar)); break;
                            case "LEFT": r = new E($"tsql_substring({A(0)}, 1, {A(1)})", a[0].IsText ? a[0].T : TS(ColType.NVarChar)); break;
                            case "RIGHT": r = new E($"tsql_right({A(0)}, {A(1)})", a[0].IsText ? a[0].T : TS(ColType.NVarChar)); break;
                            case "UPPER": case "LOWER": r = new E($"tsql_{f.ToLowerInvariant()}({A(0)})", a[0].IsText ? a[0].T : TS(ColType.NVarChar)); break;
                            case "LTRIM": case "RTRIM": case "TRIM": r = new E($"{f.ToLowerInvariant()}({A(0)}, ' ')", a[0].IsText ? a[0].T : TS(ColType.NVarChar)); break;
                            case "REPLACE": r = new E($"tsql_replace({A(0)}, {A(1)}, {A(2)})", a[0].IsText ? a[0].T : TS(ColType.NVarChar)); break;
                            case "CHARINDEX": r = new E($"tsql_charindex({A(0)}, {A(1)}, {(a.Count > 2 ? A(2) : "1")})", TS(ColType.Int)); break;
                            case "REPLICATE": r = new E($"tsql_replicate({A(0)}, {A(1)})", a[0].T ?? TS(ColType.NVarChar)); break;
                            case "SPACE": r = new E($"tsql_replicate(' ', {A(0)})", TS(ColType.VarChar)); break;
                            case "REVERSE": r = new E($"tsql_reverse({A(0)})", a[0].T); break;
                            case "STR": r = new E($"tsql_str({A(0)}, {(a.Count > 1 ? A(1) : "10")}, {(a.Count > 2 ? A(2) : "0")})", TS(ColType.VarChar)); break;
                            case "CONCAT": r = new E("(" + string.Join(" || ", a.Select(x => "ifnull(" + (x.IsText ? x.Sql : Convert(x, TS(ColType.NVarChar), null).Sql) + ", '')")) + ")", TS(ColType.NVarChar)); break;
                            case "NEWID": r = new E("tsql_newid()", TS(ColType.UniqueIdentifier)); break;
                            // Both functions return the session's last identity value here, and
                            // IDENT_CURRENT's table argument is ignored. In SQL Server,
                            // IDENT_CURRENT gives the last identity for the named table from any
                            // session, and SCOPE_IDENTITY only looks within the current scope.
                            case "SCOPE_IDENTITY": case "IDENT_CURRENT": r = new E(Bind(S.LastIdentity), TS(ColType.Decimal).With(38, 0)); break;
                            case "ROUND": r = new E($"tsql_round({A(0)}, {A(1)}, {(a.Count > 2 ? A(2) : "0")})", a[0].T); break;
                            case "ABS": r = new E($"abs({A(0)})", a[0].T); break;
                            case "FLOOR": case "CEILING": case "SQRT": case "POWER": case "SIGN": case "EXP": case "LOG": case "LOG10":
                                r = new E($"tsql_math('{f}', {A(0)}, {(a.Count > 1 ? A(1) : "NULL")})", f is "SQRT" or "EXP" or "LOG" or "LOG10" ? TS(ColType.Float) : a[0].T); break;
                            case "PI": r = new E("3.141592653589793", TS(ColType.Float)); break;
                            // Any seed argument is ignored in this stub, so RAND(seed) does not
                            // repeat its sequence as it does in SQL Server.
                            case "RAND": r = new E("(abs(random()) % 1000000) / 1000000.0", TS(ColType.Float)); break;
                            case "ROW_NUMBER": case "RANK": case "DENSE_RANK": case "NTILE": r = new E(f.ToLowerInvariant() + "(" + string.Join(", ", a.Select(x => x.Sql)) + ")", TS(ColType.BigInt)); break;
                            case "STRING_AGG": r = new E($"group_concat({A(0)}, {A(1)})", TS(ColType.NVarChar)); break;
                            case "CHAR": case "NCHAR": r = new E($"char({A(0)})", TS(f == "CHAR" ? ColType.VarChar : ColType.NVarChar)); break;
                            case "ASCII": case "UNICODE": r = new E($"unicode({A(0)})", TS(ColType.Int)); break;
                            case "FORMAT": r = new E($"tsql_format({A(0)}, {A(1)}, {(a[0].T == null ? "NULL" : Lit(a[0].T.Type.ToString()))})", TS(ColType.NVarChar)); break;
                            case "OBJECT_ID":
                                {
                                    // Only a string literal argument is resolved here, its schema
                                    // part is dropped, and any object-type argument is ignored. A
                                    // variable argument always gives NULL. SQL Server resolves any
                                    // string expression and checks the schema and type.
                                    var nm = a.Count > 0 && a[0].StrLit ? a[0].Sql.Trim('\'').Split('.').Last().Trim('[', ']') : null;
                                    bool exists = nm != null && (S.FindTable(nm) != null || S.Cat.Procs.ContainsKey(nm) || S.Cat.Funcs.ContainsKey(nm) || S.Cat.Views.ContainsKey(nm));
                                    r = new E(exists ? ObjectId(nm).ToString(CultureInfo.InvariantCulture) : "NULL", TS(ColType.Int)); break;
                                }
                            // DB_NAME ignores any database id argument and always names the
                            // current catalog. SQL Server returns the name of the database with
                            // that id.
                            case "DB_NAME": r = new E(Lit(S.Cat.Name), TS(ColType.NVarChar)); break;
                            // These functions always return dbo in this stub, while SQL Server
                            // returns the actual user or login name of the session.
                            case "USER_NAME": case "SUSER_SNAME": case "SUSER_NAME": case "CURRENT_USER": r = new E("'dbo'", TS(ColType.NVarChar)); break;
                            // HOST_NAME and APP_NAME always return localhost here. SQL Server
                            // reports the client's workstation name and the application name the
                            // connection supplied.
                            case "HOST_NAME": case "APP_NAME": r = new E("'localhost'", TS(ColType.NVarChar)); break;
                            case "ERROR_MESSAGE": r = new E(Bind(S.ErrorMessage), TS(ColType.NVarChar)); break;
                            case "ERROR_NUMBER": r = new E(S.ErrorMessage == null ? "NULL" : "50000", TS(ColType.Int)); break;
                            case "ERROR_SEVERITY": r = new E(S.ErrorMessage == null ? "NULL" : "16", TS(ColType.Int)); break;
                            case "ERROR_STATE": case "ERROR_LINE": r = new E(S.ErrorMessage == null ? "NULL" : "1", TS(ColType.Int)); break;
                            case "ERROR_PROCEDURE": r = new E("NULL", TS(ColType.NVarChar)); break;
                            default:
                                {
                                    var fd = S.Cat.Funcs.GetValueOrDefault(fname);
                                    if (fd != null && fd.Returns != null)
                                    {
                                        if (fd.Body.Count != 1 || fd.Body[0] is not ReturnStmt rs || rs.Expr == null)
                                            throw new TsqlError($"Scalar function '{fname}' must be a single RETURN expression for the stand-in.");
                                        r = new E("(" + Inline(fd, a, false, out _) + ")", fd.Returns); break;
                                    }
                                    if (fd != null || qualified) throw new TsqlError($"Cannot find either column \"dbo\" or the user-defined function or aggregate \"dbo.{fname}\", or the name is ambiguous.");
                                    throw new TsqlError($"'{fname}' is not a recognized built-in function name.");
                                }
                        }
                        break;
                    }
            }
            if (Accept("OVER"))
            {
                ExpectOp("("); var sb = new StringBuilder(" OVER (");
                if (Accept("PARTITION")) { Expect("BY"); sb.Append("PARTITION BY " + string.Join(", ", ExprList().Select(e => e.Sql)) + " "); }
                if (Accept("ORDER"))
                {
                    Expect("BY"); var ob = new List<string>();
                    while (true) { var it = Expr().Sql; if (Accept("DESC")) it += " DESC"; else Accept("ASC"); ob.Add(it); if (!AcceptOp(",")) break; }
                    sb.Append("ORDER BY " + string.Join(", ", ob));
                }
                ExpectOp(")"); r = new E(r.Sql + sb + ")", r.T);
            }
            return r;
        }
    }

    static class TypeSpecExt
    {
        public static TypeSpec With(this TypeSpec t, int prec, int scale) { t.Prec = prec; t.Scale = scale; return t; }
    }
}
