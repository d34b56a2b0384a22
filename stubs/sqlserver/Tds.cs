// Stands in for SQL Server's network layer: TDS 7.4 packets, the tokens Mono's System.Data.SqlClient
// reads (LOGINACK, ENVCHANGE, INFO/ERROR, COLMETADATA, ROW, DONE...) and the RPC parameters it sends.
using System.Numerics;
using System.Text;

// A result column as sent in COLMETADATA.
sealed class Col
{
    public string Name;
    public byte Type;          // TDS type: 0x26 INTN, 0x6D FLTN, 0x6A DECIMALN, 0x6F DATETIMN, 0x68 BITN, 0xE7 NVARCHAR, 0xEF NCHAR
    public int Len;            // INTN/FLTN bytes; NVARCHAR/NCHAR bytes, 0xFFFF = nvarchar(max)
    public byte Prec, Scale;   // DECIMALN
}

sealed class TdsStream
{
    readonly Stream s;
    public int PacketSize = 4096;
    public TdsStream(Stream s) { this.s = s; }

    // One client message (its packets up to end-of-message): type, status of the first packet, payload.
    public (byte Type, byte Status, byte[] Data)? Read()
    {
        var body = new MemoryStream();
        var h = new byte[8];
        byte type = 0, status = 0;
        for (bool first = true; ; first = false)
        {
            if (!Fill(h)) return null;
            var part = new byte[(h[2] << 8 | h[3]) - 8];
            if (!Fill(part)) return null;
            if (first) { type = h[0]; status = h[1]; }
            body.Write(part);
            if ((h[1] & 1) != 0) return (type, status, body.ToArray());
        }
    }

    bool Fill(byte[] b)
    {
        for (int n = 0, r; n < b.Length; n += r)
            if ((r = s.Read(b, n, b.Length - n)) <= 0) return false;
        return true;
    }

    public void Send(byte type, byte[] data)
    {
        int off = 0;
        byte id = 1;
        do
        {
            int n = Math.Min(PacketSize - 8, data.Length - off);
            var p = new byte[n + 8];
            p[0] = type;
            p[1] = (byte)(off + n >= data.Length ? 1 : 0);
            p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8);
            // The SPID (bytes 4 and 5) and the window byte stay zero, whereas SQL Server puts the
            // session's SPID in every packet header.
            p[6] = id++;
            Buffer.BlockCopy(data, off, p, 8, n);
            s.Write(p);
            off += n;
        } while (off < data.Length);
        s.Flush();
    }
}

// Builds a server response out of tokens.
sealed class TokenWriter
{
    public const ushort More = 1, Error = 2, Count = 0x10, Attn = 0x20;
    public const byte Done = 0xFD, DoneProc = 0xFE, DoneInProc = 0xFF;
    // Japanese_CI_AS, the collation of SQL Server Express JPN: LCID 0x0411 ignoring case, kana and width.
    public static readonly byte[] Collation = { 0x11, 0x04, 0xD0, 0x00, 0x00 };
    public static string ServerName = Environment.MachineName.ToUpperInvariant() + "\\SQLEXPRESS";

    readonly MemoryStream m = new MemoryStream();
    readonly BinaryWriter w;
    public TokenWriter() { w = new BinaryWriter(m, Encoding.Unicode); }
    public byte[] ToArray() => m.ToArray();

