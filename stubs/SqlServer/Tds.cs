// Stand-in for SQL Server used by this project's tests and runs (not a real server): TDS packets, tokens and values.
using System.Buffers.Binary;
using System.Globalization;
using System.Numerics;
using System.Text;

class Col
{
    public string Name;
    public char Kind;   // i int, d decimal, t datetime, s nvarchar, x varbinary
    public int Size;    // int bytes, or nvarchar chars / varbinary bytes (-1 = max)
    public byte Prec = 18, Scale;
}

class TdsOut
{
    public readonly MemoryStream M = new();
    readonly BinaryWriter w;
    int lastDone = -1;
    public bool Errored;
    static readonly byte[] Collation = { 0x09, 0x04, 0xD0, 0x00, 0x34 };
    static readonly DateTime Base = new(1900, 1, 1);

    public TdsOut() { w = new BinaryWriter(M); }

    void BVar(string s) { w.Write((byte)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }
    void USVar(string s) { w.Write((ushort)s.Length); w.Write(Encoding.Unicode.GetBytes(s)); }

    public void Done(byte tok, ushort status, ushort cmd, long count)
    {
        lastDone = (int)M.Position;
        w.Write(tok); w.Write(status); w.Write(cmd); w.Write(count);
    }

    // Closes the response: the last DONE loses its MORE bit, or a final one is added.
    public void Finish(bool rpc, int ret)
    {
        if (rpc)
        {
            w.Write((byte)0x79); w.Write(ret);
            Done(0xFE, (ushort)(Errored ? 2 : 0), 0, 0);
            return;
        }
        if (!Errored && lastDone >= 0 && lastDone == M.Length - 13)
        {
            var b = M.GetBuffer();
            b[lastDone + 1] &= 0xFE;
        }
        else Done(0xFD, (ushort)(Errored ? 2 : 0), 0, 0);
    }

    void Token(byte tok, Action body)
    {
        var start = M.Position;
        w.Write(tok); w.Write((ushort)0);
        body();
        var end = M.Position;
        M.Position = start + 1; w.Write((ushort)(end - start - 3)); M.Position = end;
    }

    public void Message(bool error, int num, string msg, byte cls, string proc = "", int line = 1)
    {
        if (error) Errored = true;
        Token(error ? (byte)0xAA : (byte)0xAB, () =>
        {
            // The state byte is always 1 here and the server name below is always the same fixed
            // text, while SQL Server sends a state that varies with the error and its own server
            // name.
            w.Write(num); w.Write((byte)1); w.Write(cls);
            USVar(msg); BVar("SQLSTANDIN"); BVar(proc); w.Write(line);
        });
    }

    public void Env(byte type, string nv, string ov) => Token(0xE3, () => { w.Write(type); BVar(nv); BVar(ov); });

    public void EnvBytes(byte type, byte[] nv, byte[] ov) => Token(0xE3, () =>
    {
        w.Write(type); w.Write((byte)nv.Length); w.Write(nv); w.Write((byte)ov.Length); w.Write(ov);
    });

    public void LoginAck() => Token(0xAD, () =>
    {
        w.Write((byte)1); w.Write(new byte[] { 0x74, 0, 0, 4 });
        BVar("Microsoft SQL Server"); w.Write(new byte[] { 11, 0, 0x0C, 0x38 });
    });

    public void Result(List<Col> cols, List<object[]> rows)
    {
        w.Write((byte)0x81); w.Write((ushort)cols.Count);
        foreach (var c in cols)
        {
            w.Write(0); w.Write((ushort)1);
            switch (c.Kind)
            {
                case 'i': w.Write((byte)0x26); w.Write((byte)c.Size); break;
                case 'd': w.Write((byte)0x6A); w.Write((byte)17); w.Write(c.Prec); w.Write(c.Scale); break;
                case 't': w.Write((byte)0x6F); w.Write((byte)8); break;
                case 's': w.Write((byte)0xE7); w.Write((ushort)(c.Size < 0 ? 0xFFFF : c.Size * 2)); w.Write(Collation); break;
                default: w.Write((byte)0xA5); w.Write((ushort)(c.Size < 0 ? 0xFFFF : c.Size)); break;
            }
            BVar(c.Name);
        }
        foreach (var r in rows)
        {
            w.Write((byte)0xD1);
            for (int i = 0; i < cols.Count; i++) Value(cols[i], r[i]);
        }
    }

    void Value(Col c, object v)
    {
        if (v != null && c.Kind != 's' && c.Kind != 'x')
        {
            try { v = Conv.ForColumn(v, c.Kind); } catch { v = null; }
        }
        switch (c.Kind)
        {
            case 'i':
                if (v == null) { w.Write((byte)0); return; }
                long l = (long)v; w.Write((byte)c.Size);
                if (c.Size == 8) w.Write(l); else if (c.Size == 4) w.Write((int)l); else if (c.Size == 2) w.Write((short)l); else w.Write((byte)l);
                return;
            case 'd':
                if (v == null) { w.Write((byte)0); return; }
                decimal dv;
                // Decimal values pass through double here, so digits beyond double precision are
                // lost, whereas SQL Server's decimal type keeps the exact value.
                try { dv = Math.Round(Convert.ToDecimal((double)v), Math.Min((int)c.Scale, 28)); } catch { w.Write((byte)0); return; }
                var digits = dv.ToString("F" + c.Scale, CultureInfo.InvariantCulture).Replace("-", "").Replace(".", "");
                var mag = BigInteger.Parse(digits).ToByteArray();
                var buf = new byte[16]; Array.Copy(mag, buf, Math.Min(16, mag.Length));
                w.Write((byte)17); w.Write((byte)(dv < 0 ? 0 : 1)); w.Write(buf); return;
            case 't':
                if (v == null) { w.Write((byte)0); return; }
                var dt = (DateTime)v;
                // The time of day is rounded to the nearest 1/300 s and then clamped to the day's
                // last tick, so 23:59:59.999 (25919999.7 ticks, rounded to 25920000, clamped to
                // 25919999) stays on the same date here; SQL Server rounds such a datetime up to
                // midnight of the next day.
                var ticks = (uint)Math.Round(dt.TimeOfDay.TotalMilliseconds * 0.3);
                w.Write((byte)8); w.Write((dt.Date - Base).Days); w.Write(Math.Min(ticks, 25919999u)); return;
            case 's':
                byte[] sb = v == null ? null : Encoding.Unicode.GetBytes(Conv.Str(v));
                if (c.Size < 0) Plp(sb);
                else if (sb == null) w.Write((ushort)0xFFFF);
                else { w.Write((ushort)sb.Length); w.Write(sb); }
                return;
            default:
                byte[] bb = v == null ? null : v as byte[] ?? Encoding.UTF8.GetBytes(Conv.Str(v));
                if (c.Size < 0) Plp(bb);
                else if (bb == null) w.Write((ushort)0xFFFF);
                else { w.Write((ushort)bb.Length); w.Write(bb); }
                return;
        }
    }

    void Plp(byte[] b)
    {
        if (b == null) { w.Write(ulong.MaxValue); return; }
        w.Write((ulong)b.Length);
        if (b.Length > 0) { w.Write(b.Length); w.Write(b); }
        w.Write(0);
    }
}

// Reads request payloads (little-endian fields).
class TdsIn
{
    public readonly byte[] B; public int P; public string T;
    public TdsIn(byte[] b, int p = 0) { B = b; P = p; }
    public bool More => P < B.Length;
    public byte U8() => B[P++];
    public ushort U16() { var v = BinaryPrimitives.ReadUInt16LittleEndian(B.AsSpan(P)); P += 2; return v; }
    public int I32() { var v = BinaryPrimitives.ReadInt32LittleEndian(B.AsSpan(P)); P += 4; return v; }
    public long I64() { var v = BinaryPrimitives.ReadInt64LittleEndian(B.AsSpan(P)); P += 8; return v; }
    public byte[] Bytes(int n) { var r = B.AsSpan(P, n).ToArray(); P += n; return r; }
    public string Ucs(int chars) { var s = Encoding.Unicode.GetString(B, P, chars * 2); P += chars * 2; return s; }
    public string BVar() => Ucs(U8());

