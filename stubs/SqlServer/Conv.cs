// Stand-in for SQL Server used by this project's tests and runs (not a real server): value conversions and T-SQL functions.
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

static class Conv
{
    static readonly CultureInfo I = CultureInfo.InvariantCulture;
    static readonly Regex Dmy = new(@"^(\d{1,2})[-/.](\d{1,2})[-/.](\d{2,4})(?:[ T]+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:[.,:](\d{1,7}))?)?\s*(?:([aApP])\.?\s*[mM]\.?)?)?$");
    static readonly Regex Ymd = new(@"^(\d{4})-?(\d{1,2})-?(\d{1,2})(?:[ T]+(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,7}))?)?)?$");
    static readonly Regex IsoFull = new(@"^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}\.\d{3}$");

    public static string Iso(DateTime d) => d.ToString("yyyy-MM-dd HH:mm:ss.fff", I);
    public static string Now() => Iso(DateTime.Now);

    public static DateTime? Date(string s)
    {
        s = s.Trim();
        var m = Dmy.Match(s);
        int y, mo, d;
        if (m.Success) { d = int.Parse(m.Groups[1].Value); mo = int.Parse(m.Groups[2].Value); y = int.Parse(m.Groups[3].Value); if (y < 100) y += y < 50 ? 2000 : 1900; }
        else if ((m = Ymd.Match(s)).Success) { y = int.Parse(m.Groups[1].Value); mo = int.Parse(m.Groups[2].Value); d = int.Parse(m.Groups[3].Value); }
        else return null;
        int h = m.Groups[4].Success ? int.Parse(m.Groups[4].Value) : 0, mi = m.Groups[5].Success ? int.Parse(m.Groups[5].Value) : 0;
        int sec = m.Groups[6].Success ? int.Parse(m.Groups[6].Value) : 0;
        int ms = m.Groups[7].Success ? int.Parse(m.Groups[7].Value.PadRight(3, '0')[..3]) : 0;
        if (m.Groups.Count > 8 && m.Groups[8].Success) { bool pm = char.ToLower(m.Groups[8].Value[0]) == 'p'; if (pm && h < 12) h += 12; if (!pm && h == 12) h = 0; }
        if (mo < 1 || mo > 12 || d < 1 || d > DateTime.DaysInMonth(y, mo) || h > 23 || mi > 59 || sec > 59) return null;
        return new DateTime(y, mo, d, h, mi, sec, ms);
    }

    public static string ToIso(string s) => Date(s) is DateTime d ? Iso(d) : null;

    public static string Str(object v) => v switch
    {
        null => null,
        string s => s,
        double d => d.ToString("0.############", I),
        byte[] b => Encoding.UTF8.GetString(b),
        _ => Convert.ToString(v, I)
    };

    public static bool TryNum(string s, out double d) =>
        double.TryParse(s.Trim(), NumberStyles.Float, I, out d);

    public static object ParseNum(string s)
    {
        if (s.StartsWith("0x", StringComparison.OrdinalIgnoreCase)) return Convert.FromHexString(s.Length % 2 == 0 ? s[2..] : "0" + s[2..]);
        if (!s.Contains('.') && !s.Contains('e') && !s.Contains('E') && long.TryParse(s, NumberStyles.Integer, I, out var l)) return l;
        return double.Parse(s, NumberStyles.Float, I);
    }

    // Value as the column kind needs it: long for i/b, double for d/f, DateTime for t.
    public static object ForColumn(object v, char kind)
    {
        if (v == null) return null;
        switch (kind)
        {
            case 'i':
            case 'b':
                if (v is long) return v;
                if (v is double d) return (long)Math.Truncate(d);
                if (v is string s) { if (s.Trim() == "") return 0L; if (long.TryParse(s.Trim(), out var l)) return l; if (TryNum(s, out d)) return (long)Math.Truncate(d); if (bool.TryParse(s, out var b)) return b ? 1L : 0L; }
                break;
            case 'd':
            case 'f':
                if (v is long l2) return (double)l2;
                if (v is double) return v;
                if (v is string s2) { if (s2.Trim() == "") return 0.0; if (TryNum(s2, out var d2)) return d2; }
                break;
            case 't':
                if (v is string s3) { if (s3.Trim() == "") return new DateTime(1900, 1, 1); if (Date(s3) is DateTime dt) return dt; }
                if (v is long l3 && Date(l3.ToString()) is DateTime dt2) return dt2;
                if (v is double d3) return new DateTime(1900, 1, 1).AddDays(d3);
                break;
            default: return v;
        }
        throw new SqlErr(245, $"Conversion failed when converting the value '{Str(v)}' to the column type.");
    }

