// Stand-in for SQL Server used for running and testing the program: the T-SQL statement parser
// (control flow and DDL are parsed here; DML statements stay token lists, translated when run).
using System;
using System.Collections.Generic;
using System.Linq;

namespace SqlServerStandIn
{
    abstract class Stmt { }
    sealed class SqlStmt : Stmt { public List<Tok> T; }
    sealed class VarDecl { public string Name; public TypeSpec Type; public List<Tok> Init; }
    sealed class DeclareStmt : Stmt { public List<VarDecl> Vars = new(); }
    sealed class SetVarStmt : Stmt { public string Var, Op; public List<Tok> Expr; }
    sealed class SetOptStmt : Stmt { public string Opt; public bool On; }
    sealed class IfStmt : Stmt { public List<Tok> Cond; public Stmt Then, Else; }
    sealed class WhileStmt : Stmt { public List<Tok> Cond; public Stmt Body; }
    sealed class BlockStmt : Stmt { public List<Stmt> Body = new(); }
    sealed class TryStmt : Stmt { public BlockStmt Try, Catch; }
    sealed class ReturnStmt : Stmt { public List<Tok> Expr; }
    sealed class ExecArg { public string Name; public List<Tok> Value; public bool Output; }
    sealed class ExecStmt : Stmt { public string RetVar, Proc; public List<Tok> Dyn; public List<ExecArg> Args = new(); }
    sealed class TranStmt : Stmt { public string What; }
    sealed class RaiseStmt : Stmt { public List<List<Tok>> Args = new(); public bool Throw; }
    sealed class CtlStmt : Stmt { public string What; }
    sealed class NoopStmt : Stmt { }
    sealed class CreateTableStmt : Stmt { public TableDef Def; public bool IsType; }
    sealed class CreateProcStmt : Stmt { public ProcDef Def; public bool Alter; }
    sealed class CreateViewStmt : Stmt { public string Name; public List<Tok> Select; }
    sealed class DropStmt : Stmt { public string Kind; public List<string> Names = new(); public bool IfExists; }
    sealed class AlterAddStmt : Stmt { public string Table, DefaultFor; public List<ColDef> Cols = new(); public List<Tok> Default; }
    sealed class AliasTypeStmt : Stmt { public string Name; public TypeSpec Type; }

    sealed class Parser
    {
        readonly List<Tok> t; int p;
        Parser(List<Tok> toks) { t = toks; }
        Tok Cur => t[p];
        Tok Peek(int k = 1) => t[Math.Min(p + k, t.Count - 1)];
        bool Accept(string kw) { if (Cur.Is(kw)) { p++; return true; } return false; }
        bool AcceptOp(string op) { if (Cur.IsOp(op)) { p++; return true; } return false; }
        void Expect(string kw) { if (!Accept(kw)) throw Syntax(); }
        void ExpectOp(string op) { if (!AcceptOp(op)) throw Syntax(); }
        TsqlError Syntax() => new TsqlError(Cur.K == TK.EOF ? "Incorrect syntax near the end of the batch." : $"Incorrect syntax near '{Cur.V}'.");

        public static List<Stmt> ParseBatch(string sql) => ParseBatch(Lexer.Lex(sql));
        public static List<Stmt> ParseBatch(List<Tok> toks)
        {
            var ps = new Parser(toks); var r = new List<Stmt>();
            while (ps.Cur.K != TK.EOF) { var s = ps.Stmt(); if (s != null) r.Add(s); }
            return r;
        }
        public sealed class TypeReader
        {
            readonly Parser ps;
            public TypeReader(List<Tok> t, int p) { ps = new Parser(t) { p = p }; }
            public TypeSpec Read(out int np) { var ts = ps.Type(); np = ps.p; return ts; }
        }
        public static List<ParamDef> ParseParams(string decl)
        {
            var ps = new Parser(Lexer.Lex(decl ?? "")); var r = new List<ParamDef>();
            while (ps.Cur.K == TK.Var) { r.Add(ps.ParamDef()); if (!ps.AcceptOp(",")) break; }
            if (ps.Cur.K != TK.EOF) throw ps.Syntax();
            return r;
        }
        public static List<Tok> Sub(List<Tok> t, int a, int b)
        {
            var r = t.GetRange(a, b - a); r.Add(new Tok { K = TK.EOF, V = "" }); return r;
        }

