// Stand-in for SQL Server: the TDS 7.4 wire format (packets, tokens, typed values) as far as SqlClient needs it.
using System.Buffers.Binary;
using System.Globalization;
using System.Numerics;
using System.Text;

namespace SqlServer;

enum TdsKind { Int, Bit, Decimal, Float, DateTime, DateTime2, Date, Time, NVarChar, VarBinary, Guid }

/// <summary>A column or value type as SQL Server describes it (Len: bytes of INTN/FLTN, characters/bytes of strings, -1 = max).</summary>
record struct SqlType(TdsKind Kind, int Len = 0, byte Prec = 0, byte Scale = 0)
{
    public bool IsString => Kind == TdsKind.NVarChar;
    public bool IsInteger => Kind == TdsKind.Int || Kind == TdsKind.Bit;
    public static readonly SqlType Int = new(TdsKind.Int, 4), BigInt = new(TdsKind.Int, 8), Bit = new(TdsKind.Bit, 1), NVarMax = new(TdsKind.NVarChar, -1);

    public object Convert(object v)
    {
        if (v == null || v is DBNull) return null;
        switch (Kind)
        {
            case TdsKind.Int: return Len switch { 1 => System.Convert.ToByte(v), 2 => System.Convert.ToInt16(v), 4 => System.Convert.ToInt32(v), _ => (object)System.Convert.ToInt64(v) };
            case TdsKind.Bit: return v is string s ? s != "0" && s.Length > 0 : System.Convert.ToBoolean(v);
            case TdsKind.Decimal: return System.Convert.ToDecimal(v, CultureInfo.InvariantCulture);
            case TdsKind.Float: return System.Convert.ToDouble(v, CultureInfo.InvariantCulture);
            case TdsKind.DateTime: case TdsKind.DateTime2: case TdsKind.Date: return v is DateTime ? v : DateTime.Parse(v.ToString(), CultureInfo.InvariantCulture);
            case TdsKind.Time: return v is TimeSpan ? v : TimeSpan.Parse(v.ToString(), CultureInfo.InvariantCulture);
            case TdsKind.Guid: return v is Guid ? v : v is byte[] b && b.Length == 16 ? new Guid(b) : Guid.Parse(v.ToString());
            case TdsKind.VarBinary: return v is byte[] ? v : v is Guid g ? g.ToByteArray() : Encoding.UTF8.GetBytes(System.Convert.ToString(v, CultureInfo.InvariantCulture));
            default:
                return v switch
                {
                    string str => str, DateTime d => d.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture),
                    bool bo => bo ? "1" : "0", byte[] by => Encoding.UTF8.GetString(by), _ => System.Convert.ToString(v, CultureInfo.InvariantCulture)
                };
        }
    }
}

record Column(string Name, SqlType Type);

/// <summary>Builds a server message and sends it as TDS packets.</summary>
class TdsWriter
{
    readonly MemoryStream ms = new();
    public void B(byte v) => ms.WriteByte(v);
    public void U16(int v) { B((byte)v); B((byte)(v >> 8)); }
    public void I32(int v) { Span<byte> s = stackalloc byte[4]; BinaryPrimitives.WriteInt32LittleEndian(s, v); ms.Write(s); }
    public void I64(long v) { Span<byte> s = stackalloc byte[8]; BinaryPrimitives.WriteInt64LittleEndian(s, v); ms.Write(s); }
    public void Bytes(ReadOnlySpan<byte> b) => ms.Write(b);
    public void Str(string s) => Bytes(Encoding.Unicode.GetBytes(s));
    public void BVarChar(string s) { B((byte)s.Length); Str(s); }
    public void UsVarChar(string s) { U16(s.Length); Str(s); }
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    public int Length => (int)ms.Length;

