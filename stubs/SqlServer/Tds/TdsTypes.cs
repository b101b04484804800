// Stand-in for SQL Server used for running and testing the program: TDS data types, that is the
// TYPE_INFO of columns and parameters and the encoding of their values.
using System.Globalization;
using System.Numerics;
using System.Text;

namespace SqlServerStandIn.Tds
{
    /// <summary>TYPE_INFO of a column, parameter or TVP column.</summary>
    internal sealed class TypeInfo
    {
        public byte Type;
        public int Length;          // max length in bytes (0xFFFF: PLP, "max")
        public byte Precision;
        public byte Scale;
        public byte[] Collation;
        public string TypeName;     // TVP type name

        public bool IsPlp => Length == 0xFFFF && (Type == TdsTypes.BigVarBin || Type == TdsTypes.BigVarChar || Type == TdsTypes.NVarChar || Type == TdsTypes.BigBinary || Type == TdsTypes.BigChar || Type == TdsTypes.NChar) || Type == TdsTypes.Xml;
    }

    internal static class TdsTypes
    {
        public const byte Null = 0x1F, Int1 = 0x30, Bit = 0x32, Int2 = 0x34, Int4 = 0x38, DateTim4 = 0x3A, Flt4 = 0x3B, Money = 0x3C,
            DateTime = 0x3D, Flt8 = 0x3E, Money4 = 0x7A, Int8 = 0x7F,
            Guid = 0x24, IntN = 0x26, DecimalN = 0x6A, NumericN = 0x6C, BitN = 0x68, FltN = 0x6D, MoneyN = 0x6E, DateTimN = 0x6F,
            DateN = 0x28, TimeN = 0x29, DateTime2N = 0x2A, DateTimeOffsetN = 0x2B,
            BigVarBin = 0xA5, BigVarChar = 0xA7, BigBinary = 0xAD, BigChar = 0xAF, NVarChar = 0xE7, NChar = 0xEF,
            Text = 0x23, Image = 0x22, NText = 0x63, Xml = 0xF1, Tvp = 0xF3;

        /// <summary>The server collation: SQL_Latin1_General_CP1_CI_AS (code page 1252).</summary>
        public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };

        /// <summary>
        /// Varchar, char and text values are decoded and encoded with code page 1252 whatever
        /// collation the client sent, whereas SQL Server uses the code page of the value's
        /// collation.
        /// </summary>
        private static Encoding Ansi => Encoding.GetEncoding(1252);
        private static readonly System.DateTime Base1900 = new(1900, 1, 1);

        private static int FixedLength(byte type) => type switch
        {
            Null => 0, Int1 => 1, Bit => 1, Int2 => 2, Int4 => 4, DateTim4 => 4, Flt4 => 4, Money => 8, DateTime => 8, Flt8 => 8, Money4 => 4, Int8 => 8,
            _ => -1
        };

        private static int TimeLength(byte scale) => scale <= 2 ? 3 : scale <= 4 ? 4 : 5;

        // ---------------- reading (parameters, TVPs) ----------------

        public static TypeInfo ReadTypeInfo(TdsReader r)
        {
            var ti = new TypeInfo { Type = r.Byte() };
            int fixedLength = FixedLength(ti.Type);
            if (fixedLength >= 0) { ti.Length = fixedLength; return ti; }
            switch (ti.Type)
            {
                case IntN: case BitN: case FltN: case MoneyN: case DateTimN: case Guid:
                    ti.Length = r.Byte(); break;
                case DecimalN: case NumericN:
                    ti.Length = r.Byte(); ti.Precision = r.Byte(); ti.Scale = r.Byte(); break;
                case DateN:
                    ti.Length = 3; break;
                case TimeN: case DateTime2N: case DateTimeOffsetN:
                    ti.Scale = r.Byte(); break;
                case BigVarBin: case BigBinary:
                    ti.Length = r.UShort(); break;
                case BigVarChar: case BigChar: case NVarChar: case NChar:
                    ti.Length = r.UShort(); ti.Collation = r.Bytes(5); break;
                case Text: case NText:
                    ti.Length = r.Int(); ti.Collation = r.Bytes(5); break;
                case Image:
                    ti.Length = r.Int(); break;
                case Xml:
                    if (r.Byte() != 0) { r.BVarChar(); r.BVarChar(); r.UsVarChar(); }
                    break;
                case Tvp:
                    r.BVarChar();
                    r.BVarChar();
                    string name = r.BVarChar();
                    ti.TypeName = name;
                    break;
                default:
                    throw new NotSupportedException("TDS data type 0x" + ti.Type.ToString("X2") + " is not supported");
            }
            return ti;
        }

