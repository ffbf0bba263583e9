// Stand-in for SQL Server used by this project's tests and runs (not a real server): command line, listener and TDS sessions.
using System.Net;
using System.Net.Sockets;
using System.Text;

/// <summary>
/// Runs a TCP listener that speaks a subset of TDS, with one background thread per connection. Each
/// Conn reads a pre-login and a login, then hands batches, sp_executesql calls and transaction
/// requests to its Session until the client disconnects.
/// </summary>
static class Program
{
    public static string User = "sa", Password = "Frigorifico.2026";

    static int Main(string[] args)
    {
        int port = 14330;
        for (int i = 0; i + 1 < args.Length; i += 2)
            switch (args[i])
            {
                case "--port": port = int.Parse(args[i + 1]); break;
                case "--data": Catalogs.Data = Path.GetFullPath(args[i + 1]); break;
                case "--scripts": Catalogs.Scripts = Path.GetFullPath(args[i + 1]); break;
                case "--user": User = args[i + 1]; break;
                case "--password": Password = args[i + 1]; break;
                default: Console.Error.WriteLine($"unknown option {args[i]}"); return 2;
            }
        if (Catalogs.Data == null || Catalogs.Scripts == null)
        {
            Console.Error.WriteLine("usage: SqlServer --port 14330 --data <folder> --scripts <folder> --user sa --password <pw>");
            return 2;
        }
        Directory.CreateDirectory(Catalogs.Data);
        foreach (var f in Directory.GetFiles(Catalogs.Scripts, "*.sql"))
        {
            var name = Path.GetFileNameWithoutExtension(f);
            if (!name.Equals("Peldarex_empresa", StringComparison.OrdinalIgnoreCase)) Catalogs.Ensure(name);
        }
        var l = new TcpListener(IPAddress.Loopback, port);
        l.Start();
        Console.WriteLine($"listening on 127.0.0.1:{port}");
        Console.Out.Flush();
        while (true)
        {
            var c = l.AcceptTcpClient();
            new Thread(() => new Conn(c).Run()) { IsBackground = true }.Start();
        }
    }
}

class Conn
{
    readonly TcpClient client; readonly NetworkStream ns;
    int packetSize = 4096;
    readonly Session s = new();

    public Conn(TcpClient c) { client = c; c.NoDelay = true; ns = c.GetStream(); }

    bool ReadExact(byte[] b)
    {
        for (int o = 0; o < b.Length;) { int n = ns.Read(b, o, b.Length - o); if (n <= 0) return false; o += n; }
        return true;
    }

    (byte Type, byte Status, byte[] Data)? Read()
    {
        var ms = new MemoryStream(); var h = new byte[8]; byte type = 0, status = 0, first = 0;
        do
        {
            if (!ReadExact(h)) return null;
            type = h[0]; status = h[1];
            if (ms.Length == 0) first = status;
            var body = new byte[(h[2] << 8 | h[3]) - 8];
            if (!ReadExact(body)) return null;
            ms.Write(body);
        } while ((status & 1) == 0);
        return (type, first, ms.ToArray());
    }

    void Send(byte[] data)
    {
        int max = packetSize - 8, off = 0; byte id = 1;
        do
        {
            int n = Math.Min(max, data.Length - off);
            bool last = off + n >= data.Length;
            // Every response packet carries a fixed SPID of 51, whereas SQL Server reports each
            // session's own ID.
            var h = new byte[] { 4, (byte)(last ? 1 : 0), (byte)((n + 8) >> 8), (byte)(n + 8), 0, 51, id++, 0 };
            ns.Write(h); ns.Write(data, off, n);
            off += n;
        } while (off < data.Length);
    }

    public void Run()
    {
        try
        {
            var m = Read();
            if (m?.Type == 0x12) { Send(PreLogin()); m = Read(); }
            if (m?.Type != 0x10 || !Login(m.Value.Data)) return;
            while ((m = Read()) != null) Handle(m.Value.Type, m.Value.Status, m.Value.Data);
        }
        catch (IOException) { }
        catch (Exception e) { Console.Error.WriteLine("connection: " + e); }
        finally { s.Dispose(); client.Close(); }
    }

    static byte[] PreLogin()
    {
        var opts = new (byte Tok, byte[] Data)[] { (0, new byte[] { 11, 0, 0x0C, 0x38, 0, 0 }), (1, new byte[] { 2 }), (2, new byte[] { 0 }), (4, new byte[] { 0 }) };
        var ms = new MemoryStream(); int off = opts.Length * 5 + 1;
        foreach (var (tok, d) in opts) { ms.Write(new byte[] { tok, (byte)(off >> 8), (byte)off, 0, (byte)d.Length }); off += d.Length; }
        ms.WriteByte(0xFF);
        foreach (var (_, d) in opts) ms.Write(d);
        return ms.ToArray();
    }

