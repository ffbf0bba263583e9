// Stand-in for SQL Server used by this project's tests and runs (not a real server): value conversions and T-SQL functions.
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;

/// <summary>
/// Converts values between SQLite's integer, real, text and blob forms and the T-SQL types the
/// interpreter declares, with dates kept as ISO text from Iso. Kind maps a type name to a Col,
/// ForColumn and Coerce convert values to it, ColFor infers a result column's type, and Register
/// adds tconvert for CONVERT calls.
/// </summary>
static class Conv
{
    static readonly CultureInfo I = CultureInfo.InvariantCulture;
    // Date text as a Spanish-language login reads it: dd-MM-yyyy or dd/MM/yyyy [H:mm[:ss[.fff]]], or ISO yyyy-MM-dd [time].
    static readonly Regex Dmy = new(@"^(\d{1,2})[-/](\d{1,2})[-/](\d{4})(?: +(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,3}))?)?)?$");
    static readonly Regex Ymd = new(@"^(\d{4})-(\d{1,2})-(\d{1,2})(?: +(\d{1,2}):(\d{1,2})(?::(\d{1,2})(?:\.(\d{1,3}))?)?)?$");
    static readonly Regex IsoFull = new(@"^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}\.\d{3}$");

    public static string Iso(DateTime d) => d.ToString("yyyy-MM-dd HH:mm:ss.fff", I);

    public static DateTime? Date(string s)
    {
        s = s.Trim();
        var m = Dmy.Match(s);
        int y, mo, d;
        if (m.Success) { d = int.Parse(m.Groups[1].Value); mo = int.Parse(m.Groups[2].Value); y = int.Parse(m.Groups[3].Value); }
        else if ((m = Ymd.Match(s)).Success) { y = int.Parse(m.Groups[1].Value); mo = int.Parse(m.Groups[2].Value); d = int.Parse(m.Groups[3].Value); }
        else return null;
        int h = m.Groups[4].Success ? int.Parse(m.Groups[4].Value) : 0, mi = m.Groups[5].Success ? int.Parse(m.Groups[5].Value) : 0;
        int sec = m.Groups[6].Success ? int.Parse(m.Groups[6].Value) : 0;
        int ms = m.Groups[7].Success ? int.Parse(m.Groups[7].Value.PadRight(3, '0')[..3]) : 0;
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
        if (!s.Contains('.') && long.TryParse(s, NumberStyles.Integer, I, out var l)) return l;
        return double.Parse(s, NumberStyles.Float, I);
    }

    // Value as the column kind needs it: long for i, double for d, DateTime for t.
    public static object ForColumn(object v, char kind)
    {
        if (v == null) return null;
        switch (kind)
        {
            case 'i':
                if (v is long) return v;
                if (v is double d) return (long)Math.Truncate(d);
                // A string with a fraction, such as '1.5', becomes 1 here, whereas SQL Server
                // refuses to convert that varchar to int. An empty string gives 0 in both.
                if (v is string s) { if (s.Trim() == "") return 0L; if (long.TryParse(s.Trim(), out var l)) return l; if (TryNum(s, out d)) return (long)Math.Truncate(d); }
                break;
            case 'd':
                if (v is long l2) return (double)l2;
                if (v is double) return v;
                // An empty string becomes 0.0 here, while SQL Server raises a conversion error
                // when casting an empty string to decimal.
                if (v is string s2) { if (s2.Trim() == "") return 0.0; if (TryNum(s2, out var d2)) return d2; }
                break;
            case 't':
                if (v is string s3) { if (s3.Trim() == "") return new DateTime(1900, 1, 1); if (Date(s3) is DateTime dt) return dt; }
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
            case "int": return new Col { Kind = 'i', Size = 4 };
            case "decimal": return new Col { Kind = 'd', Prec = (byte)Arg(decl, 0, 18), Scale = (byte)Arg(decl, 1, 0) };
            case "datetime": case "date": return new Col { Kind = 't' };
            case "varbinary": return new Col { Kind = 'x', Size = Arg(decl, 0, -1) };
            case "varchar": case "char": case "nvarchar": { int n = Arg(decl, 0, 1); return new Col { Kind = 's', Size = n > 4000 ? -1 : n }; }
            default: throw new SqlErr(2715, $"Column, parameter, or variable: cannot find data type {b}.");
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
            if (c.Kind == 'i' && c.Size < 8 && ForSafe(v) is long l && (l > int.MaxValue || l < int.MinValue)) c.Size = 8;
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
            // Math.Round rounds midpoints to even, so 2.5 into decimal(5,0) gives 2 here. SQL
            // Server rounds away from zero and gives 3.
            case 'd': return Math.Round((double)ForColumn(v, 'd'), k.Scale);
            case 't':
                var dt = v is string s && Date(s) == null && s.Trim() != ""
                    ? throw new SqlErr(241, "Conversion failed when converting date and/or time from character string.")
                    : (DateTime)ForColumn(v, 't');
                return Iso(Base(type) == "date" ? dt.Date : dt);
            case 'x': return v is byte[] ? v : Encoding.UTF8.GetBytes(Str(v));
            default:
                var str = Str(v);
                return k.Size > 0 && str.Length > k.Size ? str[..k.Size] : str;
        }
    }

    // tconvert(type, x, style): CONVERT(varchar, x[, 105]) and CONVERT(date, x).
    static object TConvert(string type, object x, long style)
    {
        if (x is null or DBNull) return null;
        if (type == "date") return Coerce(x, type);
        var fmt = style == 105 ? "dd-MM-yyyy" : "yyyy-MM-dd HH:mm:ss";
        string s = x is string vs && IsoFull.IsMatch(vs) ? DateTime.ParseExact(vs, "yyyy-MM-dd HH:mm:ss.fff", I).ToString(fmt, I) : Str(x);
        return s.Length > 30 ? s[..30] : s;
    }

    public static void Register(SqliteConnection db) => db.CreateFunction<string, object, long, object>("tconvert", TConvert);
}