    public void Send(Stream s, int packetSize, byte type = 4)
    {
        var data = ms.GetBuffer();
        int len = (int)ms.Length, pos = 0, id = 1, chunk = packetSize - 8;
        var pkt = new byte[packetSize];
        do
        {
            int n = Math.Min(chunk, len - pos);
            pkt[0] = type; pkt[1] = (byte)(pos + n >= len ? 1 : 0);
            BinaryPrimitives.WriteUInt16BigEndian(pkt.AsSpan(2), (ushort)(n + 8));
            // The SPID bytes 4–5 are always 0 in this stub, while SQL Server writes the session's
            // SPID there in the packets it sends.
            pkt[4] = pkt[5] = 0; pkt[6] = (byte)id++; pkt[7] = 0;
            Array.Copy(data, pos, pkt, 8, n);
            s.Write(pkt, 0, n + 8);
            pos += n;
        } while (pos < len);
        s.Flush();
        ms.SetLength(0);
    }

    public void EnvChange(byte type, string newValue, string oldValue)
    {
        B(0xE3); U16(3 + 2 * (newValue.Length + oldValue.Length)); B(type); BVarChar(newValue); BVarChar(oldValue);
    }

    public void EnvChangeBytes(byte type, byte[] newValue, byte[] oldValue)
    {
        B(0xE3); U16(3 + newValue.Length + oldValue.Length); B(type);
        B((byte)newValue.Length); Bytes(newValue); B((byte)oldValue.Length); Bytes(oldValue);
    }

    public void Done(byte token, int status, int curCmd, long count) { B(token); U16(status); U16(curCmd); I64(count); }

    public void Error(int number, byte cls, string message, int line = 1)
    {
        B(0xAA); U16(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 2 * "SqlServer".Length + 1 + 4);
        // In this stub the state is always 1, ServerName is always "SqlServer" and ProcName is
        // empty. SQL Server sends the error's own state, its instance name and the procedure the
        // error came from.
        I32(number); B(1); B(cls); UsVarChar(message); BVarChar("SqlServer"); BVarChar(""); I32(line);
    }

    public void ColMetadata(IReadOnlyList<Column> cols)
    {
        B(0x81); U16(cols.Count);
        foreach (var c in cols)
        {
            // Every column goes out with UserType 0 and flags that mark only nullability, so each
            // column reads as nullable. SQL Server sets these flags per column (nullable or not,
            // identity, updatable and so on).
            I32(0); U16(1);
            var t = c.Type;
            switch (t.Kind)
            {
                case TdsKind.Int: B(0x26); B((byte)t.Len); break;
                case TdsKind.Bit: B(0x68); B(1); break;
                // Decimal columns always declare 17 bytes here, and Value writes 17 too. SQL
                // Server sends 5, 9, 13 or 17 bytes, depending on precision.
                case TdsKind.Decimal: B(0x6A); B(17); B(t.Prec); B(t.Scale); break;
                case TdsKind.Float: B(0x6D); B((byte)t.Len); break;
                case TdsKind.DateTime: B(0x6F); B(8); break;
                // Time and datetime2 always declare scale 7 in this stub, where SQL Server sends
                // the scale the column was declared with.
                case TdsKind.DateTime2: B(0x2A); B(7); break;
                case TdsKind.Date: B(0x28); break;
                case TdsKind.Time: B(0x29); B(7); break;
                case TdsKind.Guid: B(0x24); B(16); break;
                // Every string column gets the same fixed collation, not the column's own
                // collation as SQL Server sends.
                case TdsKind.NVarChar: B(0xE7); U16(t.Len < 0 ? 0xFFFF : t.Len * 2); Bytes(Collation); break;
                case TdsKind.VarBinary: B(0xA5); U16(t.Len < 0 ? 0xFFFF : t.Len); break;
            }
            BVarChar(c.Name);
        }
    }

    static readonly DateTime Epoch1900 = new(1900, 1, 1);