    void BVarChar(string s) { w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }
    void UsVarChar(string s) { w.Write((ushort)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }

    public void EnvChange(byte type, string now, string old)
    {
        w.Write((byte)0xE3);
        w.Write((ushort)(3 + 2 * (now.Length + old.Length)));
        w.Write(type); BVarChar(now); BVarChar(old);
    }

    // Collation (7) and transaction (8 begin, 9 commit, 10 rollback) changes carry bytes.
    public void EnvChange(byte type, byte[] now, byte[] old)
    {
        w.Write((byte)0xE3);
        w.Write((ushort)(3 + now.Length + old.Length));
        w.Write(type);
        w.Write((byte)now.Length); w.Write(now);
        w.Write((byte)old.Length); w.Write(old);
    }

    // INFO (class 10 or less) or ERROR token.
    public void Message(int number, byte state, byte cls, string text, int line)
    {
        w.Write(cls > 10 ? (byte)0xAA : (byte)0xAB);
        w.Write((ushort)(4 + 1 + 1 + 2 + 2 * text.Length + 1 + 2 * ServerName.Length + 1 + 4));
        w.Write(number); w.Write(state); w.Write(cls);
        UsVarChar(text); BVarChar(ServerName); BVarChar(""); w.Write(line);
    }

    public void LoginAck()
    {
        const string prog = "Microsoft SQL Server";
        w.Write((byte)0xAD);
        w.Write((ushort)(1 + 4 + 1 + 2 * prog.Length + 4));
        w.Write((byte)1);
        w.Write(new byte[] { 0x74, 0, 0, 4 });      // TDS 7.4
        BVarChar(prog);
        w.Write(new byte[] { 11, 0, 0x08, 0x34 });  // 11.0.2100
    }

    public int LastDone = -1;

    public void DoneToken(byte token, ushort status, ushort curCmd, long count)
    {
        w.Flush();
        LastDone = (int)m.Position;
        w.Write(token); w.Write(status); w.Write(curCmd); w.Write(count);
    }

    // The last statement's DONE ends the batch: no DONE_MORE.
    public void EndBatch()
    {
        w.Flush();
        m.GetBuffer()[LastDone + 1] &= 0xFE;
    }

    public void ReturnStatus(int value) { w.Write((byte)0x79); w.Write(value); }

    public void ColMetadata(List<Col> cols)
    {
        w.Write((byte)0x81);
        w.Write((ushort)cols.Count);
        foreach (var c in cols)
        {
            w.Write(0u);              // user type
            // Every column is marked nullable with user type 0, whereas SQL Server marks NOT NULL
            // columns as non-nullable.
            w.Write((ushort)1);       // nullable
            w.Write(c.Type);
            switch (c.Type)
            {
                case 0x26: case 0x6D: case 0x6F: case 0x68: w.Write((byte)c.Len); break;
                case 0x6A: w.Write((byte)17); w.Write(c.Prec); w.Write(c.Scale); break;
                default: w.Write((ushort)c.Len); w.Write(Collation); break;
            }
            BVarChar(c.Name);
        }
    }

    public void Row(List<Col> cols, object[] row)
    {
        w.Write((byte)0xD1);
        for (int i = 0; i < cols.Count; i++)
        {
            var c = cols[i];
            var v = row[i];
            if (v == null || v is DBNull)
            {
                if (c.Type == 0xE7 || c.Type == 0xEF)
                {
                    if (c.Len == 0xFFFF) w.Write(ulong.MaxValue); else w.Write((ushort)0xFFFF);
                }
                else w.Write((byte)0);
                continue;
            }
            switch (c.Type)
            {
                case 0x26:
                    w.Write((byte)c.Len);
                    long l = Convert.ToInt64(v);
                    if (c.Len == 2) w.Write((short)l); else if (c.Len == 4) w.Write((int)l); else w.Write(l);
                    break;
                case 0x68: w.Write((byte)1); w.Write((bool)v ? (byte)1 : (byte)0); break;
                case 0x6D:
                    w.Write((byte)c.Len);
                    if (c.Len == 4) w.Write(Convert.ToSingle(v)); else w.Write(Convert.ToDouble(v));
                    break;
                case 0x6A:
                    var d = (decimal)v;
                    var n = BigInteger.Abs(new BigInteger(decimal.Round(d * Pow10(c.Scale), 0)));
                    var bytes = new byte[16];
                    n.ToByteArray(true, false).CopyTo(bytes, 0);
                    w.Write((byte)17); w.Write(d < 0 ? (byte)0 : (byte)1); w.Write(bytes);
                    break;
                case 0x6F:
                    var t = v is DateOnly dt ? dt.ToDateTime(TimeOnly.MinValue) : (DateTime)v;
                    var ticks = (uint)Math.Round(t.TimeOfDay.TotalMilliseconds * 0.3);
                    w.Write((byte)8); w.Write((t.Date - new DateTime(1900, 1, 1)).Days); w.Write(ticks);
                    break;
                default:
                    var s = Encoding.Unicode.GetBytes(v.ToString());
                    if (c.Len == 0xFFFF)
                    {
                        w.Write((ulong)s.Length);
                        if (s.Length > 0) { w.Write(s.Length); w.Write(s); }
                        w.Write(0);
                    }
                    else { w.Write((ushort)s.Length); w.Write(s); }
                    break;
            }
        }
    }

    static decimal Pow10(int n) { decimal r = 1; while (n-- > 0) r *= 10; return r; }
}

// Reads the parts of client messages the stand-in needs.
static class TdsReader
{
    // SQL batch, RPC and transaction-manager requests start with ALL_HEADERS (TDS 7.2+).
    public static int SkipAllHeaders(byte[] d) =>
        d.Length >= 4 && BitConverter.ToInt32(d, 0) is int n && n >= 4 && n <= d.Length ? n : 0;