    bool Login(byte[] d)
    {
        string Str(int at) { int o = BitConverter.ToUInt16(d, at), n = BitConverter.ToUInt16(d, at + 2); return Encoding.Unicode.GetString(d, o, n * 2); }
        int req = BitConverter.ToInt32(d, 8);
        packetSize = req >= 512 && req <= 32767 ? req : 4096;
        string user = Str(40), db = Str(68);
        int po = BitConverter.ToUInt16(d, 44), pn = BitConverter.ToUInt16(d, 46);
        var pw = new byte[pn * 2];
        for (int i = 0; i < pw.Length; i++) { int b = d[po + i] ^ 0xA5; pw[i] = (byte)((b & 0x0F) << 4 | b >> 4); }
        var o = new TdsOut();
        try
        {
            if (!user.Equals(Program.User, StringComparison.OrdinalIgnoreCase) || Encoding.Unicode.GetString(pw) != Program.Password)
                throw new SqlErr(18456, $"Login failed for user '{user}'.", 14);
            try { s.Open(db); }
            catch (SqlErr e) { throw new SqlErr(4060, $"Cannot open database \"{db}\" requested by the login. The login failed. ({e.Message})", 11); }
        }
        catch (SqlErr e)
        {
            o.Message(true, e.Number, e.Message, e.Class);
            o.Done(0xFD, 2, 0, 0);
            Send(o.M.ToArray());
            return false;
        }
        o.Env(1, db, "master");
        o.EnvBytes(7, new byte[] { 0x09, 0x04, 0xD0, 0x00, 0x34 }, Array.Empty<byte>());
        o.Message(false, 5701, $"Changed database context to '{db}'.", 0);
        o.Env(2, "Español", "us_english");
        o.LoginAck();
        o.Env(4, packetSize.ToString(), "4096");
        o.Done(0xFD, 0, 0, 0);
        Send(o.M.ToArray());
        return true;
    }

    void Handle(byte type, byte status, byte[] data)
    {
        var o = new TdsOut(); s.Out = o; s.Rpc = type == 3;
        if (type == 6) { o.Done(0xFD, 0x20, 0, 0); Send(o.M.ToArray()); return; }
        int ret = 0;
        try
        {
            if ((status & 0x08) != 0) s.Reset();
            var r = new TdsIn(data);
            r.SkipAllHeaders();
            switch (type)
            {
                case 1: s.Batch(Encoding.Unicode.GetString(data, r.P, data.Length - r.P)); break;
                case 3: Rpc(r); break;
                case 0x0E: Tm(r); break;
                default: throw new SqlErr(50000, $"Unsupported request type {type}.");
            }
        }
        catch (SqlErr e) { o.Message(true, e.Number, e.Message, e.Class); ret = -6; }
        catch (Exception e) { o.Message(true, 50000, e.Message, 16); ret = -6; }
        o.Finish(type == 3, ret);
        Send(o.M.ToArray());
    }

    // sp_executesql, which SqlCommand sends when it has parameters: statement, declarations, then the values.
    void Rpc(TdsIn r)
    {
        int nl = r.U16();
        // Only sp_executesql is accepted, either by name or by proc ID 10; any other procedure
        // gives error 2812, where SQL Server would run it.
        string name = nl == 0xFFFF ? (r.U16() == 10 ? "sp_executesql" : "") : r.Ucs(nl);
        if (!name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase))
            throw new SqlErr(2812, $"Could not find stored procedure '{name}'.");
        r.U16();
        var ps = new List<(string Name, object Val, string Type)>();
        while (r.More)
        {
            var pn = r.BVar().TrimStart('@').ToLowerInvariant(); r.U8();
            var v = r.ParamValue();
            ps.Add((pn, v, r.T));
        }
        var c = new Ctx { Cat = s.Main };
        foreach (var p in ps.Skip(2)) c.V[p.Name] = new Var(p.Type, p.Val);
        s.Batch(Conv.Str(ps[0].Val), c);
    }

    // Transaction-manager requests: 5 begin, 7 commit, 8 rollback.
    void Tm(TdsIn r)
    {
        int req = r.U16();
        // Only begin, commit and rollback are handled; other transaction-manager requests, such as
        // save points, give an error here, while SQL Server supports them.
        switch (req)
        {
            case 5: s.Begin(); break;
            case 7: case 8: s.End(req == 7); break;
            default: throw new SqlErr(50000, $"Unsupported transaction request {req}.");
        }
    }
}
