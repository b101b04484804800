// Stand-in for SQL Server used for running and testing the program: little-endian readers and
// writers of TDS message bodies (the payload of the packets, headers already stripped).
using System.Buffers.Binary;
using System.Text;

namespace SqlServerStandIn.Tds
{
    /// <summary>Reads a whole client message.</summary>
    internal sealed class TdsReader
    {
        private readonly byte[] mvarData;
        public int Pos;

        public TdsReader(byte[] data) { mvarData = data; }

        public bool End => Pos >= mvarData.Length;
        public int Length => mvarData.Length;
        public byte Peek() => mvarData[Pos];
        public byte Byte() => mvarData[Pos++];
        public ushort UShort() { var v = BinaryPrimitives.ReadUInt16LittleEndian(mvarData.AsSpan(Pos)); Pos += 2; return v; }
        public short Short() => (short)UShort();
        public uint UInt() { var v = BinaryPrimitives.ReadUInt32LittleEndian(mvarData.AsSpan(Pos)); Pos += 4; return v; }
        public int Int() => (int)UInt();
        public ulong ULong() { var v = BinaryPrimitives.ReadUInt64LittleEndian(mvarData.AsSpan(Pos)); Pos += 8; return v; }
        public long Long() => (long)ULong();
        public float Float() => BitConverter.Int32BitsToSingle(Int());
        public double Double() => BitConverter.Int64BitsToDouble(Long());
        public byte[] Bytes(int n) { var v = mvarData.AsSpan(Pos, n).ToArray(); Pos += n; return v; }
        public string Unicode(int chars) { var v = Encoding.Unicode.GetString(mvarData, Pos, chars * 2); Pos += chars * 2; return v; }
        public string BVarChar() => Unicode(Byte());
        public string UsVarChar() => Unicode(UShort());

        /// <summary>Unsigned little-endian integer of n bytes (dates and times).</summary>
        public ulong UIntN(int n) { ulong v = 0; for (int i = 0; i < n; i++) v |= (ulong)Byte() << (8 * i); return v; }

        /// <summary>ALL_HEADERS: returns the transaction descriptor if one is sent.</summary>
        public long SkipAllHeaders()
        {
            long descriptor = 0;
            int start = Pos;
            int total = Int();
            if (total < 4 || start + total > mvarData.Length) { Pos = start; return 0; }
            while (Pos < start + total)
            {
                int at = Pos;
                int len = Int();
                ushort type = UShort();
                if (type == 2) descriptor = Long();
                if (len < 6) break;
                Pos = at + len;
            }
            Pos = start + total;
            return descriptor;
        }
    }

    /// <summary>Builds a server message; TdsConnection cuts it into packets.</summary>
    internal sealed class TdsWriter
    {
        public readonly MemoryStream Ms = new();

        public void Byte(byte v) => Ms.WriteByte(v);
        public void Bytes(byte[] v) => Ms.Write(v, 0, v.Length);
        public void UShort(ushort v) { Span<byte> s = stackalloc byte[2]; BinaryPrimitives.WriteUInt16LittleEndian(s, v); Ms.Write(s); }
        public void UInt(uint v) { Span<byte> s = stackalloc byte[4]; BinaryPrimitives.WriteUInt32LittleEndian(s, v); Ms.Write(s); }
        public void Int(int v) => UInt((uint)v);
        public void ULong(ulong v) { Span<byte> s = stackalloc byte[8]; BinaryPrimitives.WriteUInt64LittleEndian(s, v); Ms.Write(s); }
        public void Long(long v) => ULong((ulong)v);
        public void Float(float v) => Int(BitConverter.SingleToInt32Bits(v));
        public void Double(double v) => Long(BitConverter.DoubleToInt64Bits(v));
        public void UIntN(ulong v, int n) { for (int i = 0; i < n; i++) Byte((byte)(v >> (8 * i))); }
        public void Unicode(string s) => Bytes(Encoding.Unicode.GetBytes(s ?? ""));
        public void BVarChar(string s) { s ??= ""; Byte((byte)s.Length); Unicode(s); }
        public void UsVarChar(string s) { s ??= ""; UShort((ushort)s.Length); Unicode(s); }

        // ---- tokens ----

        public const ushort DoneFinal = 0x00, DoneMore = 0x01, DoneError = 0x02, DoneInXact = 0x04, DoneCount = 0x10, DoneAttn = 0x20;
        public const byte TokDone = 0xFD, TokDoneProc = 0xFE, TokDoneInProc = 0xFF;

        public void Done(byte token, ushort status, ushort curCmd, long count)
        {
            Byte(token); UShort(status); UShort(curCmd); Long(count);
        }

        public void Message(bool error, int number, byte severity, string text, string proc = "")
        {
            var body = new TdsWriter();
            // State, server name and line number are fixed (1, STANDIN, 1), whereas SQL Server
            // sends the message's own state, its server name and the line of the statement that
            // raised it.
            body.Int(number); body.Byte(1); body.Byte(severity);
            body.UsVarChar(text); body.BVarChar("STANDIN"); body.BVarChar(proc); body.Int(1);
            Byte(error ? (byte)0xAA : (byte)0xAB);
            UShort((ushort)body.Ms.Length);
            Bytes(body.Ms.ToArray());
        }

        public void EnvChange(byte type, string newValue, string oldValue)
        {
            Byte(0xE3);
            UShort((ushort)(3 + 2 * (newValue.Length + oldValue.Length)));
            Byte(type); BVarChar(newValue); BVarChar(oldValue);
        }

        public void EnvChange(byte type, byte[] newValue, byte[] oldValue)
        {
            Byte(0xE3);
            UShort((ushort)(3 + newValue.Length + oldValue.Length));
            Byte(type);
            Byte((byte)newValue.Length); Bytes(newValue);
            Byte((byte)oldValue.Length); Bytes(oldValue);
        }

        public void LoginAck(uint tdsVersion, string progName)
        {
            Byte(0xAD);
            UShort((ushort)(1 + 4 + 1 + 2 * progName.Length + 4));
            Byte(1);
            // the TDS version goes high byte first here
            Byte((byte)(tdsVersion >> 24)); Byte((byte)(tdsVersion >> 16)); Byte((byte)(tdsVersion >> 8)); Byte((byte)tdsVersion);
            BVarChar(progName);
            // The server version bytes are fixed here, whereas SQL Server reports its actual
            // version and build.
            Byte(15); Byte(0); Byte(0x07); Byte(0xD0);
        }

        public void ReturnStatus(int value) { Byte(0x79); Int(value); }
    }
}
