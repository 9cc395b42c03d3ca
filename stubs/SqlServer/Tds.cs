// SQL Server stand-in: the TDS 7.4 wire format (packets, tokens, data types) that Mono's
// System.Data.SqlClient speaks. Used by Session.cs; the bytes follow MS-TDS.
using System.Buffers.Binary;
using System.Net.Sockets;
using System.Numerics;
using System.Text;

namespace SqlServerStandIn;

/// <summary>Reads and writes whole TDS messages (one or more packets) on a socket.</summary>
sealed class TdsStream
{
    readonly NetworkStream _s;
    byte _packetId = 1;
    public int PacketSize = 4096;

    public TdsStream(NetworkStream s) { _s = s; }

    /// <summary>Returns the message type, the status of its first packet and the body, or null at end of stream.</summary>
    public (byte type, byte status, byte[] body)? Read()
    {
        var body = new MemoryStream();
        byte type = 0, status = 0; bool first = true;
        var hdr = new byte[8];
        while (true)
        {
            if (!ReadExact(hdr, 8)) return null;
            int len = BinaryPrimitives.ReadUInt16BigEndian(hdr.AsSpan(2));
            var chunk = new byte[len - 8];
            if (!ReadExact(chunk, chunk.Length)) return null;
            if (first) { type = hdr[0]; status = hdr[1]; first = false; }
            body.Write(chunk);
            if ((hdr[1] & 0x01) != 0) return (type, status, body.ToArray());
        }
    }

    bool ReadExact(byte[] buf, int n)
    {
        int got = 0;
        while (got < n)
        {
            int r = _s.Read(buf, got, n - got);
            if (r <= 0) return false;
            got += r;
        }
        return true;
    }

    public void Send(byte[] payload, byte type = 0x04)
    {
        int max = PacketSize - 8, pos = 0;
        do
        {
            int n = Math.Min(max, payload.Length - pos);
            var pk = new byte[n + 8];
            pk[0] = type;
            pk[1] = (byte)(pos + n >= payload.Length ? 0x01 : 0x00);
            BinaryPrimitives.WriteUInt16BigEndian(pk.AsSpan(2), (ushort)(n + 8));
            // The SPID field gets the same fixed value for every message and every session here,
            // whereas a real server writes the id of the session that the message belongs to.
            BinaryPrimitives.WriteUInt16BigEndian(pk.AsSpan(4), 0x0033);
            pk[6] = _packetId++;
            Buffer.BlockCopy(payload, pos, pk, 8, n);
            _s.Write(pk);
            pos += n;
        } while (pos < payload.Length);
    }
}

/// <summary>Little-endian reader over a message body.</summary>
sealed class TdsReader
{
    public readonly byte[] B;
    public int P;
    public TdsReader(byte[] b, int p = 0) { B = b; P = p; }
    public bool More => P < B.Length;
    public byte U8() => B[P++];
    public ushort U16() { var v = BinaryPrimitives.ReadUInt16LittleEndian(B.AsSpan(P)); P += 2; return v; }
    public uint U32() { var v = BinaryPrimitives.ReadUInt32LittleEndian(B.AsSpan(P)); P += 4; return v; }
    public ulong U64() { var v = BinaryPrimitives.ReadUInt64LittleEndian(B.AsSpan(P)); P += 8; return v; }
    public byte[] Bytes(int n) { var v = B.AsSpan(P, n).ToArray(); P += n; return v; }
    public string UStr(int chars) { var s = Encoding.Unicode.GetString(B, P, chars * 2); P += chars * 2; return s; }
    public string BVarChar() => UStr(U8());
    public string UsVarChar() => UStr(U16());

    /// <summary>Skips ALL_HEADERS (transaction descriptor etc.) at the start of SQLBatch/RPC/TM requests.</summary>
    public void SkipAllHeaders()
    {
        if (B.Length < 4) return;
        uint total = BinaryPrimitives.ReadUInt32LittleEndian(B.AsSpan(P));
        if (total >= 4 && total <= B.Length - P) P += (int)total;
    }
}