    public void Value(SqlType t, object v)
    {
        bool isNull = v == null;
        switch (t.Kind)
        {
            case TdsKind.Int:
                if (isNull) { B(0); break; }
                B((byte)t.Len);
                if (t.Len == 1) B((byte)v); else if (t.Len == 2) U16((short)v); else if (t.Len == 4) I32((int)v); else I64((long)v);
                break;
            case TdsKind.Bit: if (isNull) B(0); else { B(1); B((bool)v ? (byte)1 : (byte)0); } break;
            case TdsKind.Float:
                if (isNull) { B(0); break; }
                B((byte)t.Len);
                if (t.Len == 4) I32(BitConverter.SingleToInt32Bits((float)(double)v)); else I64(BitConverter.DoubleToInt64Bits((double)v));
                break;
            case TdsKind.Decimal:
                {
                    if (isNull) { B(0); break; }
                    var d = Math.Round((decimal)v, Math.Min((int)t.Scale, 28));
                    int[] bits = decimal.GetBits(d);
                    var m = new BigInteger((uint)bits[0]) | new BigInteger((uint)bits[1]) << 32 | new BigInteger((uint)bits[2]) << 64;
                    int sc = (bits[3] >> 16) & 0xFF;
                    m *= BigInteger.Pow(10, t.Scale - sc);
                    B(17); B(d < 0 ? (byte)0 : (byte)1);
                    var mb = new byte[16]; m.TryWriteBytes(mb, out _, isUnsigned: true); Bytes(mb);
                    break;
                }
            case TdsKind.DateTime:
                {
                    if (isNull) { B(0); break; }
                    var dt = (DateTime)v;
                    int days = (dt.Date - Epoch1900).Days;
                    long ticks = (long)Math.Round(dt.TimeOfDay.Ticks / 10000.0 * 0.3, MidpointRounding.AwayFromZero);
                    if (ticks >= 25920000) { days++; ticks = 0; }
                    B(8); I32(days); I32((int)ticks);
                    break;
                }
            case TdsKind.DateTime2:
                if (isNull) { B(0); break; }
                B(8); Time5(((DateTime)v).TimeOfDay.Ticks); Date3((DateTime)v);
                break;
            case TdsKind.Date: if (isNull) B(0); else { B(3); Date3((DateTime)v); } break;
            case TdsKind.Time: if (isNull) B(0); else { B(5); Time5(((TimeSpan)v).Ticks); } break;
            case TdsKind.Guid: if (isNull) B(0); else { B(16); Bytes(((Guid)v).ToByteArray()); } break;
            case TdsKind.NVarChar: Var(t.Len < 0, isNull ? null : Encoding.Unicode.GetBytes((string)v)); break;
            case TdsKind.VarBinary: Var(t.Len < 0, (byte[])v); break;
        }
    }

    void Time5(long ticks) { I32((int)ticks); B((byte)(ticks >> 32)); }
    void Date3(DateTime d) { int days = (int)(d.Date.Ticks / TimeSpan.TicksPerDay); B((byte)days); B((byte)(days >> 8)); B((byte)(days >> 16)); }

    void Var(bool plp, byte[] data)
    {
        if (!plp) { if (data == null) U16(0xFFFF); else { U16(data.Length); Bytes(data); } return; }
        if (data == null) { I64(-1); return; }
        I64(data.Length);
        if (data.Length > 0) { I32(data.Length); Bytes(data); }
        I32(0);
    }
}

/// <summary>Reads a client message (several packets up to end of message) and the values in it.</summary>
class TdsReader
{
    public byte[] Data; public int Pos;
    public TdsReader(byte[] data, int pos = 0) { Data = data; Pos = pos; }

    public static (byte type, byte status, byte[] data)? ReadMessage(Stream s)
    {
        var ms = new MemoryStream(); var hdr = new byte[8]; byte type = 0, status = 0;
        do
        {
            if (!Fill(s, hdr)) return null;
            type = hdr[0]; status |= hdr[1];
            var body = new byte[BinaryPrimitives.ReadUInt16BigEndian(hdr.AsSpan(2)) - 8];
            if (!Fill(s, body)) return null;
            ms.Write(body);
        } while ((hdr[1] & 1) == 0);
        return (type, status, ms.ToArray());
    }

