// Stand-in for SQL Server used by this project's tests and runs (not a real server): T-SQL statement text to SQLite text.
partial class Session
{
    public string Tr(List<Tok> src, Ctx c, Dictionary<string, object> binds) => new Translator(this, c, binds, src).Run();
}

class Translator
{
    static readonly HashSet<string> TablePrev = new() { "FROM", "JOIN", "INTO", "UPDATE", "TABLE", "DELETE", "INSERT" };
    static readonly HashSet<string> FromEnd = new() { "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "ON", "SET", "SELECT", "EXCEPT", "INTERSECT", "VALUES", "WHEN", "LIMIT" };
    static readonly HashSet<string> StrFns = new() { "UPPER", "LOWER", "LTRIM", "RTRIM", "SUBSTRING", "LEFT", "RIGHT", "REPLACE", "CHAR", "NCHAR", "SPACE", "REPLICATE", "STR" };
    const string NowSql = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')";

    readonly Session S; readonly Ctx C; readonly Dictionary<string, object> B; readonly List<Tok> t;
    readonly List<(string Cat, string Table)> refs = new();
    readonly Dictionary<int, string> forced = new();
    int syn;

    public Translator(Session s, Ctx c, Dictionary<string, object> b, List<Tok> src) { S = s; C = c; B = b; t = new List<Tok>(src); }

    public string Run()
    {
        FindRefs();
        MapInsert();
        Coerce();
        return Emit(0, t.Count);
    }

    static bool Dbo(Tok k) => k.Name && k.V.Equals("dbo", StringComparison.OrdinalIgnoreCase);
    bool Dot(int i) => i >= 0 && i < t.Count && t[i].Op(".");

    void FindRefs()
    {
        for (int i = 0; i < t.Count; i++)
        {
            if (!t[i].Name || (i + 1 < t.Count && t[i + 1].Op("(") && !(i > 0 && (t[i - 1].Is("INTO") || t[i - 1].Is("INSERT") || Dot(i - 1))))) continue;
            string cat;
            if (i >= 3 && Dot(i - 1) && Dot(i - 2) && t[i - 3].Name) cat = t[i - 3].V;
            else if (i >= 4 && Dot(i - 1) && Dbo(t[i - 2]) && Dot(i - 3) && t[i - 4].Name) cat = t[i - 4].V;
            else if (i >= 2 && Dot(i - 1) && Dbo(t[i - 2])) cat = C.Cat;
            else if (Dot(i - 1) || Dot(i + 1)) continue;
            else cat = C.Cat;
            if (S.Sch(cat).Tables.ContainsKey(t[i].V)) refs.Add((cat, t[i].V));
        }
    }

    string ColType(string col)
    {
        foreach (var (cat, table) in refs) { var d = S.Sch(cat).Decl(table, col); if (d != null) return d; }
        return null;
    }

    int Match(int i)
    {
        for (int d = 0; i < t.Count; i++) { if (t[i].Op("(")) d++; else if (t[i].Op(")") && --d == 0) return i; }
        throw SqlErr.Syntax("(");
    }

    int MatchBack(int j)
    {
        for (int d = 0; j >= 0; j--) { if (t[j].Op(")")) d++; else if (t[j].Op("(") && --d == 0) return j; }
        return -1;
    }

    int FindAs(int from, int to)
    {
        for (int i = from, d = 0; i < to; i++) { if (t[i].Op("(")) d++; else if (t[i].Op(")")) d--; else if (d == 0 && t[i].Is("AS")) return i; }
        throw SqlErr.Syntax("CAST");
    }

    // INSERT ... (cols) VALUES (...): each plain value gets its column's declared type.
    void MapInsert()
    {
        if (t.Count == 0 || !t[0].Is("INSERT")) return;
        int j = 1; if (j < t.Count && t[j].Is("INTO")) j++;
        while (j < t.Count && (t[j].Name || t[j].Op("."))) j++;
        var (cat, table) = S.InsertTarget(t, C);
        if (table == null || !S.Sch(cat).Tables.TryGetValue(table, out var tcols)) return;
        var cols = new List<string>();
        if (j < t.Count && t[j].Op("("))
        {
            int m = Match(j);
            for (int k = j + 1; k < m; k++) if (t[k].Name) cols.Add(t[k].V);
            j = m + 1;
        }
        else cols = tcols.Select(x => x.Col).ToList();
        if (j >= t.Count || !t[j].Is("VALUES")) return;
        j++;
        while (j < t.Count && t[j].Op("("))
        {
            int m = Match(j), n = 0, st = j + 1;
            for (int k = j + 1, d = 0; k <= m; k++)
            {
                if (k < m && t[k].Op("(")) d++; else if (k < m && t[k].Op(")")) d--;
                if (k < m && (d > 0 || !t[k].Op(","))) continue;
                int v = k - st == 2 && t[st].Op("-") ? st + 1 : st;
                if (k - st >= 1 && k - v == 1 && n < cols.Count) { var decl = S.Sch(cat).Decl(table, cols[n]); if (decl != null) forced[v] = decl; }
                n++; st = k + 1;
            }
            j = m + 1;
            if (j < t.Count && t[j].Op(",")) j++;
        }
    }

    static bool Cmp(Tok k) => k.K == K.Op && k.V is "=" or "<>" or "!=" or "<" or ">" or "<=" or ">=";

    string CtxDecl(int i)
    {
        if (forced.TryGetValue(i, out var d)) return d;
        string col = null;
        if (i >= 2 && Cmp(t[i - 1]) && t[i - 2].Name) col = t[i - 2].V;
        else if (i + 2 < t.Count && Cmp(t[i + 1]) && t[i + 2].Name && !(i + 3 < t.Count && t[i + 3].Op("(")))
            col = i + 4 < t.Count && Dot(i + 3) ? t[i + 4].V : t[i + 2].V;
        else if (i >= 2 && t[i - 1].Is("BETWEEN") && t[i - 2].Name) col = t[i - 2].V;
        else if (i >= 4 && t[i - 1].Is("AND") && t[i - 3].Is("BETWEEN") && t[i - 4].Name) col = t[i - 4].V;
        return col == null ? null : ColType(col);
    }

    // Text compared with or stored into a typed column is read as SQL Server would: dates, '' as 0, quoted numbers.
    void Coerce()
    {
        for (int i = 0; i < t.Count; i++)
        {
            var k = t[i];
            if (k.K != K.Str && (k.K != K.Var || k.V.StartsWith("@"))) continue;
            var decl = CtxDecl(i);
            if (decl == null) continue;
            char kind = Conv.Kind(decl).Kind;
            if (kind == 's' || kind == 'x') continue;
            if (k.K == K.Str)
            {
                var v = k.V.Trim();
                if (kind == 't') { var iso = v == "" ? "1900-01-01 00:00:00.000" : Conv.ToIso(v); if (iso != null) t[i] = new Tok(K.Str, Conv.Base(decl) == "date" ? iso[..10] + " 00:00:00.000" : iso); }
                else if (v == "") t[i] = new Tok(K.Num, "0");
                else if (System.Text.RegularExpressions.Regex.IsMatch(v, @"^[-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?$")) t[i] = new Tok(K.Num, v.TrimStart('+'));
            }
            else if (C.V.TryGetValue(k.V.ToLowerInvariant(), out var var) && var.Val is string)
            {
                try { t[i] = new Tok(K.Var, Bind(Conv.Coerce(var.Val, decl))[1..]); } catch (SqlErr) { }
            }
        }
    }

    string Bind(object v) { var n = "__b" + syn++; B[n] = v; return "@" + n; }

    string VarRef(Tok k)
    {
        var n = k.V.ToLowerInvariant();
        if (n.StartsWith("@"))
            return n switch
            {
                "@rowcount" => Bind(S.RowCount), "@identity" => Bind(S.Identity), "@error" => "0", "@trancount" => S.TranCount.ToString(),
                "@spid" => "51", "@version" => "'Microsoft SQL Server (stand-in)'", _ => throw new SqlErr(137, $"Must declare the scalar variable \"@{n}\".", 15)
            };
        if (!B.ContainsKey(n)) B[n] = C.Get(n).Val;
        return "@" + n;
    }

    bool Stringy(int j, bool left)
    {
        if (j < 0 || j >= t.Count) return false;
        var k = t[j];
        if (k.K == K.Str) return true;
        if (k.K == K.Var)
        {
            var n = k.V.ToLowerInvariant();
            if (C.V.TryGetValue(n, out var v)) return Conv.Kind(v.Type).Kind == 's';
            return B.TryGetValue(n, out var bv) && bv is string;
        }
        if (left && k.Op(")")) { int m = MatchBack(j); return m > 0 && StrFn(m - 1); }
        if (!k.Name) return false;
        if (!left && j + 1 < t.Count && t[j + 1].Op("(")) return StrFn(j);
        if (!left && j + 2 < t.Count && Dot(j + 1)) k = t[j + 2];
        var d = ColType(k.V);
        return d != null && Conv.Kind(d).Kind == 's';
    }

    bool StrFn(int f)
    {
        if (f < 0 || !t[f].Name) return false;
        var u = t[f].U;
        if (StrFns.Contains(u)) return true;
        if (u == "CONVERT" && f + 2 < t.Count) return Conv.Kind(t[f + 2].V).Kind == 's';
        if (u == "CAST") { int m = Match(f + 1), a = FindAs(f + 2, m); return Conv.Kind(t[a + 1].V).Kind == 's'; }
        return false;
    }

    string Qual(Tok k)
    {
        if (Catalogs.Key(C.Cat) == S.MainKey || !S.Sch(C.Cat).Tables.ContainsKey(k.V)) return k.ToString();
        return $"\"{S.Alias(C.Cat)}\"." + k;
    }

    string Emit(int from, int to)
    {
        var o = new List<string>();
        var inFrom = new List<bool> { false };
        var lim = new List<string> { null };
        for (int i = from; i < to; i++)
        {
            var k = t[i];
            Tok prev = i > from ? t[i - 1] : null, next = i + 1 < to ? t[i + 1] : null;
            bool tablePos = prev != null && ((prev.K == K.Id && TablePrev.Contains(prev.U)) || (prev.Op(",") && inFrom[^1]));
            if (k.Op("(")) { inFrom.Add(false); lim.Add(null); o.Add("("); continue; }
            if (k.Op(")"))
            {
                if (lim.Count > 1) { if (lim[^1] != null) o.Add("LIMIT " + lim[^1]); lim.RemoveAt(lim.Count - 1); inFrom.RemoveAt(inFrom.Count - 1); }
                o.Add(")"); continue;
            }
            if (k.Op("+")) { o.Add(Stringy(i - 1, true) || Stringy(i + 1, false) ? "||" : "+"); continue; }
            if (k.K == K.Str) { o.Add(prev != null && prev.Is("AS") ? new Tok(K.QId, k.V).ToString() : k.ToString()); continue; }
            if (k.K == K.Var) { o.Add(VarRef(k)); continue; }
            if (!k.Name) { o.Add(k.ToString()); continue; }
            if (next != null && next.Op("."))
            {
                int j = i; var parts = new List<Tok>();
                while (true)
                {
                    if (j < to && t[j].Name) parts.Add(t[j++]); else parts.Add(null);
                    if (j < to && t[j].Op(".")) { j++; continue; }
                    break;
                }
                if (j < to && t[j].Op("(") && !tablePos) o.Add(parts[^1].ToString());
                else if (parts.Count >= 3 && parts[^1] != null && parts[^3] != null) o.Add($"\"{S.Alias(parts[^3].V)}\"." + parts[^1]);
                else if (parts.Count == 2 && parts[0] != null && Dbo(parts[0]) && parts[1] != null) o.Add(tablePos ? Qual(parts[1]) : parts[1].ToString());
                else o.Add(string.Join(".", parts.Select(p => p?.ToString() ?? "")));
                i = j - 1; continue;
            }
            if (k.K == K.Id)
            {
                string u = k.U;
                if (u is "FROM" or "JOIN") inFrom[^1] = true; else if (FromEnd.Contains(u)) inFrom[^1] = false;
                if (u == "INSERT" && (next == null || !next.Is("INTO"))) { o.Add("INSERT INTO"); continue; }
                if (u == "DELETE" && (next == null || !next.Is("FROM"))) { o.Add("DELETE FROM"); continue; }
                if (u == "TOP" && prev != null && (prev.Is("SELECT") || prev.Is("DISTINCT")) && next != null)
                {
                    if (next.Op("(")) { int m = Match(i + 1); lim[^1] = Emit(i + 2, m); i = m; }
                    else { lim[^1] = next.K == K.Var ? VarRef(next) : next.V; i++; }
                    continue;
                }
                if (u == "WITH" && next != null && next.Op("(") && i + 2 < to && (t[i + 2].Is("NOLOCK") || t[i + 2].Is("ROWLOCK") || t[i + 2].Is("UPDLOCK"))) { i = Match(i + 1); continue; }
                if (u == "CURRENT_TIMESTAMP") { o.Add(NowSql); continue; }
                if (next != null && next.Op("("))
                {
                    switch (u)
                    {
                        case "GETDATE": case "SYSDATETIME": case "GETUTCDATE": o.Add(NowSql); i = Match(i + 1); continue;
                        case "NEWID": o.Add("lower(hex(randomblob(16)))"); i = Match(i + 1); continue;
                        case "SCOPE_IDENTITY": o.Add(Bind(S.Identity)); i = Match(i + 1); continue;
                        case "ERROR_MESSAGE": o.Add(Bind(S.LastError?.Message)); i = Match(i + 1); continue;
                        case "ERROR_NUMBER": o.Add(Bind((long?)S.LastError?.Number)); i = Match(i + 1); continue;
                        case "ISNULL": o.Add("ifnull"); continue;
                        case "LEN": o.Add("tlen"); continue;
                        case "SUBSTRING": o.Add("substr"); continue;
                        case "CHARINDEX": case "LEFT": case "RIGHT": case "YEAR": case "MONTH": case "DAY": o.Add("t" + u.ToLowerInvariant()); continue;
                        case "DATEADD": case "DATEDIFF": case "DATEPART":
                            o.Add("t" + u.ToLowerInvariant()); o.Add("("); o.Add("'" + t[i + 2].V + "'");
                            inFrom.Add(false); lim.Add(null); i += 2; continue;
                        case "CONVERT":
                            {
                                int m = Match(i + 1), c = i + 2;
                                for (int d = 0; c < m; c++) { if (t[c].Op("(")) d++; else if (t[c].Op(")")) d--; else if (d == 0 && t[c].Op(",")) break; }
                                var type = string.Concat(t.GetRange(i + 2, c - i - 2).Select(x => x.V));
                                o.Add($"tconvert('{type}', {Emit(c + 1, m)})"); i = m; continue;
                            }
                        case "CAST":
                            {
                                int m = Match(i + 1), a = FindAs(i + 2, m);
                                var type = string.Concat(t.GetRange(a + 1, m - a - 1).Select(x => x.V));
                                o.Add($"tconvert('{type}', {Emit(i + 2, a)})"); i = m; continue;
                            }
                    }
                    o.Add(k.ToString()); continue;
                }
            }
            o.Add(tablePos ? Qual(k) : k.ToString());
        }
        if (lim[0] != null) o.Add("LIMIT " + lim[0]);
        return string.Join(" ", o);
    }
}