/// <summary>Builds a token stream (the body of a tabular-result message).</summary>
sealed class TokenWriter
{
    /// <summary>
    /// Every string type that is built here, rather than read from a request, carries this one
    /// collation, whereas a real server describes each column with that column's own collation.
    /// </summary>
    public static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 }; // SQL_Latin1_General_CP1_CI_AS
    public const ushort DoneFinal = 0, DoneMore = 0x1, DoneError = 0x2, DoneCount = 0x10, DoneAttn = 0x20;
    public const ushort CmdSelect = 0xC1, CmdInsert = 0xC3, CmdDelete = 0xC4, CmdUpdate = 0xC5, CmdExec = 0xE0;
    public readonly MemoryStream M = new();

    public int Length => (int)M.Length;
    public byte[] ToArray() => M.ToArray();
    public void U8(byte v) => M.WriteByte(v);
    public void U16(ushort v) { Span<byte> b = stackalloc byte[2]; BinaryPrimitives.WriteUInt16LittleEndian(b, v); M.Write(b); }
    public void U32(uint v) { Span<byte> b = stackalloc byte[4]; BinaryPrimitives.WriteUInt32LittleEndian(b, v); M.Write(b); }
    public void U64(ulong v) { Span<byte> b = stackalloc byte[8]; BinaryPrimitives.WriteUInt64LittleEndian(b, v); M.Write(b); }
    public void Raw(byte[] b) => M.Write(b);
    public void BVarChar(string s) { s ??= ""; if (s.Length > 255) s = s[..255]; U8((byte)s.Length); Raw(Encoding.Unicode.GetBytes(s)); }
    public void UsVarChar(string s) { s ??= ""; if (s.Length > 32000) s = s[..32000]; U16((ushort)s.Length); Raw(Encoding.Unicode.GetBytes(s)); }
    public void BVarByte(byte[] b) { U8((byte)b.Length); Raw(b); }

    /// <summary>Writes a token whose USHORT length follows the token byte.</summary>
    void Sized(byte token, Action<TokenWriter> body)
    {
        var t = new TokenWriter(); body(t);
        U8(token); U16((ushort)t.Length); Raw(t.ToArray());
    }

    public void EnvChange(byte type, string newV, string oldV) => Sized(0xE3, t => { t.U8(type); t.BVarChar(newV); t.BVarChar(oldV); });
    public void EnvChangeBytes(byte type, byte[] newV, byte[] oldV) => Sized(0xE3, t => { t.U8(type); t.BVarByte(newV); t.BVarByte(oldV); });

    public void LoginAck() => Sized(0xAD, t =>
    {
        // The interface byte, the version bytes and the program name are fixed here, whereas a
        // real server reports its own name and build in the login acknowledgement.
        t.U8(1); t.Raw(new byte[] { 0x74, 0x00, 0x00, 0x04 });
        t.BVarChar("Microsoft SQL Server"); t.Raw(new byte[] { 15, 0, 0x0F, 0xA0 });
    });

    public void Message(bool error, int number, string msg, byte cls, string server, string proc = "", int line = 1) =>
        Sized(error ? (byte)0xAA : (byte)0xAB, t =>
        {
            // The state byte is always 1 here, whereas a real server sends the state that belongs
            // to each error or informational message.
            t.U32((uint)number); t.U8(1); t.U8(cls); t.UsVarChar(msg); t.BVarChar(server); t.BVarChar(proc); t.U32((uint)line);
        });

    public void Done(byte token, ushort status, ushort curCmd, long count)
    {
        U8(token); U16(status); U16(curCmd); U64((ulong)Math.Max(0, count));
    }

    public void ReturnStatus(int v) { U8(0x79); U32((uint)v); }

    public void ColMetadata(IReadOnlyList<(string name, TdsType type)> cols)
    {
        U8(0x81); U16((ushort)cols.Count);
        foreach (var (name, type) in cols)
        {
            // UserType is always 0 and every column is flagged nullable whatever its data, whereas
            // a real server sends each column's actual user type and nullability.
            U32(0); U16(0x0001 | 0x0008); // nullable, updateable unknown
            type.WriteTypeInfo(this);
            BVarChar(name.Length > 128 ? name[..128] : name);
        }
    }

    public void Row(IReadOnlyList<TdsType> types, object[] values)
    {
        U8(0xD1);
        for (int i = 0; i < types.Count; i++) types[i].WriteValue(this, values[i]);
    }

    public void ReturnValue(int ordinal, string name, TdsType type, object value)
    {
        U8(0xAC); U16((ushort)ordinal); BVarChar(name); U8(0x01); U32(0); U16(0);
        type.WriteTypeInfo(this); type.WriteValue(this, value);
    }
}

/// <summary>A TDS data type (TYPE_INFO): how a column or parameter is described and its values encoded.</summary>
sealed class TdsType
{
    public byte Code;        // TDS type byte
    public int Length;       // max length in bytes (0xFFFF = MAX, sent as PLP)
    public byte Precision, Scale;
    public byte[] Collation = TokenWriter.Collation;

