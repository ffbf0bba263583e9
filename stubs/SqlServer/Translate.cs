// Stand-in for SQL Server used by this project's tests and runs (not a real server): T-SQL statement text to SQLite text.
partial class Session
{
    public string Tr(List<Tok> src, Ctx c, Dictionary<string, object> binds) => new Translator(this, c, binds, src).Run();
}

class Translator
{
    static readonly HashSet<string> TablePrev = new() { "FROM", "JOIN", "INTO", "UPDATE", "DELETE" };
    static readonly HashSet<string> FromEnd = new() { "WHERE", "GROUP", "ORDER", "HAVING", "UNION", "ON", "SET", "SELECT", "VALUES", "WHEN" };
    const string NowSql = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')";

    readonly Session S; readonly Ctx C; readonly Dictionary<string, object> B; readonly List<Tok> t;
    readonly List<(string Cat, string Table)> refs = new();
    readonly Dictionary<int, string> forced = new();
    int syn;

    public Translator(Session s, Ctx c, Dictionary<string, object> b, List<Tok> src) { S = s; C = c; B = b; t = new List<Tok>(src); }

    public string Run()
    {
        NestJoins();
        FindRefs();
        MapInsert();
        Coerce();
        return Emit(0, t.Count);
    }

    // T-SQL nests a join by giving its ON after the inner join's (A JOIN B JOIN C ON x ON y);
    // SQLite wants that inner join in parentheses: A JOIN (B JOIN C ON x) ON y.
    void NestJoins()
    {
        var open = new List<List<(int At, bool Nested)>> { new() };
        var wraps = new List<(int At, Tok Tok)>();
        for (int i = 0; i < t.Count; i++)
        {
            if (t[i].Op("(")) open.Add(new());
            else if (t[i].Op(")")) { if (open.Count > 1) open.RemoveAt(open.Count - 1); }
            else if (t[i].Is("JOIN"))
            {
                var s = open[^1];
                if (s.Count > 0) s[^1] = (s[^1].At, true);
                s.Add((i + 1, false));
            }
            else if (t[i].Is("ON") && open[^1].Count > 0)
            {
                var s = open[^1];
                var (at, nested) = s[^1];
                s.RemoveAt(s.Count - 1);
                if (nested) { wraps.Add((i, new Tok(K.Op, ")"))); wraps.Add((at, new Tok(K.Op, "("))); }
            }
        }
        foreach (var (at, tok) in wraps.OrderByDescending(w => w.At)) t.Insert(at, tok);
    }

    static bool Dbo(Tok k) => k.Name && k.V.Equals("dbo", StringComparison.OrdinalIgnoreCase);
    bool Dot(int i) => i >= 0 && i < t.Count && t[i].Op(".");