        /// <summary>Reads one value of a parameter or TVP row; null for NULL.</summary>
        public static object ReadValue(TdsReader r, TypeInfo ti)
        {
            int n;
            switch (ti.Type)
            {
                case Null: return null;
                case Int1: return r.Byte();
                case Bit: return r.Byte() != 0;
                case Int2: return r.Short();
                case Int4: return r.Int();
                case Int8: return r.Long();
                case Flt4: return r.Float();
                case Flt8: return r.Double();
                case Money4: return r.Int() / 10000m;
                case Money: return ReadMoney(r);
                case DateTim4: return ReadSmallDateTime(r);
                case DateTime: return ReadDateTime(r);
                case IntN:
                    n = r.Byte();
                    return n switch { 0 => null, 1 => r.Byte(), 2 => r.Short(), 4 => r.Int(), _ => (object)r.Long() };
                case BitN:
                    n = r.Byte();
                    return n == 0 ? null : r.Byte() != 0;
                case FltN:
                    n = r.Byte();
                    return n == 0 ? null : n == 4 ? (object)r.Float() : r.Double();
                case MoneyN:
                    n = r.Byte();
                    return n == 0 ? null : n == 4 ? r.Int() / 10000m : ReadMoney(r);
                case DateTimN:
                    n = r.Byte();
                    return n == 0 ? null : n == 4 ? ReadSmallDateTime(r) : ReadDateTime(r);
                case DecimalN: case NumericN:
                    n = r.Byte();
                    if (n == 0) return null;
                    bool positive = r.Byte() == 1;
                    var magnitude = new BigInteger(r.Bytes(n - 1), isUnsigned: true);
                    decimal d = (decimal)magnitude / Pow10(ti.Scale);
                    return positive ? d : -d;
                case Guid:
                    n = r.Byte();
                    return n == 0 ? null : new System.Guid(r.Bytes(16));
                case DateN:
                    n = r.Byte();
                    return n == 0 ? null : System.DateTime.MinValue.AddDays(r.UIntN(3));
                case TimeN:
                    n = r.Byte();
                    return n == 0 ? null : Base1900.AddTicks(TimeTicks(r.UIntN(n), ti.Scale));
                // A datetimeoffset parameter becomes a plain DateTime and its offset is lost,
                // whereas SQL Server keeps the offset with the value.
                case DateTime2N: case DateTimeOffsetN:
                    n = r.Byte();
                    if (n == 0) return null;
                    int timeLength = TimeLength(ti.Scale);
                    long ticks = TimeTicks(r.UIntN(timeLength), ti.Scale);
                    var value = System.DateTime.MinValue.AddDays(r.UIntN(3)).AddTicks(ticks);
                    if (ti.Type == DateTimeOffsetN) value = value.AddMinutes(r.Short()); // stored as UTC: back to local time of the offset
                    return value;
                case Text: case NText: case Image:
                    {
                        int len = r.Int();
                        return len < 0 ? null : Decode(ti, r.Bytes(len));
                    }
                case Tvp:
                    return ReadTvp(r);
            }
            if (ti.IsPlp)
            {
                ulong total = r.ULong();
                if (total == ulong.MaxValue) return null;
                var ms = new MemoryStream();
                for (int chunk = r.Int(); chunk != 0; chunk = r.Int()) ms.Write(r.Bytes(chunk));
                return Decode(ti, ms.ToArray());
            }
            n = r.UShort();
            return n == 0xFFFF ? null : Decode(ti, r.Bytes(n));
        }