    public static string Base(string type)
    {
        int i = type.IndexOf('(');
        return (i < 0 ? type : type[..i]).Trim().ToLowerInvariant();
    }

    static int Arg(string type, int n, int def)
    {
        int i = type.IndexOf('('), j = type.IndexOf(')');
        if (i < 0 || j < i) return def;
        var parts = type[(i + 1)..j].Split(',');
        if (n >= parts.Length) return def;
        var p = parts[n].Trim();
        return p.Equals("max", StringComparison.OrdinalIgnoreCase) ? -1 : int.TryParse(p, out var v) ? v : def;
    }

    public static Col Kind(string decl)
    {
        string b = Base(decl);
        switch (b)
        {
            case "bigint": return new Col { Kind = 'i', Size = 8 };
            case "int": case "integer": return new Col { Kind = 'i', Size = 4 };
            case "smallint": return new Col { Kind = 'i', Size = 2 };
            case "tinyint": return new Col { Kind = 'i', Size = 1 };
            case "bit": case "boolean": return new Col { Kind = 'b' };
            case "decimal": case "numeric": case "dec": return new Col { Kind = 'd', Prec = (byte)Arg(decl, 0, 18), Scale = (byte)Arg(decl, 1, 0) };
            case "money": return new Col { Kind = 'd', Prec = 19, Scale = 4 };
            case "smallmoney": return new Col { Kind = 'd', Prec = 10, Scale = 4 };
            case "float": case "real": case "double": return new Col { Kind = 'f' };
            case "datetime": case "date": case "smalldatetime": case "datetime2": case "datetimeoffset": return new Col { Kind = 't' };
            case "varbinary": case "binary": case "image": case "blob": case "timestamp": case "rowversion": return new Col { Kind = 'x', Size = Arg(decl, 0, -1) };
            case "text": case "ntext": case "xml": return new Col { Kind = 's', Size = -1 };
            default: int n = Arg(decl, 0, b.Contains("char") ? 1 : 4000); return new Col { Kind = 's', Size = n > 4000 ? -1 : n };
        }
    }

    // Result column typed from the declared type, or from the values when it has none.
    public static Col ColFor(string name, string decl, List<object[]> rows, int i)
    {
        Col c;
        if (decl != null) c = Kind(decl);
        else
        {
            bool lng = false, dbl = false, str = false, blob = false, dates = true;
            int scale = 0;
            foreach (var r in rows)
            {
                switch (r[i])
                {
                    case long: lng = true; break;
                    case double d:
                        dbl = true;
                        var s = d.ToString("0.############", I); int dot = s.IndexOf('.');
                        if (dot >= 0) scale = Math.Max(scale, s.Length - dot - 1);
                        break;
                    case string s2: str = true; if (!IsoFull.IsMatch(s2)) dates = false; break;
                    case byte[]: blob = true; break;
                }
            }
            if (blob) c = new Col { Kind = 'x', Size = -1 };
            else if (str && !lng && !dbl) c = dates ? new Col { Kind = 't' } : new Col { Kind = 's', Size = 4000 };
            else if (str) c = new Col { Kind = 's', Size = 4000 };
            else if (dbl) c = new Col { Kind = 'd', Prec = 38, Scale = (byte)Math.Min(scale, 12) };
            else c = new Col { Kind = 'i', Size = 4 };
        }
        c.Name = name;
        foreach (var r in rows)
        {
            var v = r[i];
            if (v == null) continue;
            if (c.Kind == 's' && c.Size > 0 && Str(v).Length > c.Size) c.Size = c.Size <= 4000 && Str(v).Length <= 4000 ? 4000 : -1;
            if (c.Kind == 'x' && c.Size > 0 && v is byte[] b && b.Length > c.Size) c.Size = -1;
            if (c.Kind == 'i' && c.Size < 8 && ForSafe(v) is long l && (l > int.MaxValue || l < int.MinValue || (c.Size < 4 && (l > short.MaxValue || l < short.MinValue || (c.Size == 1 && (l < 0 || l > 255)))))) c.Size = 8;
        }
        return c;
    }

