// Stand-in for SQL Server used for running and testing the program: the engine entry (catalogs
// loaded from the schema scripts into SQLite), the catalog model and the value conversions.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
    sealed class TypeSpec
    {
        public string Name; public int Size, Prec, Scale; public bool Known; public ColType Type; public TableDef Table;
        public void Resolve()
        {
            Known = true;
            switch (Name.ToLowerInvariant())
            {
                case "int": case "integer": Type = ColType.Int; break;
                case "bigint": Type = ColType.BigInt; break;
                case "smallint": Type = ColType.SmallInt; break;
                case "tinyint": Type = ColType.TinyInt; break;
                case "bit": Type = ColType.Bit; break;
                case "float": case "double": Type = Size > 0 && Size <= 24 ? ColType.Real : ColType.Float; break;
                case "real": Type = ColType.Real; break;
                case "decimal": case "numeric": Type = ColType.Decimal; if (Prec == 0) Prec = 18; break;
                // smallmoney gets money's precision 19 and scale 4 here; in SQL Server smallmoney
                // has precision 10 and a range of about ±214,748.3647.
                case "money": case "smallmoney": Type = ColType.Money; Prec = 19; Scale = 4; break;
                // time, datetimeoffset, xml and sql_variant all become plain nvarchar text here,
                // while SQL Server keeps each as a separate type with its own conversions and
                // comparisons.
                case "nvarchar": case "nchar": case "sysname": case "xml": case "sql_variant": case "time": case "datetimeoffset": Type = ColType.NVarChar; break;
                case "varchar": case "char": Type = ColType.VarChar; break;
                case "ntext": case "text": Type = ColType.NText; break;
                // smalldatetime and datetime2 are treated as datetime and stored to the
                // millisecond, whereas SQL Server rounds smalldatetime to the minute, datetime to
                // steps of 1/300 second, and keeps datetime2 to 100 ns.
                case "datetime": case "smalldatetime": case "datetime2": Type = ColType.DateTime; break;
                case "date": Type = ColType.Date; break;
                case "uniqueidentifier": Type = ColType.UniqueIdentifier; break;
                case "varbinary": case "binary": case "timestamp": case "rowversion": Type = ColType.VarBinary; break;
                case "image": Type = ColType.Image; break;
                default: Known = false; break;
            }
        }
        public static TypeSpec Of(ColType t) => new TypeSpec { Known = true, Type = t, Prec = t == ColType.Decimal ? 18 : t == ColType.Money ? 19 : 0, Scale = t == ColType.Money ? 4 : 0, Name = t.ToString() };
    }

    sealed class ColDef { public string Name; public TypeSpec Type; public bool Identity, NotNull; public long Seed = 1; public List<Tok> Default, Computed; }
    sealed class TableDef
    {
        public string Name, SqlName; public List<ColDef> Cols = new(); public List<string> Pk; public List<List<string>> Uniques = new();
        public ColDef Col(string n) => Cols.FirstOrDefault(c => c.Name.Equals(n, StringComparison.OrdinalIgnoreCase));
        public ColDef IdentityCol => Cols.FirstOrDefault(c => c.Identity);
    }
    sealed class ParamDef { public string Name; public TypeSpec Type; public List<Tok> Default; public bool Output; }
    sealed class ProcDef
    {
        public string Name; public bool IsFunction; public List<ParamDef> Params = new(); public List<Stmt> Body = new();
        public List<Tok> Select; public TypeSpec Returns;
    }

    /// <summary>Objects of one catalog, shared by its sessions.</summary>
    sealed class Catalog
    {
        public string Name, File;
        public readonly Dictionary<string, TableDef> Tables = new(StringComparer.OrdinalIgnoreCase), Types = new(StringComparer.OrdinalIgnoreCase);
        public readonly Dictionary<string, ProcDef> Procs = new(StringComparer.OrdinalIgnoreCase), Funcs = new(StringComparer.OrdinalIgnoreCase);
        public readonly Dictionary<string, List<Tok>> Views = new(StringComparer.OrdinalIgnoreCase);
        public readonly Dictionary<string, TypeSpec> Aliases = new(StringComparer.OrdinalIgnoreCase);
    }

    public static class Engine
    {
        static string schemaDir, dataDir;
        static readonly Dictionary<string, Catalog> catalogs = new(StringComparer.OrdinalIgnoreCase);

        public static void Init(string schemaDir, string dataDir) { Engine.schemaDir = schemaDir; Engine.dataDir = dataDir; Directory.CreateDirectory(dataDir); }

        /// <summary>The catalogs this server holds (--catalogs); any other name is refused at login.</summary>
        public static HashSet<string> Catalogs = new(StringComparer.OrdinalIgnoreCase) { "master", "Hotel" };

        public static ISession Open(string catalog)
        {
            if (string.IsNullOrEmpty(catalog)) catalog = "master";
            Catalog cat;
            lock (catalogs)
            {
                if (!catalogs.TryGetValue(catalog, out cat))
                {
                    if (!Catalogs.Contains(catalog)) throw new InvalidOperationException("The database does not exist.");
                    cat = new Catalog { Name = catalog, File = Path.Combine(dataDir, catalog + ".db") };
                    // The first Open of a catalog in a process deletes its database file and
                    // rebuilds it from the schema scripts, so rows written earlier do not survive
                    // a restart, unlike SQL Server, whose databases persist.
                    foreach (var f in new[] { cat.File, cat.File + "-wal", cat.File + "-shm", cat.File + "-journal" }) if (File.Exists(f)) File.Delete(f);
                    using (var s = new Session(cat))
                    {
                        s.Exec("PRAGMA journal_mode=WAL");
                        if (schemaDir != null && Directory.Exists(schemaDir))
                            foreach (var f in Directory.GetFiles(schemaDir, "*.sql").OrderBy(x => Path.GetFileName(x), StringComparer.Ordinal))
                                foreach (var batch in Lexer.SplitGo(File.ReadAllText(f)))
                                {
                                    if (string.IsNullOrWhiteSpace(batch)) continue;
                                    foreach (var err in s.LoadBatch(batch)) Console.Error.WriteLine($"schema {Path.GetFileName(f)}: {err}\n  in: {Snip(batch)}");
                                }
                    }
                    catalogs[catalog] = cat;
                }
            }
            return new Session(cat);
        }

        static string Snip(string s) { s = string.Join(" ", s.Split((char[])null, StringSplitOptions.RemoveEmptyEntries)); return s.Length > 160 ? s.Substring(0, 160) + "..." : s; }
    }

    /// <summary>Conversions between CLR values, SQLite storage values and declared types.</summary>
    static class Conv
    {
        public const string DtFmt = "yyyy-MM-dd HH:mm:ss.fff";
        static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        public static bool IsText(ColType t) => t is ColType.NVarChar or ColType.VarChar or ColType.NText;
        public static bool IsDate(ColType t) => t is ColType.DateTime or ColType.Date;
        public static bool IsNum(ColType t) => t is ColType.Int or ColType.BigInt or ColType.SmallInt or ColType.TinyInt or ColType.Bit or ColType.Float or ColType.Real or ColType.Decimal or ColType.Money;
        public static int Rank(ColType t) => t switch { ColType.Bit => 1, ColType.TinyInt => 2, ColType.SmallInt => 3, ColType.Int => 4, ColType.BigInt => 5, ColType.Money => 6, ColType.Decimal => 7, ColType.Real => 8, ColType.Float => 9, _ => 0 };

        public static object ToDb(object v)
        {
            switch (v)
            {
                case null: case DBNull: return DBNull.Value;
                case bool b: return b ? 1L : 0L;
                case DateTime d: return d.ToString(DtFmt, Inv);
                case DateTimeOffset d: return d.DateTime.ToString(DtFmt, Inv);
                case Guid g: return g.ToString().ToUpperInvariant();
                // decimal and money are stored as SQLite doubles, so only about 15 to 17
                // significant digits are kept, whereas SQL Server stores decimal exactly up to 38
                // digits.
                case decimal m: return (double)m;
                case int or long or short or byte or sbyte or ushort or uint: return Convert.ToInt64(v);
                case float f: return (double)f;
                case TimeSpan ts: return ts.ToString();
                case char c: return c.ToString();
                default: return v;
            }
        }

        public static DateTime ParseDate(string s)
        {
            s = s.Trim();
            string[] f = { DtFmt, "yyyy-MM-dd HH:mm:ss.ff", "yyyy-MM-dd HH:mm:ss.f", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fffffff",
                "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm", "yyyy-MM-dd HH:mm:ss.fffffff", "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss", "MM/dd/yyyy", "M/d/yyyy", "M/d/yyyy H:mm:ss", "M/d/yyyy h:mm:ss tt", "HH:mm:ss", "HH:mm" };
            if (DateTime.TryParseExact(s, f, Inv, DateTimeStyles.AllowWhiteSpaces, out var d)) return d;
            if (DateTime.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, out d)) return d;
            throw new TsqlError("Conversion failed when converting date and/or time from character string.");
        }

        public static object ToClr(object v, ColType t, int scale = 0)
        {
            if (v == null || v is DBNull) return null;
            try
            {
                switch (t)
                {
                    case ColType.Int: return (int)ToLong(v);
                    case ColType.BigInt: return ToLong(v);
                    case ColType.SmallInt: return (short)ToLong(v);
                    case ColType.TinyInt: return (byte)ToLong(v);
                    case ColType.Bit:
                        if (v is string bs) { if (bs.Equals("true", StringComparison.OrdinalIgnoreCase)) return true; if (bs.Equals("false", StringComparison.OrdinalIgnoreCase)) return false; }
                        return ToDouble(v) != 0;
                    case ColType.Float: return ToDouble(v);
                    case ColType.Real: return (float)ToDouble(v);
                    case ColType.Decimal: case ColType.Money:
                        {
                            decimal m = v switch { decimal x => x, string s => decimal.Parse(s.Trim(), NumberStyles.Float, Inv), bool b => b ? 1 : 0, DateTime dt => (decimal)(dt - new DateTime(1900, 1, 1)).TotalDays, _ => Convert.ToDecimal(v, Inv) };
                            // Math.Round here rounds half to even, so 0.125 at scale 2 gives 0.12,
                            // while SQL Server rounds half away from zero and gives 0.13.
                            return Math.Round(m, Math.Min(Math.Max(scale, t == ColType.Money ? 4 : 0), 28));
                        }
                    case ColType.NVarChar: case ColType.VarChar: case ColType.NText:
                        return v switch
                        {
                            string s => s, double d => d.ToString("0.##############", Inv), float f => ((double)f).ToString("0.#######", Inv), decimal m => m.ToString(Inv),
                            bool b => b ? "1" : "0", DateTime dt => dt.ToString(DtFmt, Inv), Guid g => g.ToString().ToUpperInvariant(),
                            byte[] bb => System.Text.Encoding.Unicode.GetString(bb), _ => Convert.ToString(v, Inv)
                        };
                    case ColType.DateTime: case ColType.Date:
                        {
                            DateTime d = v switch { DateTime x => x, string s => ParseDate(s), _ => new DateTime(1900, 1, 1).AddDays(ToDouble(v)) };
                            return t == ColType.Date ? d.Date : d;
                        }
                    case ColType.UniqueIdentifier: return v switch { Guid g => g, byte[] b => new Guid(b), _ => Guid.Parse(v.ToString().Trim()) };
                    default:
                        // A bigint turns into BitConverter's bytes in machine order, little-endian
                        // on common hardware, so 1 gives 01 followed by seven zero bytes; SQL
                        // Server converts bigint to binary most significant byte first.
                        return v switch { byte[] b => b, string s => System.Text.Encoding.Unicode.GetBytes(s), Guid g => g.ToByteArray(), long l => BitConverter.GetBytes(l), _ => throw new InvalidCastException() };
                }
            }
            catch (TsqlError) { throw; }
            catch (Exception)
            {
                if (IsDate(t)) throw new TsqlError("Conversion failed when converting date and/or time from character string.");
                if (t == ColType.UniqueIdentifier) throw new TsqlError("Conversion failed when converting from a character string to uniqueidentifier.");
                throw new TsqlError($"Conversion failed when converting the {Describe(v)} value '{v}' to data type {t.ToString().ToLowerInvariant()}.");
            }
        }

        static string Describe(object v) => v is string ? "nvarchar" : v is double ? "float" : v is long ? "int" : v.GetType().Name;

        public static long ToLong(object v) => v switch
        {
            long l => l, int i => i, short s => s, byte b => b, bool b => b ? 1 : 0, double d => (long)Math.Truncate(d), float f => (long)Math.Truncate(f),
            decimal m => (long)Math.Truncate(m), string s => s.Trim().Contains('.') ? (long)Math.Truncate(decimal.Parse(s.Trim(), NumberStyles.Float, Inv)) : long.Parse(s.Trim(), NumberStyles.AllowLeadingSign, Inv),
            _ => Convert.ToInt64(v, Inv)
        };
        public static double ToDouble(object v) => v switch
        {
            double d => d, long l => l, string s => double.Parse(s.Trim(), NumberStyles.Float, Inv), bool b => b ? 1 : 0, _ => Convert.ToDouble(v, Inv)
        };

        /// <summary>Guesses a column type from a value when the expression's type is unknown.</summary>
        public static ColType Guess(object v) => v switch
        {
            long l => l >= int.MinValue && l <= int.MaxValue ? ColType.Int : ColType.BigInt, int => ColType.Int, double => ColType.Float, byte[] => ColType.VarBinary,
            bool => ColType.Bit, DateTime => ColType.DateTime, Guid => ColType.UniqueIdentifier, decimal => ColType.Decimal, short => ColType.SmallInt, byte => ColType.TinyInt, _ => ColType.NVarChar
        };
    }
}