        private static object Decode(TypeInfo ti, byte[] bytes) => ti.Type switch
        {
            NVarChar or NChar or NText or Xml => Encoding.Unicode.GetString(bytes),
            BigVarChar or BigChar or Text => Ansi.GetString(bytes),
            _ => bytes
        };

        private static long TimeTicks(ulong units, byte scale)
        {
            long ticks = (long)units;
            for (int i = scale; i < 7; i++) ticks *= 10;
            return ticks;
        }

        private static decimal ReadMoney(TdsReader r)
        {
            long hi = r.Int();
            long lo = r.UInt();
            return ((hi << 32) | lo) / 10000m;
        }

        private static System.DateTime ReadSmallDateTime(TdsReader r)
        {
            int days = r.UShort();
            int minutes = r.UShort();
            return Base1900.AddDays(days).AddMinutes(minutes);
        }

        private static System.DateTime ReadDateTime(TdsReader r)
        {
            int days = r.Int();
            uint ticks300 = r.UInt();
            return Base1900.AddDays(days).AddTicks((long)Math.Round(ticks300 * (10_000_000.0 / 300)));
        }

        private static decimal Pow10(int n) { decimal v = 1; for (int i = 0; i < n; i++) v *= 10; return v; }

        /// <summary>TVP value: column metadata, optional ordering tokens, rows.</summary>
        private static ResultSet ReadTvp(TdsReader r)
        {
            var rs = new ResultSet();
            var types = new List<TypeInfo>();
            var isDefault = new List<bool>();
            ushort count = r.UShort();
            if (count != 0xFFFF)
            {
                for (int i = 0; i < count; i++)
                {
                    r.UInt();
                    ushort flags = r.UShort();
                    var ti = ReadTypeInfo(r);
                    string name = r.BVarChar();
                    types.Add(ti);
                    isDefault.Add((flags & 0x200) != 0);
                    rs.Columns.Add(new Column { Name = name, Type = ColTypeOf(ti), Precision = ti.Precision == 0 ? 18 : ti.Precision, Scale = ti.Scale });
                }
            }
            for (byte token = r.Byte(); token != 0; token = r.Byte())
            {
                ushort n = r.UShort();
                for (int i = 0; i < n; i++) { r.UShort(); if (token == 0x11) r.Byte(); }
            }
            for (byte token = r.Byte(); token == 1; token = r.Byte())
            {
                var row = new object[types.Count];
                for (int i = 0; i < types.Count; i++)
                    row[i] = isDefault[i] ? null : ReadValue(r, types[i]);
                rs.Rows.Add(row);
            }
            return rs;
        }

        /// <summary>The engine's column type of a type sent by the client.</summary>
        public static ColType ColTypeOf(TypeInfo ti) => ti.Type switch
        {
            Int1 => ColType.TinyInt, Int2 => ColType.SmallInt, Int4 => ColType.Int, Int8 => ColType.BigInt,
            IntN => ti.Length switch { 1 => ColType.TinyInt, 2 => ColType.SmallInt, 4 => ColType.Int, _ => ColType.BigInt },
            Bit or BitN => ColType.Bit,
            Flt4 => ColType.Real, Flt8 => ColType.Float,
            FltN => ti.Length == 4 ? ColType.Real : ColType.Float,
            Money or Money4 or MoneyN => ColType.Money,
            DecimalN or NumericN => ColType.Decimal,
            DateTim4 or DateTime or DateTimN or DateTime2N or DateTimeOffsetN or TimeN => ColType.DateTime,
            DateN => ColType.Date,
            Guid => ColType.UniqueIdentifier,
            BigVarBin or BigBinary => ColType.VarBinary,
            Image => ColType.Image,
            BigVarChar or BigChar or Text => ColType.VarChar,
            NText => ColType.NText,
            _ => ColType.NVarChar
        };

