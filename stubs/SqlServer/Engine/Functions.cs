// Stand-in for SQL Server used for running and testing the program: the T-SQL built-in functions,
// LIKE and the case-insensitive collation, registered on each SQLite connection.
using System;
using System.Collections.Concurrent;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
    static class Functions
    {
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        static object N(object o) => o is DBNull ? null : o;
        static string Iso(DateTime d) => d.ToString(Conv.DtFmt, Inv);
        static DateTime D(object o) => (DateTime)Conv.ToClr(o, ColType.DateTime);
        static string S(object o) => (string)Conv.ToClr(o, ColType.NVarChar);
        static long L(object o) => Conv.ToLong(o);

        public static void Register(SqliteConnection c)
        {
            c.CreateCollation("CI", (a, b) => string.Compare(a.TrimEnd(' '), b.TrimEnd(' '), StringComparison.OrdinalIgnoreCase));
            c.CreateFunction("tsql_getdate", () => Iso(DateTime.Now));
            c.CreateFunction("tsql_getutcdate", () => Iso(DateTime.UtcNow));
            c.CreateFunction("tsql_newid", () => Guid.NewGuid().ToString().ToUpperInvariant());
            c.CreateFunction("tsql_dt", (object x) => N(x) == null ? null : (object)Iso(D(x)));
            c.CreateFunction("tsql_dt", (object x, object dateOnly) => N(x) == null ? null : (object)Iso(D(x).Date));
            c.CreateFunction("tsql_add", (object a, object b) => Add(N(a), N(b)));
            c.CreateFunction("tsql_dateadd", (string part, object n, object d) => N(n) == null || N(d) == null ? null : (object)Iso(DateAdd(part, L(n), D(d))));
            c.CreateFunction("tsql_datediff", (string part, object a, object b) => N(a) == null || N(b) == null ? null : (object)DateDiff(part, D(a), D(b)));
            c.CreateFunction("tsql_datepart", (string part, object d) => N(d) == null ? null : (object)DatePart(part, D(d)));
            c.CreateFunction("tsql_datename", (string part, object d) => N(d) == null ? null : Norm(part) switch
            {
                "month" => D(d).ToString("MMMM", Inv), "weekday" => D(d).DayOfWeek.ToString(), _ => (object)DatePart(part, D(d)).ToString(Inv)
            });
            c.CreateFunction("tsql_eomonth", (object d, object n) =>
            {
                if (N(d) == null) return null;
                var x = D(d).AddMonths((int)L(n ?? 0L)); return (object)Iso(new DateTime(x.Year, x.Month, DateTime.DaysInMonth(x.Year, x.Month)));
            });
            c.CreateFunction("tsql_isdate", (object x) => { try { if (N(x) == null || N(x) is not string) return 0L; Conv.ParseDate((string)x); return 1L; } catch { return 0L; } });
            // Only strings that double.TryParse reads count as numeric, so '$', '+', '-' and '.'
            // give 0 here, whereas SQL Server's ISNUMERIC returns 1 for each of them.
            c.CreateFunction("tsql_isnumeric", (object x) => N(x) switch { null => 0L, long or double => 1L, string s => double.TryParse(s.Trim(), NumberStyles.Float, Inv, out _) && s.Trim() != "" ? 1L : 0L, _ => 0L });
            // Any value that is neither text nor binary reports 8 bytes, so an int gives 8 here
            // where SQL Server's DATALENGTH gives 4, and a bit gives 8 where it gives 1.
            c.CreateFunction("tsql_datalength", (object x, long w) => N(x) switch { null => null, byte[] b => (object)(long)b.Length, string s => (object)(long)(s.Length * w), _ => (object)8L });
            c.CreateFunction("tsql_substring", (object s, object a, object n) =>
            {
                if (N(s) == null || N(a) == null || N(n) == null) return null;
                var str = S(s); long st = L(a), len = L(n);
                if (len < 0) throw new SqliteException("Invalid length parameter passed to the substring function.", 1);
                long end = st + len; st = Math.Max(st, 1); end = Math.Min(end, str.Length + 1);
                return end <= st ? "" : str.Substring((int)st - 1, (int)(end - st));
            });
            // A negative count is clamped to 0 and yields an empty string, while SQL Server's
            // RIGHT raises an invalid length parameter error.
            c.CreateFunction("tsql_right", (object s, object n) => { if (N(s) == null || N(n) == null) return null; var str = S(s); int k = (int)Math.Min(Math.Max(L(n), 0), str.Length); return str.Substring(str.Length - k); });
            c.CreateFunction("tsql_upper", (object s) => N(s) == null ? null : S(s).ToUpperInvariant());
            c.CreateFunction("tsql_lower", (object s) => N(s) == null ? null : S(s).ToLowerInvariant());
            c.CreateFunction("tsql_replace", (object s, object a, object b) =>
            {
                if (N(s) == null || N(a) == null || N(b) == null) return null;
                var f = S(a); return f == "" ? S(s) : Regex.Replace(S(s), Regex.Escape(f), S(b).Replace("$", "$$"), RegexOptions.IgnoreCase);
            });
            c.CreateFunction("tsql_charindex", (object sub, object s, object st) =>
            {
                if (N(sub) == null || N(s) == null) return null;
                var str = S(s); int start = (int)Math.Max(1, L(N(st) ?? 1L)) - 1; if (start > str.Length) return (object)0L;
                return (object)(long)(str.IndexOf(S(sub), start, StringComparison.OrdinalIgnoreCase) + 1);
            });
            // A negative count gives an empty string here; SQL Server's REPLICATE returns NULL for
            // it.
            c.CreateFunction("tsql_replicate", (object s, object n) => N(s) == null || N(n) == null ? null : string.Concat(Enumerable.Repeat(S(s), (int)Math.Max(0, L(n)))));
            c.CreateFunction("tsql_reverse", (object s) => N(s) == null ? null : new string(S(s).Reverse().ToArray()));
            c.CreateFunction("tsql_str", (object x, object len, object dec) =>
            {
                if (N(x) == null) return null;
                var r = Math.Round(Conv.ToDouble(x), (int)L(dec), MidpointRounding.AwayFromZero).ToString("F" + L(dec), Inv);
                int l = (int)L(len); return r.Length > l ? new string('*', l) : r.PadLeft(l);
            });
            c.CreateFunction("tsql_round", (object x, object n, object f) =>
            {
                if (N(x) == null || N(n) == null) return null;
                int d = (int)L(n); bool trunc = L(N(f) ?? 0L) != 0;
                if (x is long l) { if (d >= 0) return l; var p = (long)Math.Pow(10, -d); return trunc ? l / p * p : (long)(Math.Round((decimal)l / p, MidpointRounding.AwayFromZero) * p); }
                var m = (decimal)Conv.ToDouble(x);
                if (d >= 0) return (object)(double)(trunc ? Math.Truncate(m * (decimal)Math.Pow(10, d)) / (decimal)Math.Pow(10, d) : Math.Round(m, Math.Min(d, 28), MidpointRounding.AwayFromZero));
                var q = (decimal)Math.Pow(10, -d); return (double)((trunc ? Math.Truncate(m / q) : Math.Round(m / q, MidpointRounding.AwayFromZero)) * q);
            });
            c.CreateFunction("tsql_math", (string f, object x, object y) =>
            {
                if (N(x) == null) return null;
                var v = Conv.ToDouble(x);
                double r = f switch
                {
                    "FLOOR" => Math.Floor(v), "CEILING" => Math.Ceiling(v), "SQRT" => Math.Sqrt(v), "POWER" => Math.Pow(v, Conv.ToDouble(y)), "SIGN" => Math.Sign(v),
                    "EXP" => Math.Exp(v), "LOG" => N(y) == null ? Math.Log(v) : Math.Log(v, Conv.ToDouble(y)), _ => Math.Log10(v)
                };
                return x is long && f is "FLOOR" or "CEILING" or "SIGN" or "POWER" ? (object)(long)r : r;
            });
            c.CreateFunction("tsql_conv", (object x, string type, long size, long scale, object style, object src) => Convert(N(x), type, (int)size, (int)scale, N(style) == null ? (int?)null : (int)L(style), N(src) as string));
            c.CreateFunction("tsql_format", (object x, object fmt, object src) =>
            {
                if (N(x) == null || N(fmt) == null) return null;
                var f = S(fmt);
                if (src is "DateTime" or "Date" || (x is string && N(src) == null)) return D(x).ToString(f, Inv);
                return Conv.ToDouble(x).ToString(f, Inv);
            });
            c.CreateFunction("tsql_like", (object s, object pat) => Like(N(s), N(pat), null));
            c.CreateFunction("tsql_like", (object s, object pat, object esc) => Like(N(s), N(pat), N(esc) as string));
        }

        static object Add(object a, object b)
        {
            if (a == null || b == null) return null;
            if (a is string sa && b is string sb) return sa + sb;
            if (a is string || b is string)
            {
                var s = (a as string ?? b as string).Trim(); var o = a is string ? b : a;
                if (o is byte[]) return null;
                if (s.Length >= 10 && s[4] == '-' && s[7] == '-' && DateTime.TryParse(s, Inv, DateTimeStyles.None, out var d)) return Iso(d.AddDays(Conv.ToDouble(o)));
                if (long.TryParse(s, NumberStyles.AllowLeadingSign, Inv, out var ls) && o is long lo) return ls + lo;
                if (double.TryParse(s, NumberStyles.Float, Inv, out var ds)) return ds + Conv.ToDouble(o);
                throw new SqliteException($"Conversion failed when converting the varchar value '{s}' to data type int.", 1);
            }
            if (a is long la && b is long lb) return la + lb;
            if (a is byte[] ba && b is byte[] bb) return ba.Concat(bb).ToArray();
            return Conv.ToDouble(a) + Conv.ToDouble(b);
        }

        static string Norm(string part) => part.ToLowerInvariant() switch
        {
            "yy" or "yyyy" or "year" => "year", "qq" or "q" or "quarter" => "quarter", "mm" or "m" or "month" => "month", "dy" or "y" or "dayofyear" => "dayofyear",
            "dd" or "d" or "day" => "day", "wk" or "ww" or "week" => "week", "dw" or "w" or "weekday" => "weekday", "hh" or "hour" => "hour",
            "mi" or "n" or "minute" => "minute", "ss" or "s" or "second" => "second", "ms" or "millisecond" => "millisecond",
            var x => throw new SqliteException($"'{x}' is not a recognized datepart option.", 1)
        };

        static DateTime DateAdd(string part, long n, DateTime d) => Norm(part) switch
        {
            "year" => d.AddYears((int)n), "quarter" => d.AddMonths((int)n * 3), "month" => d.AddMonths((int)n), "week" => d.AddDays(n * 7),
            "hour" => d.AddHours(n), "minute" => d.AddMinutes(n), "second" => d.AddSeconds(n), "millisecond" => d.AddMilliseconds(n), _ => d.AddDays(n)
        };

        static long DateDiff(string part, DateTime a, DateTime b) => Norm(part) switch
        {
            "year" => b.Year - a.Year, "quarter" => (b.Year - a.Year) * 4 + (b.Month - 1) / 3 - (a.Month - 1) / 3, "month" => (b.Year - a.Year) * 12 + b.Month - a.Month,
            "week" => ((b.Date - a.Date).Days + (int)a.DayOfWeek - (int)b.DayOfWeek) / 7,
            "hour" => (long)(Trunc(b, TimeSpan.TicksPerHour) - Trunc(a, TimeSpan.TicksPerHour)).TotalHours,
            "minute" => (long)(Trunc(b, TimeSpan.TicksPerMinute) - Trunc(a, TimeSpan.TicksPerMinute)).TotalMinutes,
            "second" => (long)(Trunc(b, TimeSpan.TicksPerSecond) - Trunc(a, TimeSpan.TicksPerSecond)).TotalSeconds,
            "millisecond" => (long)(b - a).TotalMilliseconds, _ => (b.Date - a.Date).Days
        };
        static DateTime Trunc(DateTime d, long ticks) => new DateTime(d.Ticks - d.Ticks % ticks);

        static long DatePart(string part, DateTime d) => Norm(part) switch
        {
            "year" => d.Year, "quarter" => (d.Month - 1) / 3 + 1, "month" => d.Month, "dayofyear" => d.DayOfYear, "day" => d.Day,
            "week" => (d.DayOfYear + (int)new DateTime(d.Year, 1, 1).DayOfWeek - 1) / 7 + 1, "weekday" => (int)d.DayOfWeek + 1,
            "hour" => d.Hour, "minute" => d.Minute, "second" => d.Second, _ => d.Millisecond
        };

        static readonly ConcurrentDictionary<string, Regex> likes = new();
        static object Like(object s, object pat, string esc)
        {
            if (s == null || pat == null) return null;
            var p = S(pat);
            var rx = likes.GetOrAdd(p + "\u0001" + esc, _ =>
            {
                var sb = new StringBuilder("^");
                for (int i = 0; i < p.Length; i++)
                {
                    char ch = p[i];
                    if (esc != null && esc.Length > 0 && ch == esc[0] && i + 1 < p.Length) { sb.Append(Regex.Escape(p[++i].ToString())); continue; }
                    if (ch == '%') sb.Append(".*");
                    else if (ch == '_') sb.Append('.');
                    else if (ch == '[')
                    {
                        int j = p.IndexOf(']', i + 1);
                        if (j < 0) { sb.Append("\\["); continue; }
                        var body = p.Substring(i + 1, j - i - 1); bool neg = body.StartsWith("^"); if (neg) body = body.Substring(1);
                        sb.Append('[').Append(neg ? "^" : "").Append(body.Replace("\\", "\\\\").Replace("[", "\\[")).Append(']'); i = j;
                    }
                    else sb.Append(Regex.Escape(ch.ToString()));
                }
                return new Regex(sb.Append('$').ToString(), RegexOptions.IgnoreCase | RegexOptions.Singleline | RegexOptions.CultureInvariant);
            });
            return rx.IsMatch(S(s)) ? 1L : 0L;
        }

        static readonly string[] Mon = CultureInfo.InvariantCulture.DateTimeFormat.AbbreviatedMonthNames;

        static string FormatDate(DateTime d, int? style, bool dateOnly)
        {
            switch (style ?? (dateOnly ? 23 : 0))
            {
                case 0: case 100: return $"{Mon[d.Month - 1]} {d.Day,2} {d.Year} {(d.Hour % 12 == 0 ? 12 : d.Hour % 12),2}:{d.Minute:00}{(d.Hour < 12 ? "AM" : "PM")}";
                case 1: return d.ToString("MM/dd/yy", Inv);
                case 101: return d.ToString("MM/dd/yyyy", Inv);
                case 3: return d.ToString("dd/MM/yy", Inv);
                case 103: return d.ToString("dd/MM/yyyy", Inv);
                case 4: return d.ToString("dd.MM.yy", Inv);
                case 104: return d.ToString("dd.MM.yyyy", Inv);
                case 5: return d.ToString("dd-MM-yy", Inv);
                case 105: return d.ToString("dd-MM-yyyy", Inv);
                case 106: return d.ToString("dd MMM yyyy", Inv);
                case 8: case 108: return d.ToString("HH:mm:ss", Inv);
                case 110: return d.ToString("MM-dd-yyyy", Inv);
                case 111: return d.ToString("yyyy/MM/dd", Inv);
                case 112: return d.ToString("yyyyMMdd", Inv);
                case 114: return d.ToString("HH:mm:ss:fff", Inv);
                case 13: case 113: return d.ToString("dd MMM yyyy HH:mm:ss:fff", Inv);
                case 20: case 120: return d.ToString("yyyy-MM-dd HH:mm:ss", Inv);
                case 23: return d.ToString("yyyy-MM-dd", Inv);
                case 126: return d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv);
                // Styles not listed fall back to yyyy-MM-dd HH:mm:ss.fff, so 102 gives that
                // instead of SQL Server's yyyy.mm.dd, and a style SQL Server rejects as invalid
                // still converts here.
                default: return Iso(d);
            }
        }

        static DateTime ParseStyled(string s, int? style)
        {
            s = s.Trim();
            string[] f = style switch
            {
                103 or 3 => new[] { "dd/MM/yyyy", "d/M/yyyy", "dd/MM/yy", "dd/MM/yyyy HH:mm:ss", "d/M/yyyy H:mm:ss", "dd/MM/yyyy HH:mm" },
                104 or 4 => new[] { "dd.MM.yyyy", "d.M.yyyy", "dd.MM.yy" },
                105 or 5 => new[] { "dd-MM-yyyy", "d-M-yyyy", "dd-MM-yy" },
                101 or 1 => new[] { "MM/dd/yyyy", "M/d/yyyy", "MM/dd/yy" },
                _ => null
            };
            if (f != null && DateTime.TryParseExact(s, f, Inv, DateTimeStyles.AllowWhiteSpaces, out var d)) return d;
            return Conv.ParseDate(s);
        }

        /// <summary>CAST / CONVERT: returns the SQLite storage form of the converted value.</summary>
        static object Convert(object x, string type, int size, int scale, int? style, string src)
        {
            if (x == null) return null;
            try
            {
                switch (type)
                {
                    case "nvarchar": case "varchar": case "ntext":
                        {
                            string s;
                            // Two differences from SQL Server follow: a decimal loses its declared
                            // scale's trailing zeros, so 1.50 in decimal(5,2) converts to '1.5'
                            // rather than '1.50', and float or real keeps up to 14 decimals, so
                            // 1.0/3 gives 0.33333333333333 where SQL Server's default style gives
                            // '0.333333'.
                            if (x is string xs && src is "DateTime" or "Date") s = FormatDate(Conv.ParseDate(xs), style, src == "Date");
                            else if (x is double d && src is "Money" or "Decimal") s = src == "Money" && style == null ? d.ToString("0.00", Inv) : ((decimal)d).ToString(Inv);
                            else if (x is double d2) s = src is "Float" or "Real" && (Math.Abs(d2) >= 1e6 || (d2 != 0 && Math.Abs(d2) < 1e-4)) ? d2.ToString("0.#####e+0", Inv) : d2.ToString("0.##############", Inv);
                            else s = S(x);
                            int max = size > 0 ? size : size == 0 ? 30 : int.MaxValue;
                            return s.Length > max ? s.Substring(0, max) : s;
                        }
                    case "datetime": case "date":
                        {
                            var d = x is string s ? ParseStyled(s, style) : D(x);
                            return Iso(type == "date" ? d.Date : d);
                        }
                    case "uniqueidentifier": return ((Guid)Conv.ToClr(x, ColType.UniqueIdentifier)).ToString().ToUpperInvariant();
                    case "varbinary": case "image":
                        return x is byte[] ? x : x is string s2 ? (src == "VarChar" ? Encoding.UTF8.GetBytes(s2) : Encoding.Unicode.GetBytes(s2)) : Conv.ToClr(x, ColType.VarBinary);
                    case "bit": return (bool)Conv.ToClr(x, ColType.Bit) ? 1L : 0L;
                    case "float": case "real": return Conv.ToDouble(x is string sf ? sf.Trim() : x);
                    case "decimal": case "money":
                        {
                            var v = Conv.ToDouble(x is string sd ? sd.Trim() : x);
                            return (double)Math.Round((decimal)v, type == "money" ? 4 : Math.Min(scale, 28), MidpointRounding.AwayFromZero);
                        }
                    default:
                        // A date string becomes whole days since 1900-01-01 with the time of day
                        // dropped, whereas SQL Server's cast from datetime to int rounds, so an
                        // afternoon time gives the next day's number there.
                        if (x is string si && src is "DateTime" or "Date") return (long)(Conv.ParseDate(si) - new DateTime(1900, 1, 1)).TotalDays;
                        // A decimal-looking string such as '2.7' is not refused here but truncated
                        // to 2 on the next line, while SQL Server's conversion of the varchar
                        // '2.7' to int fails with a conversion error.
                        if (x is string si2 && si2.Trim().Contains('.') && !decimal.TryParse(si2.Trim(), NumberStyles.Float, Inv, out _)) throw new FormatException();
                        return Conv.ToLong(x is double dd ? Math.Truncate(dd) : x);
                }
            }
            catch (Exception e) when (e is not SqliteException)
            {
                throw new SqliteException($"Conversion failed when converting the value '{x}' to data type {type}.", 1);
            }
        }
    }
}