    void FindRefs()
    {
        for (int i = 0; i < t.Count; i++)
        {
            if (!t[i].Name || (i + 1 < t.Count && t[i + 1].Op("(") && !(i > 0 && (t[i - 1].Is("INTO") || Dot(i - 1))))) continue;
            string cat;
            if (i >= 3 && Dot(i - 1) && Dot(i - 2) && t[i - 3].Name) cat = t[i - 3].V;
            else if (i >= 4 && Dot(i - 1) && Dbo(t[i - 2]) && Dot(i - 3) && t[i - 4].Name) cat = t[i - 4].V;
            else if (i >= 2 && Dot(i - 1) && Dbo(t[i - 2])) cat = C.Cat;
            else if (Dot(i - 1) || Dot(i + 1)) continue;
            else cat = C.Cat;
            if (S.Sch(cat).Tables.ContainsKey(t[i].V)) refs.Add((cat, t[i].V));
            else if (S.Sch(cat).Syn.TryGetValue(t[i].V, out var syn)) refs.Add(syn);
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
        return col == null ? null : ColType(col);
    }

    // Text compared with or stored into a typed column is read as SQL Server would: dates, '' as 0, quoted numbers.
    void Coerce()
    {
        for (int i = 0; i < t.Count; i++)
        {
            var k = t[i];
            if (k.K != K.Str && k.K != K.Var) continue;
            var decl = CtxDecl(i);
            if (decl == null) continue;
            char kind = Conv.Kind(decl).Kind;
            if (kind == 's' || kind == 'x') continue;
            if (k.K == K.Str)
            {
                var v = k.V.Trim();
                if (kind == 't') { var iso = v == "" ? "1900-01-01 00:00:00.000" : Conv.ToIso(v); if (iso != null) t[i] = new Tok(K.Str, Conv.Base(decl) == "date" ? iso[..10] + " 00:00:00.000" : iso); }
                else if (v == "") t[i] = new Tok(K.Num, "0");
                else if (System.Text.RegularExpressions.Regex.IsMatch(v, @"^-?\d+(\.\d+)?$")) t[i] = new Tok(K.Num, v);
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
        if (u == "UPPER") return true;
        if (u == "CONVERT" && f + 2 < t.Count) return Conv.Kind(t[f + 2].V).Kind == 's';
        return false;
    }

    string Qual(Tok k)
    {
        if (S.Sch(C.Cat).Syn.TryGetValue(k.V, out var syn)) return $"\"{S.Alias(syn.Cat)}\".\"{syn.Table}\"";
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
            // The '+' operator becomes '||' whenever a neighbouring operand looks like text, so
            // '1' + 2 concatenates to '12' here, while SQL Server converts the text by data type
            // precedence and returns 3.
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
                // With three or more parts, only the first and last parts are used and the middle
                // part is dropped, so a schema other than dbo names the same table as dbo here,
                // while in SQL Server it names a different table.
                if (parts.Count >= 3 && parts[^1] != null && parts[^3] != null) o.Add($"\"{S.Alias(parts[^3].V)}\"." + parts[^1]);
                else if (parts.Count == 2 && parts[0] != null && Dbo(parts[0]) && parts[1] != null) o.Add(tablePos ? Qual(parts[1]) : parts[1].ToString());
                else o.Add(string.Join(".", parts.Select(p => p?.ToString() ?? "")));
                i = j - 1; continue;
            }
            if (k.K == K.Id)
            {
                string u = k.U;
                if (u is "FROM" or "JOIN") inFrom[^1] = true; else if (FromEnd.Contains(u)) inFrom[^1] = false;
                if (u == "DELETE" && (next == null || !next.Is("FROM"))) { o.Add("DELETE FROM"); continue; }
                if (u == "TOP" && prev != null && prev.Is("SELECT") && next != null)
                {
                    // TOP n or TOP(n), with n a number.
                    int n = next.Op("(") ? i + 2 : i + 1;
                    // Only a numeric literal is accepted after TOP here, so TOP (@n) raises a
                    // syntax error, while SQL Server also takes a variable or expression in
                    // parentheses.
                    if (n >= to || t[n].K != K.Num || (next.Op("(") && (n + 1 >= to || !t[n + 1].Op(")")))) throw SqlErr.Syntax("TOP");
                    lim[^1] = t[n].V; i = next.Op("(") ? n + 1 : n;
                    continue;
                }
                if (next != null && next.Op("(") && !tablePos)
                {
                    switch (u)
                    {
                        case "GETDATE": o.Add(NowSql); i = Match(i + 1); continue;
                        // ISNULL becomes SQLite's ifnull, which returns whichever argument it
                        // picks unchanged, while SQL Server's ISNULL converts the result to the
                        // type of its first argument.
                        case "ISNULL": o.Add("ifnull"); continue;
                        case "CONVERT":
                            {
                                // CONVERT(varchar, x[, 105]) or CONVERT(date, x).
                                int m = Match(i + 1), c = i + 3, e = c + 1;
                                string type = t[i + 2].U;
                                // Only CONVERT to varchar or date is accepted, with no length such
                                // as varchar(10), and a style only with varchar and only 105; SQL
                                // Server accepts other target types, lengths and styles.
                                if (!(type is "VARCHAR" or "DATE") || c >= m || !t[c].Op(",")) throw SqlErr.Syntax("CONVERT");
                                for (int d = 0; e < m; e++) { if (t[e].Op("(")) d++; else if (t[e].Op(")")) d--; else if (d == 0 && t[e].Op(",")) break; }
                                bool style = e < m;
                                if (style && (type != "VARCHAR" || e + 2 != m || t[e + 1].V != "105")) throw SqlErr.Syntax("CONVERT");
                                o.Add($"tconvert('{type.ToLowerInvariant()}', {Emit(c + 1, e)}, {(style ? 105 : 0)})"); i = m; continue;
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