    public void SkipAllHeaders()
    {
        if (B.Length - P < 4) return;
        int total = BinaryPrimitives.ReadInt32LittleEndian(B.AsSpan(P));
        if (total >= 4 && total <= B.Length - P) P += total;
    }

    byte[] PlpBytes()
    {
        ulong total = (ulong)I64();
        if (total == ulong.MaxValue) return null;
        var ms = new MemoryStream();
        while (true) { int n = I32(); if (n == 0) break; ms.Write(B, P, n); P += n; }
        return ms.ToArray();
    }

    // One RPC parameter value (TYPE_INFO followed by the value) of the types SqlClient sends for
    // int/long, decimal, double, DateTime, string and byte[]: as long/double/string/byte[]/null, its T-SQL type in T.
    public object ParamValue()
    {
        byte t = U8();
        switch (t)
        {
            case 0x26: // INTN
                {
                    // Every integer parameter is typed bigint here, whatever its size, while SQL
                    // Server types a 1-, 2- or 4-byte INTN parameter as tinyint, smallint or int.
                    U8(); int n = U8(); T = "bigint";
                    if (n == 0) return null;
                    var b = Bytes(n); return n == 1 ? b[0] : n == 2 ? BitConverter.ToInt16(b) : n == 4 ? BitConverter.ToInt32(b) : BitConverter.ToInt64(b);
                }
            case 0x6A: case 0x6C: // DECIMALN, NUMERICN
                {
                    U8(); U8(); int scale = U8(); int n = U8(); T = $"decimal(38,{scale})";
                    if (n == 0) return null;
                    int sign = U8();
                    var mag = new BigInteger(Bytes(n - 1), isUnsigned: true);
                    // The sent precision is ignored (the type is always decimal(38, scale)), and
                    // the value comes back as a double, so digits beyond double precision are
                    // lost; SQL Server keeps both the declared precision and the exact value.
                    double d = (double)mag / Math.Pow(10, scale);
                    return sign == 0 ? -d : d;
                }
            case 0x6D: // FLTN
                {
                    // A float parameter is typed decimal(38,12) here, while SQL Server types it
                    // float or real.
                    U8(); int n = U8(); T = "decimal(38,12)";
                    if (n == 0) return null;
                    var b = Bytes(n); return n == 4 ? (double)BitConverter.ToSingle(b) : BitConverter.ToDouble(b);
                }
            case 0x6F: // DATETIMN
                {
                    U8(); int n = U8(); T = "datetime";
                    return n == 0 ? null : Conv.Iso(Dt());
                }
            case 0xE7: case 0xA5: // NVARCHAR, VARBINARY (PLP when max)
                {
                    int max = U16();
                    bool text = t == 0xE7;
                    if (text) P += 5;
                    T = text ? "nvarchar(max)" : "varbinary(max)";
                    byte[] b;
                    if (max == 0xFFFF) b = PlpBytes();
                    else { int n = U16(); b = n == 0xFFFF ? null : Bytes(n); }
                    if (b == null) return null;
                    return text ? Encoding.Unicode.GetString(b) : b;
                }
        }
        // Parameter types outside the cases above, such as bit or uniqueidentifier, are rejected
        // here, while SQL Server accepts them.
        throw new SqlErr(8016, $"The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type 0x{t:X2} is not supported.");
    }

    DateTime Dt()
    {
        int d = I32(); uint ticks = (uint)I32();
        return new DateTime(1900, 1, 1).AddDays(d).AddMilliseconds(Math.Round(ticks / 0.3));
    }
}