    public const byte INT1 = 0x30, BIT = 0x32, INT2 = 0x34, INT4 = 0x38, INT8 = 0x7F, FLT4 = 0x3B, FLT8 = 0x3E,
        DATETIM4 = 0x3A, DATETIME = 0x3D, MONEY = 0x3C, MONEY4 = 0x7A, GUID = 0x24, INTN = 0x26, BITN = 0x68,
        DECIMALN = 0x6A, NUMERICN = 0x6C, FLTN = 0x6D, MONEYN = 0x6E, DATETIMN = 0x6F, DATEN = 0x28, TIMEN = 0x29,
        DATETIME2N = 0x2A, DATETIMEOFFSETN = 0x2B, BIGVARBIN = 0xA5, BIGVARCHR = 0xA7, BIGBINARY = 0xAD,
        BIGCHAR = 0xAF, NVARCHAR = 0xE7, NCHAR = 0xEF, XML = 0xF1;

    public bool IsPlp => Length == 0xFFFF && Code is BIGVARBIN or BIGVARCHR or NVARCHAR or XML;
    public bool IsString => Code is BIGVARCHR or BIGCHAR or NVARCHAR or NCHAR or XML;

    public static TdsType Int(int len) => new() { Code = INTN, Length = len };
    public static TdsType Bit() => new() { Code = BITN, Length = 1 };
    public static TdsType Float(int len) => new() { Code = FLTN, Length = len };
    public static TdsType Decimal(int prec, int scale) => new() { Code = DECIMALN, Precision = (byte)prec, Scale = (byte)scale, Length = DecLen(prec) };
    public static TdsType DateTime2() => new() { Code = DATETIME2N, Scale = 7 };
    public static TdsType Date() => new() { Code = DATEN };
    public static TdsType Time() => new() { Code = TIMEN, Scale = 7 };
    public static TdsType Guid() => new() { Code = GUID, Length = 16 };
    public static TdsType NVarChar(long chars) => new() { Code = NVARCHAR, Length = chars <= 0 || chars > 4000 ? 0xFFFF : (int)chars * 2 };
    public static TdsType VarBinary(long bytes) => new() { Code = BIGVARBIN, Length = bytes <= 0 || bytes > 8000 ? 0xFFFF : (int)bytes };

    static int DecLen(int prec) => prec <= 9 ? 5 : prec <= 19 ? 9 : prec <= 28 ? 13 : 17;

    // ---------- reading (RPC parameters) ----------

    public static TdsType ReadTypeInfo(TdsReader r)
    {
        var t = new TdsType { Code = r.U8() };
        switch (t.Code)
        {
            case INT1: case BIT: t.Length = 1; break;
            case INT2: t.Length = 2; break;
            case INT4: case FLT4: case DATETIM4: case MONEY4: t.Length = 4; break;
            case INT8: case FLT8: case DATETIME: case MONEY: t.Length = 8; break;
            case GUID: case INTN: case BITN: case FLTN: case MONEYN: case DATETIMN: t.Length = r.U8(); break;
            case DECIMALN: case NUMERICN: t.Length = r.U8(); t.Precision = r.U8(); t.Scale = r.U8(); break;
            case DATEN: break;
            case TIMEN: case DATETIME2N: case DATETIMEOFFSETN: t.Scale = r.U8(); break;
            case BIGVARBIN: case BIGBINARY: t.Length = r.U16(); break;
            case BIGVARCHR: case BIGCHAR: case NVARCHAR: case NCHAR: t.Length = r.U16(); t.Collation = r.Bytes(5); break;
            // The schema collection names of typed XML are read and dropped, so a value is never
            // checked against its schema, unlike a real server, which validates typed XML
            // parameters.
            case XML: if (r.U8() != 0) { r.BVarChar(); r.BVarChar(); r.UsVarChar(); } t.Length = 0xFFFF; break;
            // Parameter types outside this list, such as sql_variant, text, ntext, image or
            // table-valued parameters, raise NotSupportedException here, while a real server
            // accepts them.
            default: throw new NotSupportedException($"parameter type 0x{t.Code:X2}");
        }
        return t;
    }