    static bool Fill(Stream s, byte[] buf)
    {
        for (int n = 0; n < buf.Length;) { int r = s.Read(buf, n, buf.Length - n); if (r <= 0) return false; n += r; }
        return true;
    }

    public byte B() => Data[Pos++];
    public int U16() { int v = BinaryPrimitives.ReadUInt16LittleEndian(Data.AsSpan(Pos)); Pos += 2; return v; }
    public int I32() { int v = BinaryPrimitives.ReadInt32LittleEndian(Data.AsSpan(Pos)); Pos += 4; return v; }
    public long I64() { long v = BinaryPrimitives.ReadInt64LittleEndian(Data.AsSpan(Pos)); Pos += 8; return v; }
    public byte[] Bytes(int n) { var b = Data.AsSpan(Pos, n).ToArray(); Pos += n; return b; }
    public string Str(int chars) { var s = Encoding.Unicode.GetString(Data, Pos, chars * 2); Pos += chars * 2; return s; }
    public string BVarChar() => Str(B());

    /// <summary>
    /// The ALL_HEADERS block is skipped unread, so a transaction descriptor in it has no effect
    /// here, unlike in SQL Server.
    /// </summary>
    public void SkipAllHeaders() { if (Data.Length - Pos >= 4) Pos += BinaryPrimitives.ReadInt32LittleEndian(Data.AsSpan(Pos)); }

    static readonly DateTime Epoch1900 = new(1900, 1, 1);