        static readonly HashSet<string> Boundary = new(StringComparer.OrdinalIgnoreCase) {
            "SELECT","INSERT","UPDATE","DELETE","DECLARE","SET","IF","WHILE","BEGIN","END","ELSE","RETURN","EXEC","EXECUTE",
            "PRINT","COMMIT","ROLLBACK","CREATE","DROP","ALTER","TRUNCATE","RAISERROR","THROW","BREAK","CONTINUE","WITH","MERGE","SAVE","USE","GOTO" };
        public static bool IsBoundary(Tok x) => x.K == TK.Ident && Boundary.Contains(x.V);

        /// <summary>Scans an expression up to the next statement start (depth 0).</summary>
        List<Tok> ScanExpr(bool stopAtComma = false)
        {
            int st = p, depth = 0, cs = 0;
            for (; Cur.K != TK.EOF; p++)
            {
                var c = Cur;
                if (c.IsOp("(")) { depth++; continue; }
                if (c.IsOp(")")) { if (depth == 0) break; depth--; continue; }
                if (depth > 0) continue;
                if (c.IsOp(";") || (stopAtComma && c.IsOp(","))) break;
                if (c.Is("CASE")) { cs++; continue; }
                if (c.Is("END") && cs > 0) { cs--; continue; }
                if (c.Is("ELSE") && cs > 0) continue;
                if (c.Is("WITH") && Peek().IsOp("(")) continue;
                if (IsBoundary(c) && p > st) break;
            }
            return Sub(t, st, p);
        }