    public object ReadValue(TdsReader r)
    {
        byte[] raw;
        switch (Code)
        {
            case INT1: case BIT: case INT2: case INT4: case FLT4: case DATETIM4: case MONEY4: case INT8: case FLT8: case DATETIME: case MONEY:
                raw = r.Bytes(Length); break;
            case BIGVARBIN: case BIGBINARY: case BIGVARCHR: case BIGCHAR: case NVARCHAR: case NCHAR: case XML:
                if (Length == 0xFFFF) raw = ReadPlp(r);
                else { int n = r.U16(); raw = n == 0xFFFF ? null : r.Bytes(n); }
                break;
            default:
                { int n = r.U8(); raw = n == 0 ? null : r.Bytes(n); break; }
        }
        return raw == null ? null : Decode(raw);
    }

    static byte[] ReadPlp(TdsReader r)
    {
        ulong total = r.U64();
        if (total == ulong.MaxValue) return null;
        var m = new MemoryStream();
        while (true)
        {
            uint n = r.U32();
            if (n == 0) break;
            m.Write(r.Bytes((int)n));
        }
        return m.ToArray();
    }

    static readonly DateTime Epoch1900 = new(1900, 1, 1), Epoch1 = new(1, 1, 1);

    object Decode(byte[] b)
    {
        switch (Code)
        {
            case INT1: return b[0];
            case BIT: case BITN: return b[0] != 0;
            case INT2: return BinaryPrimitives.ReadInt16LittleEndian(b);
            case INT4: return BinaryPrimitives.ReadInt32LittleEndian(b);
            case INT8: return BinaryPrimitives.ReadInt64LittleEndian(b);
            case INTN:
                return b.Length switch
                {
                    1 => b[0],
                    2 => BinaryPrimitives.ReadInt16LittleEndian(b),
                    4 => BinaryPrimitives.ReadInt32LittleEndian(b),
                    _ => (object)BinaryPrimitives.ReadInt64LittleEndian(b),
                };
            case FLT4: return BitConverter.ToSingle(b);
            case FLT8: return BitConverter.ToDouble(b);
            case FLTN: return b.Length == 4 ? BitConverter.ToSingle(b) : BitConverter.ToDouble(b);
            case MONEY4: return BinaryPrimitives.ReadInt32LittleEndian(b) / 10000m;
            case MONEY: case MONEYN:
                if (b.Length == 4) return BinaryPrimitives.ReadInt32LittleEndian(b) / 10000m;
                return (((long)BinaryPrimitives.ReadInt32LittleEndian(b) << 32) | BinaryPrimitives.ReadUInt32LittleEndian(b.AsSpan(4))) / 10000m;
            case DATETIM4: case DATETIME: case DATETIMN:
                if (b.Length == 4)
                    return Epoch1900.AddDays(BinaryPrimitives.ReadUInt16LittleEndian(b)).AddMinutes(BinaryPrimitives.ReadUInt16LittleEndian(b.AsSpan(2)));
                return Epoch1900.AddDays(BinaryPrimitives.ReadInt32LittleEndian(b))
                    .AddTicks((long)Math.Round(BinaryPrimitives.ReadUInt32LittleEndian(b.AsSpan(4)) * (10_000_000.0 / 300)));
            case GUID: return new Guid(b);
            case DECIMALN: case NUMERICN:
                {
                    var mag = new BigInteger(b.AsSpan(1), isUnsigned: true);
                    var v = (decimal)mag / (decimal)BigInteger.Pow(10, Scale);
                    return b[0] == 1 ? v : -v;
                }
            case DATEN: return Epoch1.AddDays(Int24(b, 0));
            case TIMEN: return new TimeSpan(TimeTicks(b, b.Length));
            case DATETIME2N: return Epoch1.AddDays(Int24(b, b.Length - 3)).AddTicks(TimeTicks(b, b.Length - 3));
            case DATETIMEOFFSETN:
                {
                    int tl = b.Length - 5;
                    var utc = Epoch1.AddDays(Int24(b, tl)).AddTicks(TimeTicks(b, tl));
                    var off = TimeSpan.FromMinutes(BinaryPrimitives.ReadInt16LittleEndian(b.AsSpan(tl + 3)));
                    return new DateTimeOffset(utc + off, off);
                }
            case NVARCHAR: case NCHAR: case XML: return Encoding.Unicode.GetString(b);
            // Single-byte strings are always decoded as Latin1, and the collation that was read
            // with the type is ignored, whereas a real server uses the code page of that
            // collation.
            case BIGVARCHR: case BIGCHAR: return Encoding.Latin1.GetString(b);
            default: return b;
        }
    }

    static int Int24(byte[] b, int p) => b[p] | b[p + 1] << 8 | b[p + 2] << 16;

