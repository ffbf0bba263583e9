// Stand-in for SQL Server used by this project's tests and runs (not a real server): catalogs, sessions and the T-SQL interpreter.
using System.Collections.Concurrent;
using System.Text;
using System.Text.RegularExpressions;
using Microsoft.Data.Sqlite;
using SQLitePCL;

class Schema
{
    public Dictionary<string, List<(string Col, string Decl)>> Tables = new(StringComparer.OrdinalIgnoreCase);
    public Dictionary<string, string> Ident = new(StringComparer.OrdinalIgnoreCase);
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
            var path = Find(Data, name, ".db") ?? Path.Combine(Data, name + ".db");
            if (File.Exists(path)) return path;
            var script = Script(name);
            if (script == null && !name.Equals("master", StringComparison.OrdinalIgnoreCase))
                throw new SqlErr(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.");
            var tmp = path + ".building";
            File.Delete(tmp);
            using (var s = new Session())
            {
                s.OpenFile(name, tmp);
                s.Query("CREATE TABLE IF NOT EXISTS __procs(name TEXT PRIMARY KEY COLLATE NOCASE, body TEXT)", null);
                if (script != null)
                    foreach (var batch in Regex.Split(File.ReadAllText(script), @"^\s*GO\s*;?\s*$", RegexOptions.Multiline | RegexOptions.IgnoreCase))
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
    public int Ret;
    public Var Get(string n) => V.TryGetValue(n, out var v) ? v : throw new SqlErr(137, $"Must declare the scalar variable \"@{n}\".", 15);
}

partial class Session : IDisposable
{
    public SqliteConnection Db; sqlite3 H;
    public string Main, MainKey, Login;
    readonly Dictionary<string, string> att = new();
    public TdsOut Out; public bool Rpc;
    public long TranId, RowCount, Identity; public int TranCount, Depth;
    public SqlErr LastError;
    static long tranSeq;
    static readonly bool Trace = !string.IsNullOrEmpty(Environment.GetEnvironmentVariable("SQLSTANDIN_TRACE"));

    public void Open(string name) { var p = Catalogs.Ensure(name); Close(); OpenFile(name, p); }

    public void OpenFile(string name, string path)
    {
        Db = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = path, Pooling = false }.ToString());
        Db.Open(); H = Db.Handle;
        Main = name; MainKey = Catalogs.Key(name); att.Clear();
        Conv.Register(Db);
        Query("PRAGMA busy_timeout=20000", null);
    }

    void Close() { Db?.Dispose(); Db = null; TranCount = 0; }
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

    public void Begin()
    {
        if (TranCount > 0) { TranCount++; return; }
        PreAttach();
        Query("BEGIN IMMEDIATE", null);
        TranCount = 1;
        TranId = Interlocked.Increment(ref tranSeq);
        Out?.EnvBytes(8, BitConverter.GetBytes(TranId), Array.Empty<byte>());
    }

    public void End(bool commit)
    {
        if (TranCount == 0) throw new SqlErr(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.");
        if (commit && --TranCount > 0) return;
        TranCount = 0;
        if (raw.sqlite3_get_autocommit(H) == 0) Query(commit ? "COMMIT" : "ROLLBACK", null);
        Out?.EnvBytes(commit ? (byte)9 : (byte)10, Array.Empty<byte>(), BitConverter.GetBytes(TranId));
    }

    public void Reset(bool tran)
    {
        if (tran && TranCount > 0) { var o = Out; Out = null; End(false); Out = o; }
        if (MainKey != Catalogs.Key(Login)) Open(Login);
    }

    public Schema Sch(string cat)
    {
        var k = Catalogs.Key(cat);
        if (Catalogs.Schemas.TryGetValue(k, out var s)) return s;
        var a = Alias(cat);
        s = new Schema();
        foreach (var r in Query($"SELECT type, name FROM \"{a}\".sqlite_master WHERE type IN ('table','view','trigger')", null).Rows)
        {
            string type = (string)r[0], name = (string)r[1];
            if (type == "trigger") { var p = name.Split("__"); if (p.Length == 3 && p[0] == "ident") s.Ident[p[1]] = p[2]; continue; }
            s.Tables[name] = Query($"PRAGMA \"{a}\".table_info(\"{name.Replace("\"", "\"\"")}\")", null).Rows
                .Select(c => ((string)c[1], (string)c[2])).ToList();
        }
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
        if (raw.sqlite3_prepare_v2(H, sql, out var st) != 0) throw MapErr(raw.sqlite3_errmsg(H).utf8_to_string(), sql);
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