    /// <summary>Reads a TYPE_INFO and the value after it, as a CLR value (null for NULL) and its SQL Server type.</summary>
    public (object, SqlType) TypedValue()
    {
        byte t = B();
        switch (t)
        {
            case 0x1F: return (null, SqlType.Int);
            case 0x30: return (B(), new(TdsKind.Int, 1));
            case 0x34: return ((short)U16(), new(TdsKind.Int, 2));
            case 0x38: return (I32(), SqlType.Int);
            case 0x7F: return (I64(), SqlType.BigInt);
            case 0x32: return (B() != 0, SqlType.Bit);
            case 0x3B: return ((double)BitConverter.Int32BitsToSingle(I32()), new(TdsKind.Float, 4));
            case 0x3E: return (BitConverter.Int64BitsToDouble(I64()), new(TdsKind.Float, 8));
            case 0x3C: return (Money(8), new(TdsKind.Decimal, 0, 19, 4));
            case 0x7A: return (Money(4), new(TdsKind.Decimal, 0, 10, 4));
            case 0x3D: return (DateTimeValue(8), new(TdsKind.DateTime));
            case 0x3A: return (DateTimeValue(4), new(TdsKind.DateTime));
            case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
                {
                    B(); int n = B();
                    if (n == 0) return (null, t switch { 0x26 => SqlType.Int, 0x68 => SqlType.Bit, 0x6D => new(TdsKind.Float, 8), 0x6E => new(TdsKind.Decimal, 0, 19, 4), 0x6F => new(TdsKind.DateTime), _ => new(TdsKind.Guid) });
                    switch (t)
                    {
                        case 0x26: return n switch { 1 => (B(), new(TdsKind.Int, 1)), 2 => ((short)U16(), new(TdsKind.Int, 2)), 4 => (I32(), SqlType.Int), _ => (I64(), SqlType.BigInt) };
                        case 0x68: return (B() != 0, SqlType.Bit);
                        case 0x6D: return (n == 4 ? BitConverter.Int32BitsToSingle(I32()) : BitConverter.Int64BitsToDouble(I64()), new(TdsKind.Float, 8));
                        case 0x6E: return (Money(n), new(TdsKind.Decimal, 0, 19, 4));
                        case 0x6F: return (DateTimeValue(n), new(TdsKind.DateTime));
                        default: return (new Guid(Bytes(16)), new(TdsKind.Guid));
                    }
                }
            case 0x6A: case 0x6C:
                {
                    B(); byte prec = B(), scale = B(); int n = B();
                    var type = new SqlType(TdsKind.Decimal, 0, prec, scale);
                    if (n == 0) return (null, type);
                    bool pos = B() == 1;
                    var m = new BigInteger(Bytes(n - 1), isUnsigned: true);
                    var d = (decimal)m / (decimal)BigInteger.Pow(10, scale);
                    return (pos ? d : -d, type);
                }
            case 0x28: { int n = B(); return (n == 0 ? null : Date3(), new(TdsKind.Date)); }
            case 0x29: case 0x2A: case 0x2B:
                {
                    byte scale = B(); int n = B();
                    var type = new SqlType(t == 0x29 ? TdsKind.Time : TdsKind.DateTime2);
                    if (n == 0) return (null, type);
                    int tl = n - (t == 0x29 ? 0 : 3) - (t == 0x2B ? 2 : 0);
                    long units = 0; for (int i = 0; i < tl; i++) units |= (long)B() << (8 * i);
                    for (int i = scale; i < 7; i++) units *= 10;
                    if (t == 0x29) return (new TimeSpan(units), type);
                    var dt = Date3().AddTicks(units);
                    // The offset is added into the time and then lost, and the value comes back as
                    // datetime2. SQL Server keeps a datetimeoffset together with its offset.
                    if (t == 0x2B) dt = dt.AddMinutes((short)U16());
                    return (dt, type);
                }
            case 0xA7: case 0xAF: case 0xE7: case 0xEF: case 0xA5: case 0xAD:
                {
                    int max = U16();
                    bool uni = t == 0xE7 || t == 0xEF, bin = t == 0xA5 || t == 0xAD;
                    // The collation bytes are skipped and non-Unicode text is always decoded as
                    // Latin-1, where SQL Server decodes it with the collation's code page.
                    if (!bin) Pos += 5;
                    byte[] data;
                    if (max == 0xFFFF) data = Plp();
                    else { int n = U16(); data = n == 0xFFFF ? null : Bytes(n); }
                    var type = bin ? new SqlType(TdsKind.VarBinary, max == 0xFFFF ? -1 : max) : new SqlType(TdsKind.NVarChar, max == 0xFFFF ? -1 : uni ? max / 2 : max);
                    return (data == null || bin ? data : (uni ? Encoding.Unicode : Latin).GetString(data), type);
                }
            case 0x23: case 0x63: case 0x22:
                {
                    I32(); if (t != 0x22) Pos += 5;
                    int n = I32(); var data = n == -1 ? null : Bytes(n);
                    if (t == 0x22) return (data, new(TdsKind.VarBinary, -1));
                    return (data == null ? null : (t == 0x63 ? Encoding.Unicode : Latin).GetString(data), SqlType.NVarMax);
                }
            // Parameter types not listed here, such as xml, sql_variant or table-valued
            // parameters, throw in this stub. SQL Server accepts them.
            default: throw new NotSupportedException($"parameter type 0x{t:X2} is not supported");
        }
    }

    static readonly Encoding Latin = Encoding.Latin1;

    byte[] Plp()
    {
        long total = I64();
        if (total == -1) return null;
        var ms = new MemoryStream();
        for (int n; (n = I32()) != 0;) ms.Write(Bytes(n));
        return ms.ToArray();
    }

    decimal Money(int n) => n == 4 ? I32() / 10000m : (((long)I32() << 32) | (uint)I32()) / 10000m;

    DateTime DateTimeValue(int n)
    {
        if (n == 4) { int d = U16(), m = U16(); return Epoch1900.AddDays(d).AddMinutes(m); }
        int days = I32(); uint ticks = (uint)I32();
        return Epoch1900.AddDays(days).AddMilliseconds(Math.Round(ticks * 10 / 3.0));
    }

    DateTime Date3() { int d = B() | B() << 8 | B() << 16; return new DateTime(d * TimeSpan.TicksPerDay); }
}