    static object ForSafe(object v) { try { return ForColumn(v, 'i'); } catch { return null; } }

    // Value of a variable or parameter of the given T-SQL type.
    public static object Coerce(object v, string type)
    {
        if (v == null) return null;
        var k = Kind(type);
        switch (k.Kind)
        {
            case 'i': return ForColumn(v, 'i');
            case 'b': return (long)ForColumn(v, 'b') != 0 ? 1L : 0L;
            case 'd':
                var d = (double)ForColumn(v, 'd');
                return Base(type) == "float" || Base(type) == "real" ? d : Math.Round(d, k.Scale);
            case 'f': return ForColumn(v, 'f');
            case 't':
                var dt = v is string s && Date(s) == null && s.Trim() != ""
                    ? throw new SqlErr(241, "Conversion failed when converting date and/or time from character string.")
                    : (DateTime)ForColumn(v, 't');
                return Iso(Base(type) == "date" ? dt.Date : dt);
            case 'x': return v is byte[] ? v : Encoding.UTF8.GetBytes(Str(v));
            default:
                var str = Str(v);
                return k.Size > 0 && str.Length > k.Size && Base(type) != "text" ? str[..k.Size] : str;
        }
    }

    static readonly Dictionary<long, string> Styles = new()
    {
        [1] = "MM/dd/yy", [3] = "dd/MM/yy", [5] = "dd-MM-yy", [8] = "HH:mm:ss", [23] = "yyyy-MM-dd", [101] = "MM/dd/yyyy", [102] = "yyyy.MM.dd",
        [103] = "dd/MM/yyyy", [104] = "dd.MM.yyyy", [105] = "dd-MM-yyyy", [108] = "HH:mm:ss", [112] = "yyyyMMdd", [120] = "yyyy-MM-dd HH:mm:ss",
        [121] = "yyyy-MM-dd HH:mm:ss.fff", [126] = "yyyy-MM-ddTHH:mm:ss.fff"
    };

    public static object TConvert(object[] a)
    {
        string type = (string)a[0];
        object v = N(a[1]);
        long style = a.Length > 2 && N(a[2]) is long st ? st : 0;
        if (v == null) return null;
        var k = Kind(type);
        if (k.Kind == 's')
        {
            string s = v is string vs && IsoFull.IsMatch(vs)
                ? DateTime.ParseExact(vs, "yyyy-MM-dd HH:mm:ss.fff", I).ToString(Styles.GetValueOrDefault(style, "yyyy-MM-dd HH:mm:ss"), I)
                : Str(v);
            int n = Arg(type, 0, 30);
            return n > 0 && s.Length > n ? s[..n] : s;
        }
        return Coerce(v, type);
    }

    static object N(object o) => o is DBNull ? null : o;

    static DateTime? D(object o) => N(o) is object v ? (DateTime?)ForColumn(v, 't') : null;

    static string Part(string p) => p.ToLowerInvariant() switch
    {
        "yy" or "yyyy" or "year" => "y", "mm" or "m" or "month" => "M", "dd" or "d" or "day" or "dy" or "y" or "dayofyear" => "d",
        "hh" or "hour" => "h", "mi" or "n" or "minute" => "n", "ss" or "s" or "second" => "s", "ms" or "millisecond" => "ms",
        "wk" or "ww" or "week" => "w", "dw" or "weekday" => "dw", _ => throw new SqlErr(155, $"'{p}' is not a recognized datepart option.")
    };

