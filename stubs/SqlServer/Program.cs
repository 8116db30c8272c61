// Stand-in for Microsoft SQL Server: a TDS 7.4 server on 127.0.0.1 whose databases are SQLite files.
// Usage: SqlServer --port 1200 --data DIR [--init NAME=FILE]...
using System.Net;
using System.Net.Sockets;
using System.Numerics;
using System.Text;
using SqlServerStandIn;

// The command-line options are parsed first. Then TCP connections are accepted on the loopback
// address, and each is served on a background thread by a Session. The Session reads TDS messages,
// runs their SQL through a Conn and writes the answers back as TDS tokens in packets.
int port = 1200; string data = "data";
for (int i = 0; i + 1 < args.Length; i += 2)
{
    switch (args[i])
    {
        case "--port": port = int.Parse(args[i + 1]); break;
        case "--data": data = args[i + 1]; break;
        case "--init":
            var kv = args[i + 1].Split('=', 2);
            Conn.Init[kv[0]] = Path.GetFullPath(kv[1]); break;
        default: Console.Error.WriteLine("unknown option " + args[i]); return 2;
    }
}
Directory.CreateDirectory(data);
Conn.Dir = Path.GetFullPath(data);
var listener = new TcpListener(IPAddress.Loopback, port);
listener.Start();
Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{port}, data in {Conn.Dir}");
while (true)
{
    var client = listener.AcceptTcpClient();
    new Thread(() => new Session(client).Run()) { IsBackground = true }.Start();
}

/// <summary>One TDS connection: PRELOGIN, LOGIN7, SQL batches, RPC sp_executesql, transaction requests.</summary>
sealed class Session : IOut
{
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    const int PacketSize = 4096;
    readonly TcpClient client; readonly NetworkStream ns;
    readonly MemoryStream buf = new(); readonly BinaryWriter w;
    Conn conn; bool rpc; byte packetId;
    (bool has, ushort st, ushort cmd, long n) pending;

    public Session(TcpClient c) { client = c; ns = c.GetStream(); w = new BinaryWriter(buf, Encoding.Unicode); }

    public void Run()
    {
        try
        {
            while (true)
            {
                var (type, status, msg) = Read();
                if (msg == null) break;
                if ((status & 0x08) != 0) conn?.Reset();
                switch (type)
                {
                    case 0x12: PreLogin(); break;
                    case 0x10: Login(msg); break;
                    case 0x01: rpc = false; conn.Batch(Encoding.Unicode.GetString(msg, Headers(msg), msg.Length - Headers(msg)), null, this); Flush(); break;
                    case 0x03: Rpc(msg); break;
                    case 0x0E: TransMgr(msg); break;
                    case 0x06: pending = (true, 0x20, 0, 0); Flush(); break;
                    default: Error(50000, $"TDS message type {type} is not supported"); Flush(); break;
                }
            }
        }
        catch (Exception e) when (e is IOException or SocketException or ObjectDisposedException) { }
        catch (Exception e) { Console.Error.WriteLine("session: " + e); }
        finally { conn?.Dispose(); client.Close(); }
    }

    static int Headers(byte[] m) => BitConverter.ToInt32(m, 0);

    (byte, byte, byte[]) Read()
    {
        var all = new MemoryStream(); var h = new byte[8]; byte type = 0, status = 0;
        do
        {
            if (!Fill(h, 8)) return (0, 0, null);
            type = h[0]; status |= (byte)(h[1] & 0x08); byte st = h[1];
            int len = (h[2] << 8) | h[3];
            var body = new byte[len - 8]; if (!Fill(body, body.Length)) return (0, 0, null);
            all.Write(body);
            if ((st & 0x01) != 0) break;
        } while (true);
        return (type, status, all.ToArray());
    }

    bool Fill(byte[] b, int n)
    {
        for (int o = 0; o < n;) { int r = ns.Read(b, o, n - o); if (r <= 0) return false; o += r; }
        return true;
    }

    void Send(byte type = 0x04)
    {
        var d = buf.ToArray(); buf.SetLength(0); int o = 0;
        do
        {
            int n = Math.Min(PacketSize - 8, d.Length - o);
            var p = new byte[n + 8];
            p[0] = type; p[1] = (byte)(o + n >= d.Length ? 1 : 0); p[2] = (byte)((n + 8) >> 8); p[3] = (byte)(n + 8);
            p[4] = 0; p[5] = 0x34; p[6] = ++packetId; p[7] = 0;
            Array.Copy(d, o, p, 8, n); ns.Write(p); o += n;
        } while (o < d.Length);
    }

