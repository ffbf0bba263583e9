// Stand-in for SQL Server used by this project's tests and runs (not a real server): catalogs, sessions and the T-SQL interpreter.
using System.Collections.Concurrent;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;
using SQLitePCL;

/// <summary>
/// Serves T-SQL on top of SQLite files, one per catalog. Catalogs.Ensure builds a missing file from
/// its script, and a Session opens one as main and attaches the others under their lowercased
/// names. Batch stores CREATE PROCEDURE bodies in __procs or parses statements, which Run executes
/// against a Ctx of variables through Query. Schemas and parsed procedures are cached in static
/// maps shared by all sessions, and Invalidate drops them when a CREATE changes a catalog.
/// </summary>
class Schema
{
    public Dictionary<string, List<(string Col, string Decl)>> Tables = new(StringComparer.OrdinalIgnoreCase);
    // CREATE SYNONYM name FOR db.dbo.object: name -> (catalog, object).
    public Dictionary<string, (string Cat, string Table)> Syn = new(StringComparer.OrdinalIgnoreCase);
    public string Decl(string table, string col) =>
        Tables.TryGetValue(table, out var cols) ? cols.FirstOrDefault(c => c.Col.Equals(col, StringComparison.OrdinalIgnoreCase)).Decl : null;
}

static class Catalogs
{
    public static string Data, Scripts;
    static readonly object Lock = new();
    public static readonly ConcurrentDictionary<string, Schema> Schemas = new();
    public static readonly ConcurrentDictionary<string, Proc> Procs = new();

    public static string Key(string name) => name.ToLowerInvariant();

    static string Find(string dir, string name, string ext) =>
        Directory.GetFiles(dir, "*" + ext).FirstOrDefault(f => Path.GetFileNameWithoutExtension(f).Equals(name, StringComparison.OrdinalIgnoreCase));

    public static string Script(string name) =>
        Find(Scripts, name, ".sql") ?? (Regex.IsMatch(name, @"^peldarex_\d+$", RegexOptions.IgnoreCase) ? Find(Scripts, "Peldarex_empresa", ".sql") : null);

    public static void Invalidate(string cat)
    {
        var k = Key(cat);
        Schemas.TryRemove(k, out _);
        foreach (var p in Procs.Keys.Where(x => x.StartsWith(k + "|"))) Procs.TryRemove(p, out _);
    }