    long TimeTicks(byte[] b, int len)
    {
        ulong v = 0;
        for (int i = len - 1; i >= 0; i--) v = v << 8 | b[i];
        return (long)v * (long)Math.Pow(10, 7 - Scale);
    }

    // ---------- writing (columns and output parameters) ----------

    public void WriteTypeInfo(TokenWriter w)
    {
        w.U8(Code);
        switch (Code)
        {
            case GUID: case INTN: case BITN: case FLTN: case MONEYN: case DATETIMN: w.U8((byte)Length); break;
            case DECIMALN: case NUMERICN: w.U8((byte)Length); w.U8(Precision); w.U8(Scale); break;
            case DATEN: break;
            case TIMEN: case DATETIME2N: case DATETIMEOFFSETN: w.U8(Scale); break;
            case BIGVARBIN: case BIGBINARY: w.U16((ushort)Length); break;
            case BIGVARCHR: case BIGCHAR: case NVARCHAR: case NCHAR: w.U16((ushort)Length); w.Raw(Collation); break;
            case XML: w.U8(0); break;
            default: break; // fixed-length types carry no more
        }
    }

    /// <summary>The nullable form of a fixed-length type (a parameter sent as INT4 is returned as INTN).</summary>
    public TdsType Nullable() => Code switch
    {
        INT1 or INT2 or INT4 or INT8 => Int(Length),
        BIT => Bit(),
        FLT4 or FLT8 => Float(Length),
        DATETIME or DATETIM4 => new TdsType { Code = DATETIMN, Length = Length },
        MONEY or MONEY4 => new TdsType { Code = MONEYN, Length = Length },
        _ => this,
    };

    public void WriteValue(TokenWriter w, object v)
    {
        if (v is DBNull) v = null;
        switch (Code)
        {
            case INTN:
                if (v == null) { w.U8(0); return; }
                w.U8((byte)Length);
                long l = Convert.ToInt64(v is bool bb ? (bb ? 1 : 0) : v);
                if (Length == 1) w.U8((byte)l); else if (Length == 2) w.U16((ushort)(short)l); else if (Length == 4) w.U32((uint)(int)l); else w.U64((ulong)l);
                return;
            case BITN:
                if (v == null) { w.U8(0); return; }
                w.U8(1); w.U8((byte)(ToBool(v) ? 1 : 0)); return;
            case FLTN:
                if (v == null) { w.U8(0); return; }
                w.U8((byte)Length);
                if (Length == 4) w.Raw(BitConverter.GetBytes(Convert.ToSingle(v))); else w.Raw(BitConverter.GetBytes(Convert.ToDouble(v)));
                return;
            case MONEYN:
                if (v == null) { w.U8(0); return; }
                {
                    long m = (long)Math.Round(Convert.ToDecimal(v) * 10000m);
                    w.U8((byte)Length);
                    if (Length == 4) w.U32((uint)(int)m); else { w.U32((uint)(m >> 32)); w.U32((uint)m); }
                }
                return;
            case DECIMALN: case NUMERICN:
                if (v == null) { w.U8(0); return; }
                {
                    decimal d = Convert.ToDecimal(v);
                    var scaled = new BigInteger(Math.Round(Math.Abs(d) * Pow10(Scale)));
                    var mag = scaled.ToByteArray(isUnsigned: true);
                    w.U8((byte)Length); w.U8((byte)(d >= 0 ? 1 : 0));
                    var buf = new byte[Length - 1];
                    Array.Copy(mag, buf, Math.Min(mag.Length, buf.Length));
                    w.Raw(buf);
                }
                return;
            case DATETIMN:
                if (v == null) { w.U8(0); return; }
                {
                    var dt = ToDateTime(v);
                    w.U8((byte)Length);
                    if (Length == 4) { w.U16((ushort)(dt.Date - Epoch1900).Days); w.U16((ushort)dt.TimeOfDay.TotalMinutes); }
                    else { w.U32((uint)(dt.Date - Epoch1900).Days); w.U32((uint)Math.Round(dt.TimeOfDay.Ticks * 300.0 / 10_000_000)); }
                }
                return;
            case DATEN:
                if (v == null) { w.U8(0); return; }
                w.U8(3); W24(w, (ToDateTime(v).Date - Epoch1).Days); return;
            case TIMEN:
                if (v == null) { w.U8(0); return; }
                {
                    var ts = v is TimeSpan t ? t : ToDateTime(v).TimeOfDay;
                    if (ts < TimeSpan.Zero || ts >= TimeSpan.FromDays(1)) ts = new TimeSpan(ts.Ticks % TimeSpan.TicksPerDay + (ts.Ticks < 0 ? TimeSpan.TicksPerDay : 0));
                    int tl = TimeLen(); w.U8((byte)tl); WTime(w, ts.Ticks, tl);
                }
                return;
            case DATETIME2N:
                if (v == null) { w.U8(0); return; }
                {
                    var dt = ToDateTime(v); int tl = TimeLen();
                    w.U8((byte)(tl + 3)); WTime(w, dt.TimeOfDay.Ticks, tl); W24(w, (dt.Date - Epoch1).Days);
                }
                return;
            case DATETIMEOFFSETN:
                if (v == null) { w.U8(0); return; }
                {
                    var dto = v is DateTimeOffset o ? o : new DateTimeOffset(DateTime.SpecifyKind(ToDateTime(v), DateTimeKind.Utc));
                    var utc = dto.UtcDateTime; int tl = TimeLen();
                    w.U8((byte)(tl + 5)); WTime(w, utc.TimeOfDay.Ticks, tl); W24(w, (utc.Date - Epoch1).Days); w.U16((ushort)(short)dto.Offset.TotalMinutes);
                }
                return;
            case GUID:
                if (v == null) { w.U8(0); return; }
                w.U8(16); w.Raw((v is Guid g ? g : System.Guid.Parse(Convert.ToString(v))).ToByteArray()); return;
            case NVARCHAR: case NCHAR: case BIGVARCHR: case BIGCHAR: case XML: case BIGVARBIN: case BIGBINARY:
                {
                    byte[] data = v == null ? null : IsString ? EncodeString(v) : ToBytes(v);
                    if (IsPlp)
                    {
                        if (data == null) { w.U64(ulong.MaxValue); return; }
                        w.U64((ulong)data.Length);
                        if (data.Length > 0) { w.U32((uint)data.Length); w.Raw(data); }
                        w.U32(0);
                        return;
                    }
                    if (data == null) { w.U16(0xFFFF); return; }
                    if (data.Length > Length) data = data.AsSpan(0, Length).ToArray();
                    w.U16((ushort)data.Length); w.Raw(data);
                    return;
                }
            default:
                throw new NotSupportedException($"result type 0x{Code:X2}");
        }
    }