    // A T-SQL batch: either CREATE/ALTER PROCEDURE, or statements.
    public void Batch(string text, Ctx c = null)
    {
        var t = Lexer.Lex(text);
        if (t.Count > 1 && (t[0].Is("CREATE") || t[0].Is("ALTER")) && (t[1].Is("PROC") || t[1].Is("PROCEDURE")))
        {
            var p = Proc.Parse(text, Main);
            Query("CREATE TABLE IF NOT EXISTS __procs(name TEXT PRIMARY KEY COLLATE NOCASE, body TEXT)", null);
            Query("INSERT OR REPLACE INTO __procs(name, body) VALUES (@n, @b)", new() { ["n"] = p.Name, ["b"] = text });
            Catalogs.Invalidate(Main);
            return;
        }
        Run(Parser.Parse(t), c ?? new Ctx { Cat = Main });
    }

    public int Call(string cat, string name, List<(string Name, List<Tok> Val)> args, Ctx c)
    {
        cat ??= c.Cat;
        var p = GetProc(cat, name) ?? throw new SqlErr(2812, $"Could not find stored procedure '{name}'.");
        if (args.Count(a => a.Name == null) > p.Params.Count) throw new SqlErr(8144, $"Procedure or function {name} has too many arguments specified.");
        var nc = new Ctx { Cat = cat };
        for (int i = 0; i < p.Params.Count; i++)
        {
            var (pn, type, def) = p.Params[i];
            List<Tok> val = args.FirstOrDefault(a => a.Name == pn).Val ?? (i < args.Count && args[i].Name == null ? args[i].Val : null);
            if (val != null && val.Count == 1 && val[0].Is("DEFAULT")) val = null;
            val ??= def ?? throw new SqlErr(201, $"Procedure or function '{name}' expects parameter '@{pn}', which was not supplied.");
            nc.V[pn] = new Var(type, Conv.Coerce(Eval(val, c), type));
        }
        if (++Depth > 32) { Depth = 0; throw new SqlErr(217, "Maximum stored procedure nesting level exceeded (limit 32)."); }
        try { Run(p.Body, nc); } finally { Depth--; }
        return nc.Ret;
    }

    int Run(List<St> l, Ctx c)
    {
        foreach (var s in l) { int r = Run1(s, c); if (r != 0) return r; }
        return 0;
    }

    int Run1(St s, Ctx c)
    {
        switch (s.Kind)
        {
            case "BLOCK": return Run(s.Body, c);
            case "TRY":
                try { return Run(s.Body, c); }
                catch (SqlErr e) { LastError = e; return Run1(s.Else, c); }
            case "IF": return Cond(s.T, c) ? Run1(s.Then, c) : s.Else != null ? Run1(s.Else, c) : 0;
            case "WHILE":
                for (int n = 0; Cond(s.T, c); n++)
                {
                    if (n > 10_000_000) throw new SqlErr(50000, "WHILE loop does not end.");
                    int r = Run1(s.Then, c);
                    if (r == 1) return 1;
                    if (r == 2) break;
                }
                return 0;
            case "DECLARE":
                foreach (var (n, type, init) in s.Decls) c.V[n] = new Var(type, init == null ? null : Conv.Coerce(Eval(init, c), type));
                return 0;
            case "SET":
                {
                    var v = c.Get(s.Name); var x = Eval(s.T, c);
                    if (s.Op != "=") x = Eval(Lexer.Lex("@" + s.Name + (s.Op == "+=" ? " + " : " - ") + "@__x"), new Ctx { Cat = c.Cat, V = new(c.V) { ["__x"] = new Var(TypeOf(x), x) } });
                    v.Val = Conv.Coerce(x, v.Type);
                    return 0;
                }
            case "EXEC": { int r = Call(s.Cat, s.Name, s.Args, c); if (s.Op != null) c.Get(s.Op).Val = (long)r; return 0; }
            case "EXECSTR": Batch(Conv.Str(Eval(s.T, c)), new Ctx { Cat = c.Cat }); return 0;
            case "RETURN": c.Ret = s.T.Count > 0 ? (int)(long)Conv.ForColumn(Eval(s.T, c) ?? 0L, 'i') : 0; return 1;
            case "TRAN": if (s.Op == "BEGIN") Begin(); else End(s.Op == "COMMIT"); return 0;
            case "USE": if (Depth == 0) { Open(s.Name); Out?.Env(1, Main, ""); } return 0;
            case "RAISE":
                {
                    var args = Split(s.T[0].Op("(") ? s.T.GetRange(1, s.T.Count - 2) : s.T);
                    var msg = Conv.Str(Eval(args[0], c));
                    byte sev = args.Count > 1 ? (byte)(long)Conv.ForColumn(Eval(args[1], c), 'i') : (byte)16;
                    if (sev <= 10) { Out?.Message(false, 50000, msg, sev); return 0; }
                    throw new SqlErr(50000, msg, sev);
                }
            case "BREAK": return 2;
            case "CONTINUE": return 3;
            case "NOP": return 0;
            default: Sql(s.T, c); return 0;
        }
    }