    void PreLogin()
    {
        w.Write(new byte[] { 0, 0, 0x1A, 0, 6, 1, 0, 0x20, 0, 1, 2, 0, 0x21, 0, 1, 3, 0, 0x22, 0, 0, 4, 0, 0x22, 0, 1, 0xFF,
            0x0F, 0x00, 0x07, 0xD0, 0, 0, 2, 0, 0 });
        Send();
    }

    void BVar(string s) { w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }
    void UsVar(string s) { w.Write((ushort)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }

    void Env(byte type, string nv, string ov)
    {
        w.Write((byte)0xE3); w.Write((ushort)(3 + 2 * nv.Length + 2 * ov.Length)); w.Write(type); BVar(nv); BVar(ov);
    }

    /// <summary>
    /// Only the database name is read from LOGIN7, and any login name and password are accepted,
    /// whereas SQL Server checks them.
    /// </summary>
    void Login(byte[] m)
    {
        string Field(int at) { int off = BitConverter.ToUInt16(m, at), len = BitConverter.ToUInt16(m, at + 2); return Encoding.Unicode.GetString(m, off, len * 2); }
        var db = Field(68);
        try { conn = new Conn(db); }
        catch (Exception e) { Error(4060, $"Cannot open database \"{db}\" requested by the login. {e.Message}"); pending = (true, 0x02, 0, 0); Flush(); return; }
        Env(1, conn.Db, "master");
        w.Write((byte)0xE3); w.Write((ushort)8); w.Write((byte)7); w.Write((byte)5); w.Write(Collation); w.Write((byte)0);
        Env(2, "us_english", "");
        const string prog = "Microsoft SQL Server";
        w.Write((byte)0xAD); w.Write((ushort)(1 + 4 + 1 + 2 * prog.Length + 4)); w.Write((byte)1);
        w.Write(new byte[] { 0x74, 0, 0, 4 }); BVar(prog); w.Write(new byte[] { 15, 0, 0x07, 0xD0 });
        // The packet size sent back is always 4096, whatever the client asked for in LOGIN7, while
        // SQL Server takes the client's request.
        Env(4, PacketSize.ToString(), PacketSize.ToString());
        pending = (true, 0, 0, 0); Flush();
    }

    /// <summary>
    /// Only begin, commit and rollback requests run SQL, and other request types run nothing. A
    /// fixed transaction descriptor is sent back. Errors from the statement go to the console
    /// rather than to the client, as SQL Server would send them.
    /// </summary>
    void TransMgr(byte[] m)
    {
        int o = Headers(m); int req = BitConverter.ToUInt16(m, o);
        rpc = false;
        var sql = req == 5 ? "BEGIN TRAN" : req == 7 ? "COMMIT" : req == 8 ? "ROLLBACK" : null;
        if (sql != null) conn.Batch(sql, null, new Sink());
        var desc = new byte[8]; desc[0] = 1;
        w.Write((byte)0xE3);
        if (req == 5) { w.Write((ushort)11); w.Write((byte)8); w.Write((byte)8); w.Write(desc); w.Write((byte)0); }
        else { w.Write((ushort)11); w.Write((byte)(req == 7 ? 9 : 10)); w.Write((byte)0); w.Write((byte)8); w.Write(desc); }
        pending = (true, 0, 0, 0); Flush();
    }

    sealed class Sink : IOut
    {
        public void Result(List<Col> c, List<object[]> r) { }
        public void Done(bool count, long n, ushort cmd) { }
        public void Error(int num, string msg) => Console.Error.WriteLine($"tran: {msg}");
    }

    // ---- RPC ----

    void Rpc(byte[] m)
    {
        var r = new BinaryReader(new MemoryStream(m, Headers(m), m.Length - Headers(m)), Encoding.Unicode);
        int nl = r.ReadUInt16(); string proc;
        if (nl == 0xFFFF) proc = r.ReadUInt16() == 10 ? "sp_executesql" : "?";
        else proc = Encoding.Unicode.GetString(r.ReadBytes(nl * 2));
        r.ReadUInt16();
        var ps = new List<(string name, object v)>();
        try { while (r.BaseStream.Position < r.BaseStream.Length) ps.Add(Param(r)); }
        catch (Exception e) { Error(8016, "Invalid RPC parameter: " + e.Message); pending = (true, 0x02, 0, 0); Flush(); return; }
        rpc = true;
        // Every procedure other than sp_executesql, called by name or by ID, ends in error 2812
        // here, while SQL Server runs it.
        if (!proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) || ps.Count == 0)
            Error(2812, $"Could not find stored procedure '{proc}'.");
        else
        {
            var dict = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
            foreach (var (name, v) in ps.Skip(2)) dict[name] = v;
            conn.Batch(ps[0].v as string ?? "", dict, this);
        }
        FlushPending(true);
        // The return status is always 0 and no output parameter values are sent back, unlike SQL
        // Server, which returns them as RETURNVALUE tokens.
        w.Write((byte)0x79); w.Write(0);
        w.Write((byte)0xFE); w.Write((ushort)0); w.Write((ushort)0xE0); w.Write(0L);
        Send();
    }