    int TimeLen() => Scale <= 2 ? 3 : Scale <= 4 ? 4 : 5;

    void WTime(TokenWriter w, long ticks, int len)
    {
        ulong units = (ulong)(ticks / (long)Math.Pow(10, 7 - Scale));
        for (int i = 0; i < len; i++) { w.U8((byte)units); units >>= 8; }
    }

    static void W24(TokenWriter w, int v) { w.U8((byte)v); w.U8((byte)(v >> 8)); w.U8((byte)(v >> 16)); }
    static decimal Pow10(int n) { decimal d = 1; for (int i = 0; i < n; i++) d *= 10; return d; }

    static bool ToBool(object v) => v switch
    {
        bool b => b,
        string s => s == "1" || s.Equals("true", StringComparison.OrdinalIgnoreCase),
        byte[] a => a.Any(x => x != 0),
        _ => Convert.ToDecimal(v) != 0,
    };

    static DateTime ToDateTime(object v) => v switch
    {
        DateTime d => d,
        DateTimeOffset o => o.DateTime,
        DateOnly d => d.ToDateTime(TimeOnly.MinValue),
        _ => DateTime.Parse(Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture), System.Globalization.CultureInfo.InvariantCulture),
    };

    byte[] EncodeString(object v)
    {
        string s = v switch
        {
            string x => x,
            byte[] b => Encoding.UTF8.GetString(b),
            bool b => b ? "1" : "0",
            DateTime d => d.ToString("yyyy-MM-dd HH:mm:ss.FFFFFFF", System.Globalization.CultureInfo.InvariantCulture).TrimEnd('.'),
            IFormattable f => f.ToString(null, System.Globalization.CultureInfo.InvariantCulture),
            _ => v.ToString(),
        };
        return Code is NVARCHAR or NCHAR or XML ? Encoding.Unicode.GetBytes(s) : Encoding.Latin1.GetBytes(s);
    }

    static byte[] ToBytes(object v) => v switch
    {
        byte[] b => b,
        string s => Encoding.UTF8.GetBytes(s),
        Guid g => g.ToByteArray(),
        _ => Encoding.UTF8.GetBytes(Convert.ToString(v, System.Globalization.CultureInfo.InvariantCulture)),
    };
}