    // Path of the catalog's file, created from its script when it does not exist yet.
    public static string Ensure(string name)
    {
        lock (Lock)
        {
            // A missing catalog is built here on first use from its script, while SQL Server
            // reports error 911 for any database that does not exist. Here that error comes only
            // when no script matches, and numbered names fall back to a shared script.
            var path = Find(Data, name, ".db") ?? Path.Combine(Data, name + ".db");
            if (File.Exists(path)) return path;
            var script = Script(name);
            if (script == null)
                throw new SqlErr(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.");
            var tmp = path + ".building";
            File.Delete(tmp);
            using (var s = new Session())
            {
                s.OpenFile(name, tmp);
                s.Query("CREATE TABLE IF NOT EXISTS __procs(name TEXT PRIMARY KEY COLLATE NOCASE, body TEXT)", null);
                foreach (var batch in Regex.Split(File.ReadAllText(script), @"^\s*GO\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
                {
                    if (batch.Trim() == "") continue;
                    try { s.Batch(batch); }
                    catch (Exception e) { Console.Error.WriteLine($"{Path.GetFileName(script)}: {e.Message}\n  in: {batch.Trim()[..Math.Min(200, batch.Trim().Length)]}"); }
                }
                s.Query("PRAGMA journal_mode=WAL", null);
            }
            File.Move(tmp, path);
            Invalidate(name);
            Console.Error.WriteLine($"created catalog {name}");
            return path;
        }
    }
}

class Var { public string Type; public object Val; public Var(string t, object v) { Type = t; Val = v; } }

class Ctx
{
    public string Cat;
    public Dictionary<string, Var> V = new();
    public Var Get(string n) => V.TryGetValue(n, out var v) ? v : throw new SqlErr(137, $"Must declare the scalar variable \"@{n}\".", 15);
}

partial class Session : IDisposable
{
    public SqliteConnection Db; sqlite3 H;
    public string Main, MainKey;
    readonly Dictionary<string, string> att = new();
    public TdsOut Out; public bool Rpc, InTran;
    long TranId;
    static long tranSeq;
    static readonly bool Trace = !string.IsNullOrEmpty(Environment.GetEnvironmentVariable("SQLSTANDIN_TRACE"));

    public void Open(string name) { var p = Catalogs.Ensure(name); Close(); OpenFile(name, p); }

    public void OpenFile(string name, string path)
    {
        Db = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = path, Pooling = false }.ToString());
        Db.Open(); H = Db.Handle;
        Main = name; MainKey = Catalogs.Key(name); att.Clear();
        Conv.Register(Db);
        // Concurrent writers to one file wait here for up to 20 seconds and then fail, since
        // SQLite locks the whole file rather than rows or pages as SQL Server does.
        Query("PRAGMA busy_timeout=20000", null);
    }

    void Close() { Db?.Dispose(); Db = null; InTran = false; }
    public void Dispose() => Close();

    public string Alias(string cat)
    {
        var k = Catalogs.Key(cat);
        if (k == MainKey) return "main";
        if (att.TryGetValue(k, out var a)) return a;
        var path = Catalogs.Ensure(cat);
        if (raw.sqlite3_get_autocommit(H) == 0) throw new SqlErr(50000, $"Catalog '{cat}' cannot be opened inside a transaction.");
        Query($"ATTACH DATABASE '{path.Replace("'", "''")}' AS \"{k}\"", null);
        return att[k] = k;
    }

    void PreAttach()
    {
        foreach (var f in Directory.GetFiles(Catalogs.Data, "*.db"))
            if (att.Count < 8) Alias(Path.GetFileNameWithoutExtension(f));
    }

    // Transactions come as transaction-manager requests (SqlConnection.BeginTransaction, Commit, Rollback).
    public void Begin()
    {
        // Up to eight catalog files are attached before BEGIN, because SQLite refuses ATTACH
        // inside a transaction. A transaction that then needs another catalog fails in Alias,
        // which SQL Server never does. BEGIN IMMEDIATE also takes the file's write lock at once,
        // so two transactions on one catalog run one after the other.
        PreAttach();
        Query("BEGIN IMMEDIATE", null);
        InTran = true;
        TranId = Interlocked.Increment(ref tranSeq);
        Out?.EnvBytes(8, BitConverter.GetBytes(TranId), Array.Empty<byte>());
    }

    public void End(bool commit)
    {
        if (!InTran) return;
        InTran = false;
        if (raw.sqlite3_get_autocommit(H) == 0) Query(commit ? "COMMIT" : "ROLLBACK", null);
        Out?.EnvBytes(commit ? (byte)9 : (byte)10, Array.Empty<byte>(), BitConverter.GetBytes(TranId));
    }

    // A pooled connection handed out again: what the previous user left open is rolled back.
    public void Reset()
    {
        if (InTran) { var o = Out; Out = null; End(false); Out = o; }
    }

    public Schema Sch(string cat)
    {
        var k = Catalogs.Key(cat);
        if (Catalogs.Schemas.TryGetValue(k, out var s)) return s;
        var a = Alias(cat);
        s = new Schema();
        foreach (var r in Query($"SELECT name FROM \"{a}\".sqlite_master WHERE type = 'table'", null).Rows)
        {
            string name = (string)r[0];
            s.Tables[name] = Query($"PRAGMA \"{a}\".table_info(\"{name.Replace("\"", "\"\"")}\")", null).Rows
                .Select(c => ((string)c[1], (string)c[2])).ToList();
        }
        if (s.Tables.ContainsKey("__synonyms"))
            foreach (var r in Query($"SELECT name, cat, obj FROM \"{a}\".__synonyms", null).Rows) s.Syn[(string)r[0]] = ((string)r[1], (string)r[2]);
        return Catalogs.Schemas[k] = s;
    }

    public Proc GetProc(string cat, string name)
    {
        var key = Catalogs.Key(cat) + "|" + name.ToLowerInvariant();
        if (Catalogs.Procs.TryGetValue(key, out var p)) return p;
        var a = Alias(cat);
        List<object[]> rows;
        try { rows = Query($"SELECT body FROM \"{a}\".__procs WHERE name = @n", new() { ["n"] = name }).Rows; }
        catch (SqlErr) { return null; }
        if (rows.Count == 0) return null;
        p = Proc.Parse((string)rows[0][0], cat);
        return Catalogs.Procs[key] = p;
    }

    public record Res(List<string> Names, List<string> Decls, List<object[]> Rows, int Changes);

    public Res Query(string sql, Dictionary<string, object> binds)
    {
        if (Trace) Console.Error.WriteLine("sql: " + sql);
        if (raw.sqlite3_prepare_v2(H, sql, out var st) != 0)
            throw MapErr(raw.sqlite3_errmsg(H).utf8_to_string(), sql);
        using (st)
        {
            int np = raw.sqlite3_bind_parameter_count(st);
            for (int i = 1; i <= np; i++)
            {
                var n = raw.sqlite3_bind_parameter_name(st, i).utf8_to_string();
                object v = null;
                if (n == null || binds == null || !binds.TryGetValue(n[1..], out v)) throw new SqlErr(137, $"Must declare the scalar variable \"{n}\".", 15);
                switch (v)
                {
                    case null: raw.sqlite3_bind_null(st, i); break;
                    case long l: raw.sqlite3_bind_int64(st, i, l); break;
                    case double d: raw.sqlite3_bind_double(st, i, d); break;
                    case byte[] b: raw.sqlite3_bind_blob(st, i, b); break;
                    default: raw.sqlite3_bind_text(st, i, Conv.Str(v)); break;
                }
            }
            int nc = raw.sqlite3_column_count(st);
            var names = new List<string>(); var decls = new List<string>();
            for (int i = 0; i < nc; i++) { names.Add(raw.sqlite3_column_name(st, i).utf8_to_string()); decls.Add(raw.sqlite3_column_decltype(st, i).utf8_to_string()); }
            var rows = new List<object[]>();
            int rc;
            while ((rc = raw.sqlite3_step(st)) == raw.SQLITE_ROW)
            {
                var row = new object[nc];
                for (int i = 0; i < nc; i++)
                    row[i] = raw.sqlite3_column_type(st, i) switch
                    {
                        raw.SQLITE_INTEGER => raw.sqlite3_column_int64(st, i),
                        raw.SQLITE_FLOAT => raw.sqlite3_column_double(st, i),
                        raw.SQLITE_TEXT => raw.sqlite3_column_text(st, i).utf8_to_string(),
                        raw.SQLITE_BLOB => raw.sqlite3_column_blob(st, i).ToArray(),
                        _ => null
                    };
                rows.Add(row);
            }
            if (rc != raw.SQLITE_DONE) throw MapErr(raw.sqlite3_errmsg(H).utf8_to_string(), sql);
            return new Res(names, decls, rows, nc == 0 ? raw.sqlite3_changes(H) : rows.Count);
        }
    }

    static SqlErr MapErr(string m, string sql)
    {
        if (Trace) Console.Error.WriteLine($"sqlite: {m}");
        string After(string p) { var x = m[(m.IndexOf(p) + p.Length)..].Trim(); int d = x.LastIndexOf('.'); return d >= 0 && p.Contains("table") ? x[(d + 1)..] : x; }
        if (m.Contains("no such table:")) return new SqlErr(208, $"Invalid object name '{After("no such table:")}'.");
        if (m.Contains("no such column:")) return new SqlErr(207, $"Invalid column name '{After("no such column:")}'.");
        if (m.Contains("UNIQUE constraint failed"))
        {
            var t = After("UNIQUE constraint failed:").Split('.')[0];
            // Every UNIQUE failure, whether from a primary key or any other unique column, is
            // reported as a constraint named PK_ plus the table. SQL Server names the constraint
            // that actually failed.
            return new SqlErr(2627, $"Violation of PRIMARY KEY constraint 'PK_{t}'. Cannot insert duplicate key in object 'dbo.{t}'.", 14);
        }
        if (m.Contains("NOT NULL constraint failed:"))
        {
            var p = After("NOT NULL constraint failed:").Split('.');
            return new SqlErr(515, $"Cannot insert the value NULL into column '{p[^1]}', table '{p[0]}'; column does not allow nulls. INSERT fails.");
        }
        if (m.Contains("no such function:")) return new SqlErr(195, $"'{After("no such function:")}' is not a recognized built-in function name.", 15);
        if (m.Contains("incomplete input")) return new SqlErr(102, $"Incorrect syntax near '{sql.Split(' ', StringSplitOptions.RemoveEmptyEntries).LastOrDefault()}'.", 15);
        var near = Regex.Match(m, "near \"(.*)\": syntax error");
        if (near.Success || m.Contains("syntax error")) return new SqlErr(102, $"Incorrect syntax near '{(near.Success ? near.Groups[1].Value : "")}'.", 15);
        return new SqlErr(50000, m);
    }

    public void Done(ushort cmd, long count) => Out?.Done(Rpc ? (byte)0xFF : (byte)0xFD, 0x11, cmd, count);

    public void Result(Res r)
    {
        if (Out == null) return;
        var cols = r.Names.Select((n, i) => Conv.ColFor(n, r.Decls[i], r.Rows, i)).ToList();
        Out.Result(cols, r.Rows);
    }

    // A T-SQL batch: either CREATE PROCEDURE, or statements.
    public void Batch(string text, Ctx c = null)
    {
        var t = Lexer.Lex(text);
        if (t.Count > 1 && t[0].Is("CREATE") && (t[1].Is("PROC") || t[1].Is("PROCEDURE")))
        {
            var p = Proc.Parse(text, Main);
            Query("CREATE TABLE IF NOT EXISTS __procs(name TEXT PRIMARY KEY COLLATE NOCASE, body TEXT)", null);
            Query("INSERT OR REPLACE INTO __procs(name, body) VALUES (@n, @b)", new() { ["n"] = p.Name, ["b"] = text });
            Catalogs.Invalidate(Main);
            return;
        }
        Run(Parser.Parse(t), c ?? new Ctx { Cat = Main });
    }

    // A procedure call with positional arguments; missing trailing ones take the parameter's default.
    public void Call(string cat, string name, List<List<Tok>> args, Ctx c)
    {
        cat ??= c.Cat;
        var p = GetProc(cat, name) ?? throw new SqlErr(2812, $"Could not find stored procedure '{name}'.");
        if (args.Count > p.Params.Count) throw new SqlErr(8144, $"Procedure or function {name} has too many arguments specified.");
        var nc = new Ctx { Cat = cat };
        for (int i = 0; i < p.Params.Count; i++)
        {
            var (pn, type, def) = p.Params[i];
            var val = (i < args.Count ? args[i] : null) ?? def ?? throw new SqlErr(201, $"Procedure or function '{name}' expects parameter '@{pn}', which was not supplied.");
            nc.V[pn] = new Var(type, Conv.Coerce(Eval(val, c), type));
        }
        Run(p.Body, nc);
    }

    void Run(List<St> l, Ctx c)
    {
        foreach (var s in l) Run1(s, c);
    }

    void Run1(St s, Ctx c)
    {
        switch (s.Kind)
        {
            case "BLOCK": Run(s.Body, c); break;
            case "IF":
                if (Cond(s.T, c)) Run1(s.Then, c);
                else if (s.Else != null) Run1(s.Else, c);
                break;
            case "DECLARE":
                foreach (var (n, type, init) in s.Decls) c.V[n] = new Var(type, init == null ? null : Conv.Coerce(Eval(init, c), type));
                break;
            case "SET": { var v = c.Get(s.Name); v.Val = Conv.Coerce(Eval(s.T, c), v.Type); break; }
            case "EXEC": Call(s.Cat, s.Name, s.Args, c); break;
            case "NOP": break;
            default: Sql(s.T, c); break;
        }
    }

    static List<List<Tok>> Split(List<Tok> t)
    {
        var r = new List<List<Tok>>(); int d = 0, st = 0;
        for (int i = 0; i <= t.Count; i++)
        {
            if (i < t.Count) { if (t[i].Op("(")) d++; else if (t[i].Op(")")) d--; if (d > 0 || !t[i].Op(",")) continue; }
            r.Add(t.GetRange(st, i - st)); st = i + 1;
        }
        return r;
    }

    public object Eval(List<Tok> t, Ctx c)
    {
        if (t.Count == 1)
        {
            var k = t[0];
            if (k.K == K.Num) return Conv.ParseNum(k.V);
            if (k.K == K.Str) return k.V;
            if (k.K == K.Var) return c.Get(k.V.ToLowerInvariant()).Val;
            if (k.Is("NULL")) return null;
        }
        if (t.Count == 2 && t[0].Op("-") && t[1].K == K.Num) return Conv.ParseNum(t[1].V) switch { long l => -l, double d => -d, var o => o };
        var b = new Dictionary<string, object>();
        var r = Query("SELECT " + Tr(t, c, b), b);
        return r.Rows.Count > 0 ? r.Rows[0][0] : null;
    }

    bool Cond(List<Tok> t, Ctx c)
    {
        var b = new Dictionary<string, object>();
        return Query("SELECT CASE WHEN " + Tr(t, c, b) + " THEN 1 ELSE 0 END", b).Rows[0][0] is long l && l == 1;
    }

    static ushort CmdOf(string w) => w switch { "INSERT" => 0xC3, "DELETE" => 0xC4, "UPDATE" => 0xC5, _ => 0xC1 };

    void Sql(List<Tok> t, Ctx c)
    {
        string w = t[0].U;
        if (w == "CREATE")
        {
            if (t.Count > 1 && t[1].Is("TABLE")) { CreateTable(t, c); return; }
            if (t.Count == 9 && t[1].Is("SYNONYM") && t[3].Is("FOR") && t[5].Op(".") && t[6].Is("dbo") && t[7].Op("."))
            {
                Query($"CREATE TABLE IF NOT EXISTS \"{Alias(c.Cat)}\".__synonyms(name TEXT PRIMARY KEY COLLATE NOCASE, cat TEXT, obj TEXT)", null);
                Query($"INSERT INTO \"{Alias(c.Cat)}\".__synonyms VALUES (@n, @c, @o)", new() { ["n"] = t[2].V, ["c"] = t[4].V, ["o"] = t[8].V });
                Catalogs.Invalidate(c.Cat);
                return;
            }
            throw SqlErr.Syntax(t.Count > 1 ? t[1].V : "CREATE");
        }
        var b = new Dictionary<string, object>();
        var r = Query(Tr(t, c, b), b);
        if (r.Names.Count > 0) { Result(r); Done(0xC1, r.Rows.Count); return; }
        Done(CmdOf(w), r.Changes);
    }

    // CREATE TABLE name (column type [DEFAULT x] [NULL|NOT NULL] [PRIMARY KEY], ..., [PRIMARY KEY (columns)]).
    void CreateTable(List<Tok> t, Ctx c)
    {
        if (t.Count < 5 || !t[2].Name || !t[3].Op("(") || !t[^1].Op(")")) throw SqlErr.Syntax(t.Count > 2 ? t[2].V : "TABLE");
        var name = t[2];
        var defs = new List<string>();
        foreach (var it in Split(t.GetRange(4, t.Count - 5)))
        {
            if (it.Count == 0) continue;
            defs.Add(it[0].Is("PRIMARY") ? Lexer.Join(it) : ColumnDef(it, c));
        }
        Query($"CREATE TABLE \"{Alias(c.Cat)}\".\"{name.V}\" ({string.Join(", ", defs)})", null);
        Catalogs.Invalidate(c.Cat);
    }

    string ColumnDef(List<Tok> it, Ctx c)
    {
        int j = 1;
        var decl = Proc.ReadType(it, ref j).Replace("(max)", "(-1)");
        var rest = new List<string>();
        for (; j < it.Count; j++)
        {
            var k = it[j];
            if (k.Is("DEFAULT"))
            {
                int st = ++j, d = 0;
                for (; j < it.Count; j++)
                {
                    if (it[j].Op("(")) d++; else if (it[j].Op(")")) d--;
                    else if (d == 0 && (it[j].Is("NOT") || it[j].Is("NULL") || it[j].Is("PRIMARY"))) break;
                }
                rest.Add("DEFAULT (" + Tr(it.GetRange(st, j - st), c, new()) + ")");
                j--; continue;
            }
            if (k.Is("NOT") || k.Is("NULL") || k.Is("PRIMARY") || k.Is("KEY")) { rest.Add(k.U); continue; }
            // Column options other than DEFAULT, NOT, NULL, PRIMARY and KEY, such as UNIQUE or
            // CHECK, raise a syntax error here, though SQL Server accepts them.
            throw SqlErr.Syntax(k.V);
        }
        // SQLite's NOCASE folds only ASCII letters, so here 'ñ' and 'Ñ' compare as different,
        // while a case-insensitive SQL Server collation treats them as equal.
        if (Conv.Kind(decl).Kind == 's') rest.Add("COLLATE NOCASE");
        return $"\"{it[0].V}\" {decl} {string.Join(" ", rest)}";
    }
    public (string, string) InsertTarget(List<Tok> t, Ctx c)
    {
        int i = 1; if (i < t.Count && t[i].Is("INTO")) i++;
        var parts = new List<Tok>();
        while (i < t.Count && (t[i].Name || t[i].Op("."))) { if (t[i].Name) parts.Add(t[i]); i++; }
        if (parts.Count == 0) return (c.Cat, null);
        bool db = parts.Count >= 3 || (i > 2 && t.GetRange(1, i - 1).Count(x => x.Op(".")) == 2 && parts.Count == 2);
        var cat = db ? parts[0].V : c.Cat;
        return Sch(cat).Syn.TryGetValue(parts[^1].V, out var syn) ? syn : (cat, parts[^1].V);
    }
}