    static (string, object) Param(BinaryReader r)
    {
        var name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2));
        byte status = r.ReadByte();
        var v = Value(r);
        return (name, (status & 0x02) != 0 ? null : v);
    }

    static object Value(BinaryReader r)
    {
        byte t = r.ReadByte();
        switch (t)
        {
            case 0x1F: return null;
            case 0x30: return r.ReadByte();
            case 0x34: return r.ReadInt16();
            case 0x38: return r.ReadInt32();
            case 0x7F: return r.ReadInt64();
            case 0x32: return r.ReadByte() != 0;
            case 0x3B: return (double)r.ReadSingle();
            case 0x3E: return r.ReadDouble();
            case 0x3C: return Money(r, 8);
            case 0x7A: return Money(r, 4);
            case 0x3D: return Dt(r, 8);
            case 0x3A: return Dt(r, 4);
            case 0x26: case 0x68: case 0x6D: case 0x6E: case 0x6F: case 0x24:
                {
                    r.ReadByte(); int l = r.ReadByte(); if (l == 0) return null;
                    return t switch
                    {
                        0x26 => l == 1 ? r.ReadByte() : l == 2 ? r.ReadInt16() : l == 4 ? r.ReadInt32() : r.ReadInt64(),
                        0x68 => r.ReadByte() != 0,
                        0x6D => l == 4 ? (double)r.ReadSingle() : r.ReadDouble(),
                        0x6E => Money(r, l),
                        0x6F => Dt(r, l),
                        _ => new Guid(r.ReadBytes(16))
                    };
                }
            case 0x6A: case 0x6C:
                {
                    r.ReadByte(); r.ReadByte(); int scale = r.ReadByte(); int l = r.ReadByte(); if (l == 0) return null;
                    bool pos = r.ReadByte() == 1; var mag = new BigInteger(r.ReadBytes(l - 1).Concat(new byte[] { 0 }).ToArray());
                    var d = (decimal)mag / (decimal)BigInteger.Pow(10, scale);
                    return pos ? d : -d;
                }
            case 0x28: { int l = r.ReadByte(); if (l == 0) return null; return Date3(r); }
            case 0x29: case 0x2A: case 0x2B:
                {
                    int scale = r.ReadByte(); int l = r.ReadByte(); if (l == 0) return null;
                    int tl = l - (t == 0x29 ? 0 : t == 0x2A ? 3 : 5);
                    var tb = r.ReadBytes(tl).Concat(new byte[8 - tl]).ToArray();
                    var time = TimeSpan.FromTicks(BitConverter.ToInt64(tb) * (long)Math.Pow(10, 7 - scale));
                    if (t == 0x29) return time.ToString();
                    var d = Date3(r) + time;
                    if (t == 0x2B) d = d.AddMinutes(r.ReadInt16());
                    return d;
                }
            case 0xE7: case 0xA7: case 0xEF: case 0xAF: case 0xA5: case 0xAD:
                {
                    int max = r.ReadUInt16(); bool chars = t is 0xE7 or 0xA7 or 0xEF or 0xAF;
                    if (chars) r.ReadBytes(5);
                    byte[] b;
                    if (max == 0xFFFF) b = Plp(r);
                    else { int l = r.ReadUInt16(); b = l == 0xFFFF ? null : r.ReadBytes(l); }
                    if (b == null) return null;
                    return t is 0xE7 or 0xEF ? Encoding.Unicode.GetString(b) : chars ? Encoding.Latin1.GetString(b) : b;
                }
            case 0x23: case 0x63: case 0x22:
                {
                    r.ReadInt32(); if (t != 0x22) r.ReadBytes(5);
                    int pl = r.ReadByte(); if (pl == 0) return null;
                    r.ReadBytes(pl + 8); var b = r.ReadBytes(r.ReadInt32());
                    return t == 0x63 ? Encoding.Unicode.GetString(b) : t == 0x23 ? Encoding.Latin1.GetString(b) : b;
                }
            default: throw new NotSupportedException($"parameter type 0x{t:X2}");
        }
    }

    static byte[] Plp(BinaryReader r)
    {
        ulong total = r.ReadUInt64(); if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        for (uint n; (n = r.ReadUInt32()) != 0;) ms.Write(r.ReadBytes((int)n));
        return ms.ToArray();
    }

    static decimal Money(BinaryReader r, int l) => l == 4 ? r.ReadInt32() / 10000m : (((long)r.ReadInt32() << 32) | r.ReadUInt32()) / 10000m;
    static DateTime Dt(BinaryReader r, int l) => l == 4
        ? new DateTime(1900, 1, 1).AddDays(r.ReadUInt16()).AddMinutes(r.ReadUInt16())
        : new DateTime(1900, 1, 1).AddDays(r.ReadInt32()).AddMilliseconds(Math.Round(r.ReadUInt32() / 0.3));
    static DateTime Date3(BinaryReader r) { var b = r.ReadBytes(3); return new DateTime(1, 1, 1).AddDays(b[0] | (b[1] << 8) | (b[2] << 16)); }

    // ---- answers ----

    void FlushPending(bool more)
    {
        if (!pending.has) return;
        w.Write((byte)(rpc ? 0xFF : 0xFD)); w.Write((ushort)(pending.st | (more ? 1 : 0))); w.Write(pending.cmd); w.Write(pending.n);
        pending = default;
    }

    void Flush()
    {
        if (!pending.has) pending = (true, 0, 0, 0);
        w.Write((byte)0xFD); w.Write(pending.st); w.Write(pending.cmd); w.Write(pending.n);
        pending = default; Send();
    }

    public void Done(bool count, long n, ushort cmd)
    {
        FlushPending(true);
        pending = (true, (ushort)(count ? 0x10 : 0), cmd, n);
    }

    public void Error(int num, string msg)
    {
        FlushPending(true);
        if (msg.Length > 2000) msg = msg[..2000];
        const string srv = "STANDIN";
        w.Write((byte)0xAA); w.Write((ushort)(4 + 1 + 1 + 2 + 2 * msg.Length + 1 + 2 * srv.Length + 1 + 4));
        w.Write(num); w.Write((byte)1); w.Write((byte)16); UsVar(msg); BVar(srv); w.Write((byte)0); w.Write(1);
        pending = (true, 0x02, 0, 0);
    }

    public void Result(List<Col> cols, List<object[]> rows)
    {
        FlushPending(true);
        w.Write((byte)0x81); w.Write((ushort)cols.Count);
        foreach (var c in cols)
        {
            w.Write(0); w.Write((ushort)0x0009);
            switch (c.T)
            {
                case T.Int: w.Write((byte)0x26); w.Write((byte)c.Size); break;
                case T.Bit: w.Write((byte)0x68); w.Write((byte)1); break;
                case T.Float: w.Write((byte)0x6D); w.Write((byte)c.Size); break;
                case T.Dec: w.Write((byte)0x6A); w.Write((byte)17); w.Write(c.Prec); w.Write(c.Scale); break;
                // Columns of kind T.Dt are all declared as 8-byte datetime, so values arrive in
                // datetime's 1/300-second steps. SQL Server would send such columns as date, time
                // or datetime2 where those are their types.
                case T.Dt: w.Write((byte)0x6F); w.Write((byte)8); break;
                case T.Guid: w.Write((byte)0x24); w.Write((byte)16); break;
                case T.Str: w.Write((byte)0xE7); w.Write((ushort)(c.Max ? 0xFFFF : 8000)); w.Write(Collation); break;
                case T.Bin: w.Write((byte)0xA5); w.Write((ushort)0xFFFF); break;
            }
            var n = c.Name.Length > 128 ? c.Name[..128] : c.Name; BVar(n);
        }
        foreach (var row in rows)
        {
            w.Write((byte)0xD1);
            for (int i = 0; i < cols.Count; i++) Cell(cols[i], row[i]);
        }
        pending = (true, 0x10, 0xC1, rows.Count);
    }

    static readonly System.Globalization.CultureInfo Inv = System.Globalization.CultureInfo.InvariantCulture;

    static object Conv(T t, object v)
    {
        try
        {
            switch (t)
            {
                case T.Int: return v is string s ? (long.TryParse(s.Trim(), out var l) ? l : double.TryParse(s, System.Globalization.NumberStyles.Float, Inv, out var d) ? (long)d : s.Trim().ToLowerInvariant() switch { "true" => 1L, "false" => 0L, _ => null }) : Convert.ToInt64(v is double x ? Math.Round(x) : v);
                case T.Bit: return v is string b ? b.Trim().ToLowerInvariant() is "true" or "1" ? true : b.Trim().ToLowerInvariant() is "false" or "0" or "" ? false : null : Convert.ToDouble(v) != 0;
                case T.Float: return v is string f ? (double.TryParse(f, System.Globalization.NumberStyles.Float, Inv, out var fd) ? fd : null) : Convert.ToDouble(v);
                case T.Dec: return v is string m ? (decimal.TryParse(m, System.Globalization.NumberStyles.Float, Inv, out var md) ? md : null) : Convert.ToDecimal(v);
                case T.Dt: return Fn.ParseDt(v);
                case T.Guid: return v is byte[] g && g.Length == 16 ? new Guid(g) : Guid.TryParse(Fn.Str(v), out var gg) ? gg : null;
                case T.Str: return Fn.Str(v);
                default: return v is byte[] ? v : Encoding.UTF8.GetBytes(Fn.Str(v));
            }
        }
        catch (Exception e) when (e is OverflowException or FormatException or InvalidCastException) { return null; }
    }

    void Cell(Col c, object raw)
    {
        var v = raw == null ? null : Conv(c.T, raw);
        if (v == null)
        {
            if (c.T == T.Bin || (c.T == T.Str && c.Max)) w.Write(ulong.MaxValue);
            else if (c.T == T.Str) w.Write((ushort)0xFFFF);
            else w.Write((byte)0);
            return;
        }
        switch (c.T)
        {
            case T.Int:
                long l = (long)v; w.Write((byte)c.Size);
                if (c.Size == 1) w.Write((byte)l); else if (c.Size == 2) w.Write((short)l); else if (c.Size == 4) w.Write((int)l); else w.Write(l);
                break;
            case T.Bit: w.Write((byte)1); w.Write((byte)((bool)v ? 1 : 0)); break;
            case T.Float: w.Write((byte)c.Size); if (c.Size == 4) w.Write((float)(double)v); else w.Write((double)v); break;
            case T.Dec:
                {
                    var d = Math.Round((decimal)v, c.Scale);
                    var mag = BigInteger.Abs(new BigInteger(d * (decimal)Math.Pow(10, c.Scale)));
                    var b = mag.ToByteArray(); var o = new byte[16]; Array.Copy(b, o, Math.Min(16, b.Length));
                    w.Write((byte)17); w.Write((byte)(d >= 0 ? 1 : 0)); w.Write(o);
                    break;
                }
            case T.Dt:
                {
                    var d = (DateTime)v; var days = (d.Date - new DateTime(1900, 1, 1)).Days;
                    var ticks = (uint)Math.Min(25919999, Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3));
                    w.Write((byte)8); w.Write(days); w.Write(ticks); break;
                }
            case T.Guid: w.Write((byte)16); w.Write(((Guid)v).ToByteArray()); break;
            case T.Str:
                {
                    var b = Encoding.Unicode.GetBytes((string)v);
                    if (c.Max) Plp(b); else { w.Write((ushort)b.Length); w.Write(b); }
                    break;
                }
            case T.Bin: Plp((byte[])v); break;
        }
    }

    void Plp(byte[] b)
    {
        w.Write((ulong)b.Length);
        if (b.Length > 0) { w.Write((uint)b.Length); w.Write(b); }
        w.Write(0u);
    }
}