        // ---------------- writing (result columns, output parameters) ----------------

        /// <summary>TYPE_INFO sent for a result column of the engine.</summary>
        public static TypeInfo ForColumn(Column c, bool isLong) => c.Type switch
        {
            ColType.Int => new TypeInfo { Type = IntN, Length = 4 },
            ColType.BigInt => new TypeInfo { Type = IntN, Length = 8 },
            ColType.SmallInt => new TypeInfo { Type = IntN, Length = 2 },
            ColType.TinyInt => new TypeInfo { Type = IntN, Length = 1 },
            ColType.Bit => new TypeInfo { Type = BitN, Length = 1 },
            ColType.Float => new TypeInfo { Type = FltN, Length = 8 },
            ColType.Real => new TypeInfo { Type = FltN, Length = 4 },
            ColType.Decimal => new TypeInfo { Type = DecimalN, Length = 17, Precision = 38, Scale = (byte)Math.Clamp(c.Scale, 0, 38) },
            ColType.Money => new TypeInfo { Type = MoneyN, Length = 8 },
            ColType.DateTime => new TypeInfo { Type = DateTimN, Length = 8 },
            ColType.Date => new TypeInfo { Type = DateN, Length = 3 },
            ColType.UniqueIdentifier => new TypeInfo { Type = Guid, Length = 16 },
            ColType.VarBinary or ColType.Image => new TypeInfo { Type = BigVarBin, Length = isLong || c.Type == ColType.Image ? 0xFFFF : 8000 },
            _ => new TypeInfo { Type = NVarChar, Length = isLong || c.Type == ColType.NText ? 0xFFFF : 8000, Collation = Collation }
        };

        /// <summary>The type an output parameter is sent back in: the caller's, made nullable.</summary>
        public static TypeInfo ForOutput(TypeInfo ti) => ti.Type switch
        {
            Int1 => new TypeInfo { Type = IntN, Length = 1 },
            Int2 => new TypeInfo { Type = IntN, Length = 2 },
            Int4 => new TypeInfo { Type = IntN, Length = 4 },
            Int8 => new TypeInfo { Type = IntN, Length = 8 },
            Bit => new TypeInfo { Type = BitN, Length = 1 },
            Flt4 => new TypeInfo { Type = FltN, Length = 4 },
            Flt8 => new TypeInfo { Type = FltN, Length = 8 },
            Money or Money4 => new TypeInfo { Type = MoneyN, Length = 8 },
            DateTim4 or DateTime => new TypeInfo { Type = DateTimN, Length = 8 },
            Text or BigChar => new TypeInfo { Type = BigVarChar, Length = 0xFFFF, Collation = Collation },
            NText or NChar or Xml or Null => new TypeInfo { Type = NVarChar, Length = 0xFFFF, Collation = Collation },
            Image or BigBinary => new TypeInfo { Type = BigVarBin, Length = 0xFFFF },
            _ => ti
        };

        public static void WriteTypeInfo(TdsWriter w, TypeInfo ti)
        {
            w.Byte(ti.Type);
            switch (ti.Type)
            {
                case IntN: case BitN: case FltN: case MoneyN: case DateTimN: case Guid:
                    w.Byte((byte)ti.Length); break;
                case DecimalN: case NumericN:
                    w.Byte((byte)ti.Length); w.Byte(ti.Precision); w.Byte(ti.Scale); break;
                case TimeN: case DateTime2N: case DateTimeOffsetN:
                    w.Byte(ti.Scale); break;
                case BigVarBin: case BigBinary:
                    w.UShort((ushort)ti.Length); break;
                case BigVarChar: case BigChar: case NVarChar: case NChar:
                    w.UShort((ushort)ti.Length); w.Bytes(ti.Collation ?? Collation); break;
            }
        }

