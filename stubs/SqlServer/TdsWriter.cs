// Part of the stand-in for Microsoft SQL Server (see Program.cs).
using System.Numerics;
using System.Text;

// Column types of a result set as they go out in COLMETADATA.
enum ColType { Bit, Int4, Int8, Flt4, Flt8, Decimal, DateTime, Guid, NVarChar, NVarCharMax, VarBinary, VarBinaryMax }

// Builds a TDS token stream (little-endian, strings in UCS-2).
sealed class TdsWriter
{
    /// <summary>
    /// Writes a TDS token stream into an in-memory buffer: Sized builds a token's body in a second
    /// writer so its length can precede it, and Done notes where the latest DONE starts so
    /// ClearMore can patch its status later.
    /// </summary>
    public const int DoneMore = 0x1, DoneError = 0x2, DoneCount = 0x10, DoneAttn = 0x20;
    // SQL_Latin1_General_CP1_CI_AS
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    static readonly DateTime Epoch1900 = new(1900, 1, 1);

    readonly MemoryStream ms = new();
    long lastDone = -1;

    public byte[] ToArray() => ms.ToArray();
    public void U8(int v) => ms.WriteByte((byte)v);
    public void U16(int v) { U8(v); U8(v >> 8); }
    public void I32(int v) { U16(v); U16(v >> 16); }
    public void I64(long v) { I32((int)v); I32((int)(v >> 32)); }
    public void Bytes(byte[] b) => ms.Write(b, 0, b.Length);
    public void BVarChar(string s) { U8(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }
    public void UsVarChar(string s) { U16(s.Length); Bytes(Encoding.Unicode.GetBytes(s)); }

    // A token whose body is preceded by its ushort length.
    void Sized(int token, Action<TdsWriter> body)
    {
        var w = new TdsWriter();
        body(w);
        var b = w.ToArray();
        U8(token);
        U16(b.Length);
        Bytes(b);
    }

    public void EnvChange(int type, string newValue, string oldValue) =>
        Sized(0xE3, w => { w.U8(type); w.BVarChar(newValue); w.BVarChar(oldValue); });

    public void EnvChange(int type, byte[] newValue, byte[] oldValue) =>
        Sized(0xE3, w => { w.U8(type); w.U8(newValue.Length); w.Bytes(newValue); w.U8(oldValue.Length); w.Bytes(oldValue); });

    public void LoginAck() => Sized(0xAD, w =>
    {
        w.U8(1);                              // SQL_TSQL
        w.Bytes(new byte[] { 0x74, 0, 0, 4 });  // TDS 7.4
        w.BVarChar("SQL Server stand-in");
        w.Bytes(new byte[] { 10, 50, 0x06, 0x40 });  // 10.50.1600
    });

    public void Error(int number, int severity, string message) => Sized(0xAA, w =>
    {
        // Unlike SQL Server, which sends each error's own state, server name and line number, this
        // stub always sends state 1, server name SQLEXPRESS and line number 1.
        w.I32(number);
        w.U8(1);
        w.U8(severity);
        w.UsVarChar(message.Length > 4000 ? message[..4000] : message);
        w.BVarChar("SQLEXPRESS");
        w.BVarChar("");
        w.I32(1);
    });

    public void Done(int token, int status, int curCmd, long count)
    {
        lastDone = ms.Position;
        U8(token);
        U16(status);
        U16(curCmd);
        I64(count);
    }

    public bool HasDone => lastDone >= 0;

    // The last DONE of a batch carries no DONE_MORE.
    public void ClearMore() => ms.GetBuffer()[lastDone + 1] &= unchecked((byte)~DoneMore);

    public void ReturnStatus(int value) { U8(0x79); I32(value); }

    public void Result(string[] names, ColType[] types, int[] scales, List<object[]> rows)
    {
        U8(0x81);
        U16(names.Length);
        for (int i = 0; i < names.Length; i++)
        {
            I32(0);     // user type
            // Every column is flagged nullable here whatever the column allows, whereas SQL Server
            // sets these flags per column.
            U16(0x1);   // nullable
            switch (types[i])
            {
                case ColType.Bit: U8(0x68); U8(1); break;
                case ColType.Int4: U8(0x26); U8(4); break;
                case ColType.Int8: U8(0x26); U8(8); break;
                case ColType.Flt4: U8(0x6D); U8(4); break;
                case ColType.Flt8: U8(0x6D); U8(8); break;
                // Decimal columns always go out with precision 38 here, where SQL Server sends the
                // column's declared precision.
                case ColType.Decimal: U8(0x6A); U8(17); U8(38); U8(scales[i]); break;
                case ColType.DateTime: U8(0x6F); U8(8); break;
                case ColType.Guid: U8(0x24); U8(16); break;
                case ColType.NVarChar: U8(0xE7); U16(8000); Bytes(Collation); break;
                case ColType.NVarCharMax: U8(0xE7); U16(0xFFFF); Bytes(Collation); break;
                case ColType.VarBinary: U8(0xA5); U16(8000); break;
                case ColType.VarBinaryMax: U8(0xA5); U16(0xFFFF); break;
            }
            BVarChar(names[i]);
        }
        foreach (var row in rows)
        {
            U8(0xD1);
            for (int i = 0; i < row.Length; i++) Value(types[i], scales[i], row[i]);
        }
    }

    void Value(ColType t, int scale, object v)
    {
        if (v == null)
        {
            if (t is ColType.NVarChar or ColType.VarBinary) U16(0xFFFF);
            else if (t is ColType.NVarCharMax or ColType.VarBinaryMax) I64(-1);
            else U8(0);
            return;
        }
        switch (t)
        {
            case ColType.Bit: U8(1); U8(Convert.ToInt64(v) != 0 ? 1 : 0); break;
            case ColType.Int4: U8(4); I32(Convert.ToInt32(v)); break;
            case ColType.Int8: U8(8); I64(Convert.ToInt64(v)); break;
            case ColType.Flt4: U8(4); Bytes(BitConverter.GetBytes(Convert.ToSingle(v))); break;
            case ColType.Flt8: U8(8); Bytes(BitConverter.GetBytes(Convert.ToDouble(v))); break;
            case ColType.Decimal: U8(17); Decimal((decimal)v, scale); break;
            case ColType.Guid: U8(16); Bytes(((Guid)v).ToByteArray()); break;
            case ColType.DateTime:
                var (days, ticks) = DateTimeParts((DateTime)v);
                U8(8); I32(days); I32((int)ticks);
                break;
            case ColType.NVarChar or ColType.VarBinary:
                var b = v as byte[] ?? Encoding.Unicode.GetBytes((string)v);
                U16(b.Length); Bytes(b);
                break;
            default:
                var p = v as byte[] ?? Encoding.Unicode.GetBytes((string)v);
                I64(p.Length);
                if (p.Length > 0) { I32(p.Length); Bytes(p); }
                I32(0);
                break;
        }
    }

    // sign byte, then the unsigned value scaled to 'scale' digits in 16 little-endian bytes
    void Decimal(decimal d, int scale)
    {
        var bits = decimal.GetBits(d);
        var m = (BigInteger)(uint)bits[0] | (BigInteger)(uint)bits[1] << 32 | (BigInteger)(uint)bits[2] << 64;
        int s = (bits[3] >> 16) & 0xFF;
        m = scale >= s ? m * BigInteger.Pow(10, scale - s) : m / BigInteger.Pow(10, s - scale);
        U8(bits[3] < 0 ? 0 : 1);
        var mb = m.ToByteArray(isUnsigned: true);
        var buf = new byte[16];
        Array.Copy(mb, buf, Math.Min(16, mb.Length));
        Bytes(buf);
    }

    // datetime: days since 1900-01-01 and three-hundredths of a second since midnight
    public static (int, uint) DateTimeParts(DateTime v)
    {
        var day = v.Date;
        long t = (long)Math.Round((v - day).Ticks * 3 / 100000.0);
        if (t >= 25920000) { day = day.AddDays(1); t = 0; }
        return ((day - Epoch1900).Days, (uint)t);
    }

    public static DateTime FromDateTimeParts(int days, uint ticks) =>
        Epoch1900.AddDays(days).AddTicks(ticks * 100000L / 3);
}