        List<Tok> ScanDml()
        {
            int st = p, depth = 0, cs = 0; string kind = Cur.V.ToUpperInvariant(); bool seenSet = false, seenSel = false;
            p++;
            for (; Cur.K != TK.EOF; p++)
            {
                var c = Cur;
                if (c.IsOp("(")) { depth++; continue; }
                if (c.IsOp(")")) { if (depth == 0) break; depth--; continue; }
                if (depth > 0) continue;
                if (c.IsOp(";")) break;
                if (c.Is("CASE")) { cs++; continue; }
                if (c.Is("END") && cs > 0) { cs--; continue; }
                if (c.Is("ELSE") && cs > 0) continue;
                if (c.Is("VALUES")) seenSel = true;
                if (!IsBoundary(c)) continue;
                if (c.Is("WITH") && Peek().IsOp("(")) continue;
                var prev = t[p - 1];
                if (kind == "WITH" && (c.Is("SELECT") || c.Is("INSERT") || c.Is("UPDATE") || c.Is("DELETE"))) { kind = c.V.ToUpperInvariant(); continue; }
                if (c.Is("SELECT") && (prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT"))) continue;
                if (c.Is("SELECT") && kind == "INSERT" && !seenSel) { seenSel = true; continue; }
                if (c.Is("SET") && kind == "UPDATE" && !seenSet) { seenSet = true; continue; }
                break;
            }
            return Sub(t, st, p);
        }

        bool ObjectCreateAhead()
        {
            if (!(Cur.Is("CREATE") || Cur.Is("ALTER"))) return false;
            int k = 1; if (Peek().Is("OR")) k = 3;
            var w = Peek(k);
            if (w.Is("PROC") || w.Is("PROCEDURE") || w.Is("FUNCTION") || w.Is("VIEW") || w.Is("TYPE") || w.Is("TRIGGER")) return true;
            return w.Is("TABLE") && Cur.Is("CREATE") && !Peek(k + 1).V.StartsWith("#");
        }

        Stmt Stmt()
        {
            while (AcceptOp(";")) { }
            if (Cur.K == TK.EOF) return null;
            var c = Cur;
            if (c.Is("SELECT") || c.Is("INSERT") || c.Is("UPDATE") || c.Is("DELETE") || c.Is("WITH") || c.Is("TRUNCATE") || (c.IsOp("(") && Peek().Is("SELECT")))
                return new SqlStmt { T = ScanDml() };
            // USE skips the database name and changes nothing, where SQL Server switches the
            // current database.
            if (c.Is("GO") || c.Is("USE")) { p++; if (c.Is("USE")) p++; else if (Cur.K == TK.Num) p++; return new NoopStmt(); }
            if (c.K == TK.Ident && Peek().IsOp(":") ) { p += 2; return new NoopStmt(); }
            p++;
            switch (c.V.ToUpperInvariant())
            {
                case "DECLARE": return Declare();
                case "SET":
                    if (Cur.K == TK.Var)
                    {
                        var v = Cur.V; p++; var op = Cur.V;
                        if (!(op is "=" or "+=" or "-=" or "*=" or "/=")) throw Syntax();
                        p++; return new SetVarStmt { Var = v, Op = op, Expr = ScanExpr() };
                    }
                    else
                    {
                        var opt = Cur.V.ToUpperInvariant(); var rest = ScanExpr();
                        return new SetOptStmt { Opt = opt, On = rest.Any(x => x.Is("ON")) };
                    }
                case "IF":
                    {
                        var s = new IfStmt { Cond = ScanExpr() }; s.Then = Stmt() ?? throw Syntax();
                        while (AcceptOp(";")) { }
                        if (Accept("ELSE")) s.Else = Stmt() ?? throw Syntax();
                        return s;
                    }
                case "WHILE": { var s = new WhileStmt { Cond = ScanExpr() }; s.Body = Stmt() ?? throw Syntax(); return s; }
                case "BEGIN":
                    if (Cur.Is("TRAN") || Cur.Is("TRANSACTION") || Cur.Is("DISTRIBUTED"))
                    {
                        Accept("DISTRIBUTED"); p++; SkipTranName(); return new TranStmt { What = "BEGIN" };
                    }
                    if (Accept("TRY"))
                    {
                        var tr = Block(); Expect("TRY"); Expect("BEGIN"); Expect("CATCH"); var ca = Block(); Expect("CATCH");
                        return new TryStmt { Try = tr, Catch = ca };
                    }
                    return Block();
                case "COMMIT": case "ROLLBACK":
                    // A savepoint name after ROLLBACK is skipped and not kept, so ROLLBACK TRAN
                    // name gives the same statement as a full ROLLBACK, while SQL Server rolls
                    // back only to that savepoint.
                    if (Cur.Is("TRAN") || Cur.Is("TRANSACTION") || Cur.Is("WORK")) { p++; SkipTranName(); }
                    return new TranStmt { What = c.V.ToUpperInvariant() };
                case "SAVE": p++; SkipTranName(); return new NoopStmt();
                case "RETURN":
                    if (Cur.K == TK.EOF || Cur.IsOp(";") || IsBoundary(Cur)) return new ReturnStmt();
                    return new ReturnStmt { Expr = ScanExpr() };
                case "EXEC": case "EXECUTE": return Exec();
                // PRINT is parsed and thrown away, so no message is produced, unlike SQL Server,
                // which returns the text as an informational message.
                case "PRINT": ScanExpr(); return new NoopStmt();
                case "RAISERROR":
                    {
                        var s = new RaiseStmt(); ExpectOp("(");
                        while (true) { s.Args.Add(ScanExpr(true)); if (!AcceptOp(",")) break; }
                        // RAISERROR options after WITH, such as LOG, NOWAIT or SETERROR, are
                        // skipped, though SQL Server acts on them.
                        ExpectOp(")"); if (Accept("WITH")) { p++; while (AcceptOp(",")) p++; }
                        return s;
                    }
                case "THROW":
                    {
                        var s = new RaiseStmt { Throw = true };
                        if (Cur.K != TK.EOF && !Cur.IsOp(";") && !IsBoundary(Cur)) while (true) { s.Args.Add(ScanExpr(true)); if (!AcceptOp(",")) break; }
                        return s;
                    }
                case "BREAK": case "CONTINUE": return new CtlStmt { What = c.V.ToUpperInvariant() };
                case "CREATE": case "ALTER": return Create(c.Is("ALTER"));
                case "DROP":
                    {
                        var s = new DropStmt { Kind = Cur.V.ToUpperInvariant() }; p++;
                        if (Accept("IF")) { Expect("EXISTS"); s.IfExists = true; }
                        while (true) { s.Names.Add(Name()); if (!AcceptOp(",")) break; }
                        if (s.Kind == "INDEX" && Accept("ON")) Name();
                        return s;
                    }
            }
            // MERGE, GOTO and any other statement word without a case above lands here as a syntax
            // error, where SQL Server runs them.
            p--; throw Syntax();
        }

        void SkipTranName() { if (Cur.K == TK.Var || Cur.K == TK.QIdent || (Cur.K == TK.Ident && !IsBoundary(Cur))) p++; }

        BlockStmt Block()
        {
            var b = new BlockStmt();
            while (true)
            {
                while (AcceptOp(";")) { }
                if (Cur.K == TK.EOF) throw Syntax();
                if (Accept("END")) return b;
                b.Body.Add(Stmt());
            }
        }

        /// <summary>Reads a possibly qualified object name, dropping server/database/schema parts.</summary>
        public string Name()
        {
            if (!Cur.IsName) throw Syntax();
            var parts = new List<string> { Cur.V }; p++;
            while (Cur.IsOp(".")) { p++; if (Cur.IsOp(".")) { parts.Add(""); continue; } if (!Cur.IsName) throw Syntax(); parts.Add(Cur.V); p++; }
            // Only the last part is kept, so dbo.T and sales.T name one object here, where SQL
            // Server keeps them apart by schema.
            return parts[^1];
        }

        public TypeSpec Type()
        {
            var ts = new TypeSpec { Name = Name() };
            if (ts.Name.Equals("double", StringComparison.OrdinalIgnoreCase)) Accept("PRECISION");
            if (AcceptOp("("))
            {
                if (Accept("MAX")) ts.Size = -1; else { ts.Size = int.Parse(Cur.V); ts.Prec = ts.Size; p++; }
                if (AcceptOp(",")) { ts.Scale = int.Parse(Cur.V); p++; }
                ExpectOp(")");
            }
            Accept("VARYING");
            ts.Resolve();
            return ts;
        }

        Stmt Declare()
        {
            var d = new DeclareStmt();
            while (true)
            {
                if (Cur.K != TK.Var) throw Syntax();
                var v = new VarDecl { Name = Cur.V }; p++; Accept("AS");
                if (Cur.Is("CURSOR")) throw new TsqlError("Cursors are not supported by the stand-in.");
                if (Accept("TABLE")) { var td = new TableDef { Name = v.Name }; TableBody(td); v.Type = new TypeSpec { Name = "TABLE", Table = td }; }
                else v.Type = Type();
                if (AcceptOp("=")) v.Init = ScanExpr(true);
                d.Vars.Add(v);
                if (!AcceptOp(",")) break;
            }
            return d;
        }

        Stmt Exec()
        {
            var s = new ExecStmt();
            if (AcceptOp("(")) { s.Dyn = ScanExpr(); ExpectOp(")"); return s; }
            if (Cur.K == TK.Var && Peek().IsOp("=")) { s.RetVar = Cur.V; p += 2; }
            if (Cur.K == TK.Var) { s.Dyn = new List<Tok> { Cur, new Tok { K = TK.EOF, V = "" } }; p++; return s; }
            s.Proc = Name();
            if (Cur.K == TK.EOF || Cur.IsOp(";") || IsBoundary(Cur)) return s;
            while (true)
            {
                var a = new ExecArg();
                if (Cur.K == TK.Var && Peek().IsOp("=")) { a.Name = Cur.V; p += 2; }
                int st = p;
                if (Cur.IsOp("-") || Cur.IsOp("+")) p++;
                if (Cur.IsOp("(")) { int d = 0; do { if (Cur.IsOp("(")) d++; else if (Cur.IsOp(")")) d--; p++; } while (d > 0 && Cur.K != TK.EOF); }
                else p++;
                a.Value = Sub(t, st, p);
                if (Accept("OUTPUT") || Accept("OUT")) a.Output = true;
                s.Args.Add(a);
                if (!AcceptOp(",")) break;
            }
            return s;
        }

        List<Tok> Group()
        {
            int st = p, d = 0;
            do { if (Cur.IsOp("(")) d++; else if (Cur.IsOp(")")) d--; p++; } while (d > 0 && Cur.K != TK.EOF);
            return Sub(t, st + 1, p - 1);
        }

        void SkipToBoundary() { while (Cur.K != TK.EOF && !Cur.IsOp(";") && !(IsBoundary(Cur) && !(Cur.Is("WITH") && Peek().IsOp("(")))) { if (Cur.IsOp("(")) Group(); else p++; } }

        Stmt Create(bool alter)
        {
            if (Accept("OR")) { Expect("ALTER"); alter = true; }
            var what = Cur.V.ToUpperInvariant(); p++;
            switch (what)
            {
                case "TABLE":
                    if (alter)
                    {
                        var s = new AlterAddStmt { Table = Name() };
                        if (Cur.Is("WITH") && (Peek().Is("CHECK") || Peek().Is("NOCHECK"))) p += 2;
                        if (Cur.Is("ADD") && Peek().Is("CONSTRAINT") && Peek(3).Is("DEFAULT"))
                        {
                            p += 4; int st = p;
                            if (Cur.IsOp("-") || Cur.IsOp("+")) p++;
                            if (Cur.IsOp("(")) Group(); else { p++; if (Cur.IsOp("(")) Group(); }
                            s.Default = Sub(t, st, p); Expect("FOR"); s.DefaultFor = Cur.V; p++;
                            return s;
                        }
                        // Only added columns are recorded. ADD of a PRIMARY KEY, UNIQUE, FOREIGN
                        // KEY or CHECK constraint, as well as ALTER COLUMN, DROP COLUMN and other
                        // clauses, falls to SkipToBoundary and changes nothing, where SQL Server
                        // applies them.
                        if (Accept("ADD") && !Cur.Is("CONSTRAINT") && !Cur.Is("PRIMARY") && !Cur.Is("UNIQUE") && !Cur.Is("FOREIGN") && !Cur.Is("CHECK"))
                        {
                            var td = new TableDef();
                            while (true) { ColumnDef(td); if (!AcceptOp(",")) break; }
                            s.Cols = td.Cols;
                        }
                        SkipToBoundary(); return s;
                    }
                    else
                    {
                        var td = new TableDef { Name = Name() }; TableBody(td);
                        while (Accept("ON") || Accept("TEXTIMAGE_ON")) p++;
                        if (Cur.Is("WITH") && Peek().IsOp("(")) { p++; Group(); }
                        return new CreateTableStmt { Def = td };
                    }
                case "TYPE":
                    {
                        var name = Name();
                        if (Accept("FROM")) { var ts = Type(); Accept("NOT"); Accept("NULL"); return new AliasTypeStmt { Name = name, Type = ts }; }
                        Expect("AS"); Expect("TABLE"); var td = new TableDef { Name = name }; TableBody(td);
                        return new CreateTableStmt { Def = td, IsType = true };
                    }
                case "PROC": case "PROCEDURE":
                    {
                        var pd = new ProcDef { Name = Name() };
                        if (AcceptOp(";")) p++;
                        bool paren = AcceptOp("(");
                        while (Cur.K == TK.Var) { pd.Params.Add(ParamDef()); if (!AcceptOp(",")) break; }
                        if (paren) ExpectOp(")");
                        if (Accept("WITH")) { p++; while (AcceptOp(",")) p++; }
                        Accept("FOR"); Accept("REPLICATION");
                        Expect("AS");
                        // The body ends at the next CREATE or ALTER of a procedure, function,
                        // view, type, trigger or non-temporary table, which starts a new statement
                        // here. In SQL Server the body runs to the end of the batch, so a CREATE
                        // TABLE of a permanent table inside a procedure stays part of it there but
                        // ends the procedure here.
                        while (Cur.K != TK.EOF && !ObjectCreateAhead()) { var s = Stmt(); if (s != null) pd.Body.Add(s); }
                        return new CreateProcStmt { Def = pd, Alter = alter };
                    }
                case "FUNCTION":
                    {
                        var pd = new ProcDef { Name = Name(), IsFunction = true };
                        ExpectOp("(");
                        while (Cur.K == TK.Var) { pd.Params.Add(ParamDef()); if (!AcceptOp(",")) break; }
                        ExpectOp(")"); Expect("RETURNS");
                        if (Accept("TABLE"))
                        {
                            if (Accept("WITH")) p++;
                            Expect("AS"); Expect("RETURN");
                            if (Cur.IsOp("(")) pd.Select = Group(); else pd.Select = ScanDml();
                        }
                        else
                        {
                            if (Cur.K == TK.Var) throw new TsqlError("Multi-statement table-valued functions are not supported by the stand-in.");
                            pd.Returns = Type();
                            if (Accept("WITH")) p++;
                            Expect("AS"); Expect("BEGIN");
                            while (!Cur.Is("END")) { var s = Stmt() ?? throw Syntax(); pd.Body.Add(s); }
                            p++;
                        }
                        return new CreateProcStmt { Def = pd, Alter = alter };
                    }
                case "VIEW":
                    {
                        // A column list after the view name is skipped, so the view's columns are
                        // not renamed as SQL Server renames them.
                        var name = Name(); if (Cur.IsOp("(")) Group();
                        if (Accept("WITH")) p++;
                        Expect("AS"); return new CreateViewStmt { Name = name, Select = ScanDml() };
                    }
                // A trigger's text is skipped up to the next object definition and nothing is
                // kept, so no trigger ever fires, unlike SQL Server.
                case "TRIGGER":
                    while (Cur.K != TK.EOF && !ObjectCreateAhead()) p++;
                    return new NoopStmt();
                default: // INDEX, UNIQUE/CLUSTERED INDEX, STATISTICS, SCHEMA ...: nothing to do for the stand-in
                    SkipToBoundary(); return new NoopStmt();
            }
        }

        ParamDef ParamDef()
        {
            var pd = new ParamDef { Name = Cur.V }; p++; Accept("AS");
            pd.Type = Type();
            if (AcceptOp("="))
            {
                int st = p; if (Cur.IsOp("-") || Cur.IsOp("+")) p++;
                p++; if (Cur.IsOp("(")) Group();
                pd.Default = Sub(t, st, p);
            }
            while (true)
            {
                if (Accept("OUTPUT") || Accept("OUT")) pd.Output = true;
                else if (!Accept("READONLY")) break;
            }
            return pd;
        }

        void TableBody(TableDef td)
        {
            ExpectOp("(");
            while (true)
            {
                if (Accept("CONSTRAINT")) Name();
                if (Accept("PRIMARY")) { Expect("KEY"); td.Pk = ColList(); }
                else if (Accept("UNIQUE")) td.Uniques.Add(ColList());
                else if (Cur.Is("FOREIGN") || Cur.Is("CHECK") || Cur.Is("INDEX"))
                {
                    while (!Cur.IsOp(",") && !Cur.IsOp(")") && Cur.K != TK.EOF) { if (Cur.IsOp("(")) Group(); else p++; }
                }
                else ColumnDef(td);
                if (AcceptOp(",")) { if (Cur.IsOp(")")) { p++; break; } continue; }
                ExpectOp(")"); break;
            }
        }

        List<string> ColList()
        {
            Accept("CLUSTERED"); Accept("NONCLUSTERED");
            var r = new List<string>(); ExpectOp("(");
            while (true) { r.Add(Cur.V); p++; Accept("ASC"); Accept("DESC"); if (!AcceptOp(",")) break; }
            ExpectOp(")");
            if (Cur.Is("WITH") && Peek().IsOp("(")) { p++; Group(); }
            if (Accept("ON")) p++;
            return r;
        }

        void ColumnDef(TableDef td)
        {
            var cd = new ColDef { Name = Cur.V }; p++;
            // A computed column gets the fixed type sql_variant and PERSISTED is dropped, while
            // SQL Server takes the column's type from its expression.
            if (Accept("AS")) { cd.Computed = Cur.IsOp("(") ? Group() : ScanExpr(true); cd.Type = new TypeSpec { Name = "sql_variant" }; if (Accept("PERSISTED")) { } td.Cols.Add(cd); return; }
            cd.Type = Type();
            while (!Cur.IsOp(",") && !Cur.IsOp(")") && Cur.K != TK.EOF)
            {
                // Only the seed is read and the increment is dropped, where SQL Server uses both.
                // A negative seed such as IDENTITY(-1,1) starts with the minus operator token, so
                // it fails the number test and is not set either.
                if (Accept("IDENTITY")) { cd.Identity = true; if (Cur.IsOp("(")) { var g = Group(); if (g.Count > 1 && g[0].K == TK.Num) cd.Seed = long.Parse(g[0].V); } }
                else if (Accept("NOT")) { if (Accept("FOR")) Expect("REPLICATION"); else { Expect("NULL"); cd.NotNull = true; } }
                else if (Accept("NULL")) { }
                else if (Accept("CONSTRAINT")) Name();
                else if (Accept("DEFAULT"))
                {
                    int st = p; if (Cur.IsOp("-") || Cur.IsOp("+")) p++;
                    if (Cur.IsOp("(")) Group(); else { p++; if (Cur.IsOp("(")) Group(); }
                    cd.Default = Sub(t, st, p);
                }
                else if (Accept("PRIMARY")) { Expect("KEY"); Accept("CLUSTERED"); Accept("NONCLUSTERED"); td.Pk = new List<string> { cd.Name }; }
                else if (Accept("UNIQUE")) { Accept("CLUSTERED"); Accept("NONCLUSTERED"); td.Uniques.Add(new List<string> { cd.Name }); }
                else if (Accept("REFERENCES")) { Name(); if (Cur.IsOp("(")) Group(); while (Accept("ON")) { p++; if (Accept("NO")) p++; else Accept("NULL"); Accept("DEFAULT"); } }
                else if (Accept("CHECK")) { Group(); }
                else if (Accept("COLLATE")) p++;
                else if (Accept("WITH")) { if (Cur.IsOp("(")) Group(); else p++; }
                else if (Cur.Is("ROWGUIDCOL") || Cur.Is("SPARSE") || Cur.Is("FILESTREAM") || Cur.Is("CLUSTERED") || Cur.Is("NONCLUSTERED")) p++;
                else throw Syntax();
            }
            td.Cols.Add(cd);
        }
    }
}
