// Stand-in for SQL Server used for running and testing the program: the T-SQL tokenizer.
using System;
using System.Collections.Generic;
using System.Text;

namespace SqlServerStandIn
{
    enum TK { Ident, QIdent, Var, Num, Str, Bin, Op, EOF }

    sealed class Tok
    {
        public TK K; public string V; public bool N;
        public bool Is(string kw) => K == TK.Ident && string.Equals(V, kw, StringComparison.OrdinalIgnoreCase);
        public bool IsOp(string op) => K == TK.Op && V == op;
        public bool IsName => K == TK.Ident || K == TK.QIdent;
        public override string ToString() => K == TK.Str ? "'" + V + "'" : V;
    }

    sealed class TsqlError : Exception { public TsqlError(string m) : base(m) { } }

    static class Lexer
    {
        public static List<Tok> Lex(string s)
        {
            var r = new List<Tok>(); int i = 0, n = s.Length;
            while (i < n)
            {
                char c = s[i];
                if (char.IsWhiteSpace(c)) { i++; continue; }
                if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
                if (c == '/' && i + 1 < n && s[i + 1] == '*')
                {
                    // An unclosed block comment silently ends the text here, whereas SQL Server
                    // raises a missing end comment mark error.
                    int depth = 0;
                    do
                    {
                        if (i + 1 < n && s[i] == '/' && s[i + 1] == '*') { depth++; i += 2; }
                        else if (i + 1 < n && s[i] == '*' && s[i + 1] == '/') { depth--; i += 2; }
                        else i++;
                    } while (depth > 0 && i < n);
                    continue;
                }
                if ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'') { i++; r.Add(Str(s, ref i, true)); continue; }
                if (c == '\'') { r.Add(Str(s, ref i, false)); continue; }
                // In this stub double quotes always delimit an identifier, whatever SET
                // QUOTED_IDENTIFIER says. An unclosed bracket or quote also takes the rest of the
                // text, where SQL Server raises an unclosed quotation mark error.
                if (c == '[' || c == '"')
                {
                    char close = c == '[' ? ']' : '"'; var sb = new StringBuilder(); i++;
                    while (i < n) { if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; } sb.Append(s[i++]); }
                    r.Add(new Tok { K = TK.QIdent, V = sb.ToString() }); continue;
                }
                if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X'))
                {
                    int st = i; i += 2; while (i < n && Uri.IsHexDigit(s[i])) i++;
                    r.Add(new Tok { K = TK.Bin, V = s.Substring(st + 2, i - st - 2) }); continue;
                }
                if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
                {
                    int st = i; while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    if (i < n && (s[i] == 'e' || s[i] == 'E') && i + 1 < n && (char.IsDigit(s[i + 1]) || s[i + 1] == '-' || s[i + 1] == '+')) { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                    r.Add(new Tok { K = TK.Num, V = s.Substring(st, i - st) }); continue;
                }
                if (c == '@' || char.IsLetter(c) || c == '_' || c == '#')
                {
                    int st = i; i++;
                    while (i < n && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '#' || s[i] == '$' || s[i] == '@')) i++;
                    r.Add(new Tok { K = c == '@' ? TK.Var : TK.Ident, V = s.Substring(st, i - st) }); continue;
                }
                string two = i + 1 < n ? s.Substring(i, 2) : "";
                if (two is "<=" or ">=" or "<>" or "!=" or "!<" or "!>" or "+=" or "-=" or "*=" or "/=" or "::" or "||")
                { r.Add(new Tok { K = TK.Op, V = two }); i += 2; continue; }
                r.Add(new Tok { K = TK.Op, V = c.ToString() }); i++;
            }
            r.Add(new Tok { K = TK.EOF, V = "" });
            return r;
        }

        static Tok Str(string s, ref int i, bool nat)
        {
            var sb = new StringBuilder(); i++;
            while (i < s.Length)
            {
                if (s[i] == '\'') { if (i + 1 < s.Length && s[i + 1] == '\'') { sb.Append('\''); i += 2; continue; } i++; return new Tok { K = TK.Str, V = sb.ToString(), N = nat }; }
                sb.Append(s[i++]);
            }
            throw new TsqlError($"Unclosed quotation mark after the character string '{sb}'.");
        }

        /// <summary>Splits a script on GO lines.</summary>
        public static List<string> SplitGo(string script)
        {
            var res = new List<string>(); var sb = new StringBuilder();
            foreach (var line in script.Replace("\r\n", "\n").Split('\n'))
            {
                var t = line.Trim();
                // The count after GO is checked but ignored, so the batch is yielded once, while
                // sqlcmd and SSMS run it that many times.
                if (t.Equals("GO", StringComparison.OrdinalIgnoreCase) || (t.StartsWith("GO ", StringComparison.OrdinalIgnoreCase) && int.TryParse(t.Substring(3).Trim(), out _))
                    || t.Equals("GO;", StringComparison.OrdinalIgnoreCase))
                { res.Add(sb.ToString()); sb.Clear(); }
                else sb.Append(line).Append('\n');
            }
            res.Add(sb.ToString());
            return res;
        }
    }
}