    public static void Register(SqliteConnection db)
    {
        db.CreateFunction("tconvert", (object[] a) => TConvert(a));
        db.CreateFunction("tlen", (object s) => N(s) == null ? null : (object)(long)Str(s).TrimEnd().Length);
        db.CreateFunction("tleft", (object s, object n) => N(s) == null ? null : Str(s)[..(int)Math.Min(Math.Max(0, Convert.ToInt64(n)), Str(s).Length)]);
        db.CreateFunction("tright", (object s, object n) => N(s) == null ? null : Str(s)[(Str(s).Length - (int)Math.Min(Math.Max(0, Convert.ToInt64(n)), Str(s).Length))..]);
        db.CreateFunction("tcharindex", (object[] a) =>
        {
            if (N(a[0]) == null || N(a[1]) == null) return null;
            int start = a.Length > 2 && N(a[2]) is long l ? (int)Math.Max(1, l) - 1 : 0;
            var s = Str(a[1]);
            return (object)(long)(start > s.Length ? 0 : s.IndexOf(Str(a[0]), start, StringComparison.OrdinalIgnoreCase) + 1);
        });
        db.CreateFunction("replicate", (object s, object n) => N(s) == null ? null : string.Concat(Enumerable.Repeat(Str(s), (int)Math.Max(0, Convert.ToInt64(n)))));
        db.CreateFunction("space", (object n) => new string(' ', (int)Math.Max(0, Convert.ToInt64(n))));
        db.CreateFunction("floor", (object x) => N(x) == null ? null : (object)Math.Floor(Convert.ToDouble(x)));
        db.CreateFunction("ceiling", (object x) => N(x) == null ? null : (object)Math.Ceiling(Convert.ToDouble(x)));
        db.CreateFunction("isnumeric", (object x) => N(x) is string s ? (TryNum(s, out _) ? 1L : 0L) : N(x) == null ? 0L : 1L);
        db.CreateFunction("tyear", (object d) => D(d) is DateTime x ? (object)(long)x.Year : null);
        db.CreateFunction("tmonth", (object d) => D(d) is DateTime x ? (object)(long)x.Month : null);
        db.CreateFunction("tday", (object d) => D(d) is DateTime x ? (object)(long)x.Day : null);
        db.CreateFunction("tdateadd", (string p, object n, object d) =>
        {
            if (D(d) is not DateTime x || N(n) == null) return null;
            int k = (int)Convert.ToDouble(n, I);
            return Iso(Part(p) switch
            {
                "y" => x.AddYears(k), "M" => x.AddMonths(k), "d" or "dw" => x.AddDays(k), "w" => x.AddDays(7 * k), "h" => x.AddHours(k),
                "n" => x.AddMinutes(k), "s" => x.AddSeconds(k), _ => x.AddMilliseconds(k)
            });
        });
        db.CreateFunction("tdatediff", (string p, object a, object b) =>
        {
            if (D(a) is not DateTime x || D(b) is not DateTime y) return null;
            return (object)(Part(p) switch
            {
                "y" => (long)(y.Year - x.Year), "M" => (y.Year - x.Year) * 12L + y.Month - x.Month, "d" or "dw" => (long)(y.Date - x.Date).TotalDays,
                "w" => (long)((y.Date - x.Date).TotalDays / 7), "h" => (long)(y - x).TotalHours, "n" => (long)(y - x).TotalMinutes,
                "s" => (long)(y - x).TotalSeconds, _ => (long)(y - x).TotalMilliseconds
            });
        });
        db.CreateFunction("tdatepart", (string p, object d) =>
        {
            if (D(d) is not DateTime x) return null;
            return (object)(long)(Part(p) switch
            {
                "y" => x.Year, "M" => x.Month, "d" => x.Day, "dw" => (int)x.DayOfWeek + 1, "w" => I.Calendar.GetWeekOfYear(x, CalendarWeekRule.FirstDay, DayOfWeek.Sunday),
                "h" => x.Hour, "n" => x.Minute, "s" => x.Second, _ => x.Millisecond
            });
        });
    }
}