        public static void WriteValue(TdsWriter w, TypeInfo ti, object v)
        {
            if (v is DBNull) v = null;
            switch (ti.Type)
            {
                case IntN:
                    if (v == null) { w.Byte(0); return; }
                    w.Byte((byte)ti.Length);
                    long l = ToLong(v);
                    if (ti.Length == 1) w.Byte((byte)l); else if (ti.Length == 2) w.UShort((ushort)l); else if (ti.Length == 4) w.Int((int)l); else w.Long(l);
                    return;
                case BitN:
                    if (v == null) { w.Byte(0); return; }
                    w.Byte(1); w.Byte(ToLong(v) != 0 ? (byte)1 : (byte)0);
                    return;
                case FltN:
                    if (v == null) { w.Byte(0); return; }
                    w.Byte((byte)ti.Length);
                    if (ti.Length == 4) w.Float((float)ToDouble(v)); else w.Double(ToDouble(v));
                    return;
                case MoneyN:
                    if (v == null) { w.Byte(0); return; }
                    long m = (long)Math.Round(ToDecimal(v) * 10000m);
                    w.Byte((byte)ti.Length);
                    if (ti.Length == 4) w.Int((int)m); else { w.Int((int)(m >> 32)); w.UInt((uint)m); }
                    return;
                case DateTimN:
                    if (v == null) { w.Byte(0); return; }
                    var dt = ToDateTime(v);
                    w.Byte((byte)ti.Length);
                    if (ti.Length == 4) { w.UShort((ushort)(dt.Date - Base1900).Days); w.UShort((ushort)dt.TimeOfDay.TotalMinutes); return; }
                    int days = (int)Math.Floor((dt - Base1900).TotalDays);
                    long t300 = (long)Math.Round((dt - Base1900.AddDays(days)).Ticks * 300.0 / 10_000_000);
                    if (t300 >= 300L * 86400) { days++; t300 = 0; }
                    w.Int(days); w.UInt((uint)t300);
                    return;
                case DecimalN: case NumericN:
                    if (v == null) { w.Byte(0); return; }
                    decimal d = Math.Round(ToDecimal(v), Math.Min((int)ti.Scale, 28), MidpointRounding.AwayFromZero);
                    int[] bits = decimal.GetBits(d);
                    var mantissa = new BigInteger((uint)bits[0]) | (new BigInteger((uint)bits[1]) << 32) | (new BigInteger((uint)bits[2]) << 64);
                    int e = (bits[3] >> 16) & 0xFF;
                    var scaled = e <= ti.Scale ? mantissa * BigInteger.Pow(10, ti.Scale - e) : mantissa / BigInteger.Pow(10, e - ti.Scale);
                    w.Byte((byte)ti.Length);
                    w.Byte(d < 0 ? (byte)0 : (byte)1);
                    var mag = scaled.ToByteArray(isUnsigned: true);
                    for (int i = 0; i < ti.Length - 1; i++) w.Byte(i < mag.Length ? mag[i] : (byte)0);
                    return;
                case Guid:
                    if (v == null) { w.Byte(0); return; }
                    w.Byte(16); w.Bytes(ToGuid(v).ToByteArray());
                    return;
                case DateN:
                    if (v == null) { w.Byte(0); return; }
                    w.Byte(3); w.UIntN((ulong)(ToDateTime(v).Date - System.DateTime.MinValue).Days, 3);
                    return;
                case TimeN: case DateTime2N: case DateTimeOffsetN:
                    {
                        if (v == null) { w.Byte(0); return; }
                        var x = ToDateTime(v);
                        int timeLength = TimeLength(ti.Scale);
                        long units = x.TimeOfDay.Ticks;
                        for (int i = ti.Scale; i < 7; i++) units /= 10;
                        w.Byte((byte)(timeLength + (ti.Type == TimeN ? 0 : 3) + (ti.Type == DateTimeOffsetN ? 2 : 0)));
                        w.UIntN((ulong)units, timeLength);
                        if (ti.Type != TimeN) w.UIntN((ulong)(x.Date - System.DateTime.MinValue).Days, 3);
                        // The offset is always written as zero, whereas SQL Server sends the
                        // offset stored with the value.
                        if (ti.Type == DateTimeOffsetN) w.UShort(0);
                        return;
                    }
            }
            byte[] bytes = v == null ? null : ti.Type switch
            {
                BigVarBin or BigBinary => ToBytes(v),
                BigVarChar or BigChar => Ansi.GetBytes(ToText(v)),
                _ => Encoding.Unicode.GetBytes(ToText(v))
            };
            if (ti.IsPlp)
            {
                if (bytes == null) { w.ULong(ulong.MaxValue); return; }
                w.ULong((ulong)bytes.Length);
                if (bytes.Length > 0) { w.Int(bytes.Length); w.Bytes(bytes); }
                w.Int(0);
                return;
            }
            if (bytes == null) { w.UShort(0xFFFF); return; }
            if (bytes.Length > ti.Length) Array.Resize(ref bytes, ti.Length);
            w.UShort((ushort)bytes.Length); w.Bytes(bytes);
        }