    static string TypeOf(object v) => v switch { long => "bigint", double => "float", byte[] => "varbinary(max)", _ => "nvarchar(max)" };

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
            if (k.K == K.Var && !k.V.StartsWith("@")) return c.Get(k.V.ToLowerInvariant()).Val;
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
        string w = t[0].U, w2 = t.Count > 1 ? t[1].U : "";
        if (w == "CREATE" && w2 == "TABLE") { CreateTable(t, c); return; }
        if ((w == "CREATE" || w == "ALTER") && (w2 == "PROC" || w2 == "PROCEDURE"))
            throw new SqlErr(111, "'CREATE/ALTER PROCEDURE' must be the first statement in a query batch.", 15);
        if (w == "DROP" && (w2 == "PROC" || w2 == "PROCEDURE"))
        {
            Query($"DELETE FROM \"{Alias(c.Cat)}\".__procs WHERE name = @n", new() { ["n"] = t[^1].V });
            Catalogs.Invalidate(c.Cat); return;
        }
        if (w == "TRUNCATE") t = new List<Tok> { new(K.Id, "DELETE"), new(K.Id, "FROM") }.Concat(t.Skip(2)).ToList();
        if (w == "ALTER" && w2 == "TABLE")
        {
            int a = t.FindIndex(x => x.Is("ADD"));
            if (a < 0) throw new SqlErr(50000, "Only ALTER TABLE ... ADD column is supported.");
            var name = t.GetRange(2, a - 2).Where(x => x.Name).Last();
            Query($"ALTER TABLE \"{Alias(c.Cat)}\".{name} ADD COLUMN {ColumnDef(t.GetRange(a + 1, t.Count - a - 1), c, name.V, null)}", null);
            Catalogs.Invalidate(c.Cat); return;
        }
        // SELECT @x = expr, ... assigns the last row's values.
        int s0 = 1;
        if (w == "SELECT")
        {
            if (t.Count > s0 && t[s0].Is("DISTINCT")) s0++;
            if (t.Count > s0 && t[s0].Is("TOP")) s0 += t[s0 + 1].Op("(") ? 4 : 2;
        }
        if (w == "SELECT" && t.Count > s0 + 1 && t[s0].K == K.Var && t[s0 + 1].Op("="))
        {
            var targets = new List<string>(); var nt = t.GetRange(0, s0); int d = 0; bool item = true;
            for (int i = s0; i < t.Count; i++)
            {
                if (t[i].Op("(")) d++; else if (t[i].Op(")")) d--;
                if (d == 0 && t[i].Is("FROM")) { nt.AddRange(t.Skip(i)); break; }
                if (item && t[i].K == K.Var && i + 1 < t.Count && t[i + 1].Op("=")) { targets.Add(t[i].V.ToLowerInvariant()); i++; item = false; continue; }
                item = d == 0 && t[i].Op(",");
                nt.Add(t[i]);
            }
            var bb = new Dictionary<string, object>();
            var rr = Query(Tr(nt, c, bb), bb);
            RowCount = rr.Rows.Count;
            if (rr.Rows.Count > 0) for (int i = 0; i < targets.Count; i++) { var v = c.Get(targets[i]); v.Val = Conv.Coerce(rr.Rows[^1][i], v.Type); }
            return;
        }
        var b = new Dictionary<string, object>();
        var sql = Tr(t, c, b);
        var r = Query(sql, b);
        if (w == "CREATE" || w == "DROP" || w == "ALTER") { Catalogs.Invalidate(c.Cat); return; }
        RowCount = r.Changes;
        if (r.Names.Count > 0) { Result(r); Done(0xC1, r.Rows.Count); return; }
        if (w == "INSERT" && r.Changes > 0)
        {
            var (cat, table) = InsertTarget(t, c);
            var sc = table == null ? null : Sch(cat);
            if (sc != null && sc.Ident.TryGetValue(table, out var col))
                Identity = Query($"SELECT \"{col}\" FROM \"{Alias(cat)}\".\"{table}\" WHERE rowid = last_insert_rowid()", null).Rows.FirstOrDefault()?[0] as long? ?? Identity;
        }
        Done(CmdOf(w), r.Changes);
    }

    void CreateTable(List<Tok> t, Ctx c)
    {
        int i = 2; Tok name = null; string cat = c.Cat;
        var parts = new List<Tok>();
        while (i < t.Count && !t[i].Op("(")) { if (t[i].Name) parts.Add(t[i]); else if (!t[i].Op(".")) throw SqlErr.Syntax(t[i].V); i++; }
        name = parts[^1];
        if (parts.Count >= 3) cat = parts[0].V;
        bool temp = name.V.StartsWith("#");
        int end = t.FindLastIndex(x => x.Op(")"));
        var items = Split(t.GetRange(i + 1, end - i - 1));
        var defs = new List<string>(); var idents = new List<string>();
        foreach (var it in items)
        {
            if (it.Count == 0) continue;
            if (it[0].Is("CONSTRAINT") || it[0].Is("PRIMARY") || it[0].Is("UNIQUE") || it[0].Is("FOREIGN") || it[0].Is("CHECK"))
            {
                var keep = new List<Tok>();
                for (int j = 0; j < it.Count; j++)
                {
                    if (it[j].Is("CLUSTERED") || it[j].Is("NONCLUSTERED")) continue;
                    if (it[j].Is("WITH") && j + 1 < it.Count && it[j + 1].Op("(")) { while (!it[j].Op(")")) j++; continue; }
                    if (it[j].Is("ON") && j + 1 < it.Count && !it[j + 1].Is("DELETE") && !it[j + 1].Is("UPDATE")) { j++; continue; }
                    keep.Add(it[j]);
                }
                defs.Add(Lexer.Join(keep));
                continue;
            }
            defs.Add(ColumnDef(it, c, name.V, idents));
        }
        var q = temp ? "TEMP " : "";
        var qual = temp ? "" : $"\"{Alias(cat)}\".";
        Query($"CREATE {q}TABLE {qual}\"{name.V}\" ({string.Join(", ", defs)})", null);
        foreach (var col in idents)
            Query($"CREATE TRIGGER {qual}\"ident__{name.V}__{col}\" AFTER INSERT ON \"{name.V}\" FOR EACH ROW WHEN NEW.\"{col}\" IS NULL " +
                  $"BEGIN UPDATE \"{name.V}\" SET \"{col}\" = (SELECT IFNULL(MAX(\"{col}\"), 0) + 1 FROM \"{name.V}\") WHERE rowid = NEW.rowid; END", null);
        Catalogs.Invalidate(cat);
    }

    string ColumnDef(List<Tok> it, Ctx c, string table, List<string> idents)
    {
        int j = 1;
        var type = Proc.ReadType(it, ref j);
        if (type.StartsWith("identity")) throw SqlErr.Syntax("IDENTITY");
        var decl = type.Replace("(max)", "(-1)");
        bool ident = false;
        var rest = new List<string>();
        for (; j < it.Count; j++)
        {
            var k = it[j];
            if (k.Is("IDENTITY")) { ident = true; if (j + 1 < it.Count && it[j + 1].Op("(")) while (!it[j].Op(")")) j++; continue; }
            if (k.Is("COLLATE") || k.Is("CONSTRAINT")) { j++; continue; }
            if (k.Is("CLUSTERED") || k.Is("NONCLUSTERED") || k.Is("ROWGUIDCOL") || k.Is("SPARSE")) continue;
            if (k.Is("DEFAULT"))
            {
                int st = ++j, d = 0;
                for (; j < it.Count; j++)
                {
                    if (it[j].Op("(")) d++; else if (it[j].Op(")")) d--;
                    else if (d == 0 && (it[j].Is("NOT") || it[j].Is("NULL") || it[j].Is("PRIMARY") || it[j].Is("UNIQUE") || it[j].Is("CONSTRAINT") || it[j].Is("CHECK") || it[j].Is("REFERENCES") || it[j].Is("IDENTITY") || it[j].Is("COLLATE"))) break;
                }
                rest.Add("DEFAULT (" + Tr(it.GetRange(st, j - st), c, new()) + ")");
                j--; continue;
            }
            rest.Add(k.ToString());
        }
        if (ident)
        {
            idents?.Add(it[0].V);
            for (int x = 0; x + 1 < rest.Count; x++) if (rest[x].Equals("NOT", StringComparison.OrdinalIgnoreCase) && rest[x + 1].Equals("NULL", StringComparison.OrdinalIgnoreCase)) { rest.RemoveRange(x, 2); x--; }
        }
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
        return (db ? parts[0].V : c.Cat, parts[^1].V);
    }
}