    public static string Login7Field(byte[] d, int at)
    {
        int off = BitConverter.ToUInt16(d, at), len = BitConverter.ToUInt16(d, at + 2);
        return Encoding.Unicode.GetString(d, off, len * 2);
    }

    // PRELOGIN answer: version, encryption not supported, instance ok, MARS off.
    public static byte[] PreLoginResponse()
    {
        var opts = new (byte Token, byte[] Data)[]
        {
            (0, new byte[] { 11, 0, 0x08, 0x34, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (4, new byte[] { 0 })
        };
        var r = new List<byte>();
        int off = opts.Length * 5 + 1;
        foreach (var o in opts)
        {
            r.AddRange(new[] { o.Token, (byte)(off >> 8), (byte)off, (byte)(o.Data.Length >> 8), (byte)o.Data.Length });
            off += o.Data.Length;
        }
        r.Add(0xFF);
        foreach (var o in opts) r.AddRange(o.Data);
        return r.ToArray();
    }

    // RPC request: procedure name (or well-known id) and its parameters (name, value).
    public static (string Proc, List<(string Name, object Value)> Params) Rpc(byte[] d)
    {
        int p = SkipAllHeaders(d);
        int nameLen = BitConverter.ToUInt16(d, p); p += 2;
        string proc;
        if (nameLen == 0xFFFF)
        {
            int id = BitConverter.ToUInt16(d, p); p += 2;
            proc = id == 10 ? "sp_executesql" : "proc id " + id;
        }
        else { proc = Encoding.Unicode.GetString(d, p, nameLen * 2); p += nameLen * 2; }
        p += 2;   // option flags
        var ps = new List<(string, object)>();
        while (p < d.Length && d[p] != 0x80 && d[p] != 0xFF)
        {
            int nl = d[p++];
            string name = Encoding.Unicode.GetString(d, p, nl * 2); p += nl * 2;
            p++;  // status flags
            ps.Add((name, Value(d, ref p)));
        }
        return (proc, ps);
    }

    // A parameter as Mono's client sends AddWithValue's values: int and long as INTN, double as FLTN, DateTime
    // as DATETIMN, decimal as NUMERICN, string and DBNull as NVARCHAR.
    static object Value(byte[] d, ref int p)
    {
        byte type = d[p++];
        switch (type)
        {
            case 0x26: case 0x6D: case 0x6F:   // INTN FLTN DATETIMN
            {
                p++;
                int len = d[p++];
                int at = p; p += len;
                if (len == 0) return null;
                switch (type)
                {
                    case 0x26: return len == 4 ? BitConverter.ToInt32(d, at) : (object)BitConverter.ToInt64(d, at);
                    case 0x6D: return BitConverter.ToDouble(d, at);
                    default: return new DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(d, at)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(d, at + 4) / 0.3));
                }
            }
            case 0x6C:   // NUMERICN
            {
                p++;
                p++; int scale = d[p++];
                int len = d[p++];
                int at = p; p += len;
                if (len == 0) return null;
                var n = new BigInteger(d.AsSpan(at + 1, len - 1), true, false);
                var v = (decimal)n / (decimal)BigInteger.Pow(10, scale);
                return d[at] == 1 ? v : -v;
            }
            case 0xE7:   // NVARCHAR, nvarchar(max) beyond 4000 characters
            {
                int max = BitConverter.ToUInt16(d, p); p += 2 + 5;   // and the collation
                if (max == 0xFFFF)
                {
                    ulong total = BitConverter.ToUInt64(d, p); p += 8;
                    if (total == ulong.MaxValue) return null;
                    var ms = new MemoryStream();
                    for (int n; (n = BitConverter.ToInt32(d, p)) != 0; p += 4 + n) ms.Write(d, p + 4, n);
                    p += 4;
                    return Encoding.Unicode.GetString(ms.ToArray());
                }
                int len = BitConverter.ToUInt16(d, p); p += 2;
                if (len == 0xFFFF) return null;
                string s = Encoding.Unicode.GetString(d, p, len); p += len;
                return s;
            }
        }
        // Parameters of other types, such as bit or varbinary, are refused here, whereas SQL
        // Server accepts them.
        throw new NotSupportedException($"parameter type 0x{type:X2}");
    }
}