        // ---------------- value conversions ----------------

        public static long ToLong(object v) => v switch
        {
            bool b => b ? 1 : 0,
            string s => s.Trim().ToLowerInvariant() switch { "true" => 1, "false" => 0, var t => (long)decimal.Parse(t, CultureInfo.InvariantCulture) },
            double or float or decimal => (long)Math.Round(Convert.ToDecimal(v, CultureInfo.InvariantCulture)),
            _ => Convert.ToInt64(v, CultureInfo.InvariantCulture)
        };

        public static double ToDouble(object v) => v is bool b ? (b ? 1 : 0) : Convert.ToDouble(v, CultureInfo.InvariantCulture);

        public static decimal ToDecimal(object v) => v switch
        {
            bool b => b ? 1 : 0,
            double x => (decimal)x,
            float x => (decimal)x,
            _ => Convert.ToDecimal(v, CultureInfo.InvariantCulture)
        };

        public static System.DateTime ToDateTime(object v) => v switch
        {
            System.DateTime d => d,
            string s => System.DateTime.Parse(s, CultureInfo.InvariantCulture),
            _ => Convert.ToDateTime(v, CultureInfo.InvariantCulture)
        };

        public static System.Guid ToGuid(object v) => v switch
        {
            System.Guid g => g,
            byte[] b => new System.Guid(b),
            _ => System.Guid.Parse(Convert.ToString(v, CultureInfo.InvariantCulture))
        };

        public static byte[] ToBytes(object v) => v switch
        {
            byte[] b => b,
            string s => Encoding.Unicode.GetBytes(s),
            System.Guid g => g.ToByteArray(),
            _ => Encoding.Unicode.GetBytes(ToText(v))
        };

        public static string ToText(object v) => v switch
        {
            string s => s,
            System.DateTime d => d.ToString(d.TimeOfDay == TimeSpan.Zero ? "yyyy-MM-dd" : "yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture),
            byte[] b => Encoding.Unicode.GetString(b),
            _ => Convert.ToString(v, CultureInfo.InvariantCulture)
        };

        /// <summary>Length in bytes a value takes as nvarchar or varbinary (to choose PLP for long ones).</summary>
        public static int WireLength(ColType type, object v) =>
            v == null || v is DBNull ? 0 : type == ColType.VarBinary || type == ColType.Image ? ToBytes(v).Length : ToText(v).Length * 2;

        /// <summary>Decimal places the values of a decimal column need (the declared scale at least).</summary>
        public static int ScaleOf(object v) =>
            v == null || v is DBNull ? 0 : Math.Min((decimal.GetBits(ToDecimal(v))[3] >> 16) & 0xFF, 10);
    }
}
