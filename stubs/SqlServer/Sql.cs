// Stand-in for SQL Server used by this project's tests and runs (not a real server): T-SQL lexer and statement parser.
using System.Text;

enum K { Id, QId, Str, Num, Var, Op }

record Tok(K K, string V)
{
    public bool Is(string w) => K == K.Id && string.Equals(V, w, StringComparison.OrdinalIgnoreCase);
    public bool Op(string o) => K == K.Op && V == o;
    public bool Name => K == K.Id || K == K.QId;
    public string U => V.ToUpperInvariant();
    public override string ToString() => K switch
    {
        K.QId or K.Id when K == K.QId || V.StartsWith('#') => "\"" + V.Replace("\"", "\"\"") + "\"",
        K.Str => "'" + V.Replace("'", "''") + "'",
        K.Var => "@" + V.ToLowerInvariant(),
        _ => V
    };
}

class SqlErr : Exception
{
    public int Number; public byte Class;
    public SqlErr(int n, string m, byte c = 16) : base(m) { Number = n; Class = c; }
    public static SqlErr Syntax(string near) => new(102, $"Incorrect syntax near '{near}'.", 15);
}

static class Lexer
{
    static bool IdChar(char c) => char.IsLetterOrDigit(c) || c == '_' || c == '#' || c == '$' || c == '@';

    public static List<Tok> Lex(string s)
    {
        var r = new List<Tok>();
        int i = 0, n = s.Length;
        while (i < n)
        {
            char c = s[i];
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
            if (c == '/' && i + 1 < n && s[i + 1] == '*') { int e = s.IndexOf("*/", i + 2); i = e < 0 ? n : e + 2; continue; }
            if ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'') { i++; continue; }
            if (c == '\'' || c == '[' || c == '"')
            {
                char close = c == '[' ? ']' : c;
                var sb = new StringBuilder(); i++;
                while (true)
                {
                    if (i >= n) throw new SqlErr(105, $"Unclosed quotation mark after the character string '{sb}'.", 15);
                    if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; }
                    sb.Append(s[i++]);
                }
                r.Add(new Tok(c == '\'' ? K.Str : K.QId, sb.ToString()));
                continue;
            }
            if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
            {
                int st = i;
                if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X')) { i += 2; while (i < n && Uri.IsHexDigit(s[i])) i++; }
                else
                {
                    while (i < n && char.IsDigit(s[i])) i++;
                    if (i < n && s[i] == '.') { i++; while (i < n && char.IsDigit(s[i])) i++; }
                    if (i + 1 < n && (s[i] == 'e' || s[i] == 'E') && (char.IsDigit(s[i + 1]) || ((s[i + 1] == '-' || s[i + 1] == '+') && i + 2 < n && char.IsDigit(s[i + 2]))))
                    { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                }
                r.Add(new Tok(K.Num, s[st..i]));
                continue;
            }
            if (c == '@')
            {
                int st = i; i++;
                if (i < n && s[i] == '@') i++;
                while (i < n && IdChar(s[i])) i++;
                r.Add(new Tok(K.Var, s[(st + 1)..i]));
                continue;
            }
            if (char.IsLetter(c) || c == '_' || c == '#')
            {
                int st = i;
                while (i < n && IdChar(s[i])) i++;
                r.Add(new Tok(K.Id, s[st..i]));
                continue;
            }
            if (i + 1 < n)
            {
                string two = s.Substring(i, 2);
                if (two is "<=" or ">=" or "<>" or "!=" or "!<" or "!>" or "||" or "+=" or "-=")
                { r.Add(new Tok(K.Op, two == "!<" ? ">=" : two == "!>" ? "<=" : two)); i += 2; continue; }
            }
            r.Add(new Tok(K.Op, c.ToString()));
            i++;
        }
        return r;
    }

    public static string Join(IEnumerable<Tok> t) => string.Join(" ", t);
}

class St
{
    public string Kind;            // SQL, IF, WHILE, BLOCK, TRY, DECLARE, SET, EXEC, EXECSTR, RETURN, TRAN, USE, RAISE, BREAK, CONTINUE, NOP
    public List<Tok> T = new();
    public List<St> Body = new();
    public St Then, Else;
    public string Name, Cat, Op;
    public List<(string Name, string Type, List<Tok> Init)> Decls = new();
    public List<(string Name, List<Tok> Val)> Args = new();
}

class Parser
{
    static readonly HashSet<string> Starts = new(StringComparer.OrdinalIgnoreCase)
    { "INSERT", "DELETE", "IF", "ELSE", "BEGIN", "DECLARE", "EXEC", "EXECUTE", "RETURN", "WHILE", "PRINT", "CREATE", "DROP", "ALTER",
      "TRUNCATE", "USE", "COMMIT", "ROLLBACK", "BREAK", "CONTINUE", "RAISERROR", "UPDATE", "SELECT", "SET", "END", "GO" };

    public static bool IsKeyword(Tok t) => t.K == K.Id && (Starts.Contains(t.V) || t.Is("WITH"));

    readonly List<Tok> t; int p;
    public Parser(List<Tok> toks) { t = toks; }

    public static List<St> Parse(List<Tok> toks) => new Parser(toks).All();

    List<St> All()
    {
        var l = new List<St>();
        while (p < t.Count) { if (t[p].Op(";")) { p++; continue; } l.Add(Stmt()); }
        return l;
    }

    bool Peek(string w, int o = 0) => p + o < t.Count && t[p + o].Is(w);
    bool PeekOp(string o) => p < t.Count && t[p].Op(o);
    void SkipSemis() { while (PeekOp(";")) p++; }

    // Index of the first token after the statement that starts at `start` (kind = its first keyword).
    public int End(int start, string kind)
    {
        int depth = 0, cases = 0; bool sawSelect = false, sawValues = false, sawSet = false;
        for (int i = start; i < t.Count; i++)
        {
            var k = t[i];
            if (k.Op("(")) { depth++; continue; }
            if (k.Op(")")) { if (depth == 0) return i; depth--; continue; }
            if (depth > 0) continue;
            if (k.Op(";")) return i;
            if (k.K != K.Id) continue;
            string u = k.U;
            if (u == "CASE") { cases++; continue; }
            if (u == "END") { if (cases > 0) { cases--; continue; } return i; }
            if (u == "ELSE") { if (cases > 0) continue; return i; }
            if (u == "VALUES") sawValues = true;
            if (u == "SELECT")
            {
                var prev = i > start ? t[i - 1] : null;
                if (prev != null && (prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT"))) continue;
                if ((kind == "INSERT" || kind == "WITH") && !sawSelect && !sawValues) { sawSelect = true; continue; }
                return i;
            }
            if (u == "SET") { if (kind == "UPDATE" && !sawSet) { sawSet = true; continue; } return i; }
            if (u == "WITH" || u == "GO") { if (u == "GO") return i; continue; }
            if (Starts.Contains(u)) return i;
        }
        return t.Count;
    }

    List<Tok> Until(string kind) { int e = End(p, kind); var r = t.GetRange(p, e - p); p = e; return r; }

    public string ReadType()
    {
        if (p >= t.Count || !t[p].Name) throw SqlErr.Syntax(p < t.Count ? t[p].V : "");
        var sb = new StringBuilder(t[p++].V.ToLowerInvariant());
        if (Peek("VARYING")) p++;
        if (PeekOp("("))
        {
            while (p < t.Count && !t[p].Op(")")) sb.Append(t[p++].V.ToLowerInvariant());
            sb.Append(')'); p++;
        }
        return sb.ToString();
    }

    St Stmt()
    {
        var k = t[p];
        string u = k.K == K.Id ? k.U : "";
        var s = new St();
        switch (u)
        {
            case "BEGIN":
                p++;
                if (Peek("TRAN") || Peek("TRANSACTION"))
                {
                    p++; if (p < t.Count && t[p].Name && !IsKeyword(t[p])) p++;
                    s.Kind = "TRAN"; s.Op = "BEGIN"; return s;
                }
                bool isTry = Peek("TRY");
                if (isTry || Peek("CATCH")) p++;
                s.Kind = "BLOCK";
                while (true)
                {
                    SkipSemis();
                    if (p >= t.Count) throw SqlErr.Syntax("END");
                    if (Peek("END")) { p++; if (Peek("TRY") || Peek("CATCH")) p++; break; }
                    s.Body.Add(Stmt());
                }
                SkipSemis();
                if (isTry && Peek("BEGIN") && Peek("CATCH", 1)) { s.Kind = "TRY"; s.Else = Stmt(); }
                return s;
            case "IF":
            case "WHILE":
                p++;
                s.Kind = u; s.T = Until("IF");
                if (s.T.Count == 0) throw SqlErr.Syntax(u);
                SkipSemis();
                s.Then = Stmt();
                SkipSemis();
                if (u == "IF" && Peek("ELSE")) { p++; SkipSemis(); s.Else = Stmt(); }
                return s;
            case "DECLARE":
                p++; s.Kind = "DECLARE";
                while (true)
                {
                    if (p >= t.Count || t[p].K != K.Var) throw SqlErr.Syntax(p < t.Count ? t[p].V : "DECLARE");
                    string name = t[p++].V.ToLowerInvariant();
                    if (Peek("AS")) p++;
                    string type = ReadType();
                    List<Tok> init = null;
                    if (PeekOp("="))
                    {
                        p++; int e = End(p, "DECLARE"), d = 0, i = p;
                        for (; i < e; i++) { if (t[i].Op("(")) d++; else if (t[i].Op(")")) d--; else if (d == 0 && t[i].Op(",")) break; }
                        init = t.GetRange(p, i - p); p = i;
                    }
                    s.Decls.Add((name, type, init));
                    if (PeekOp(",")) { p++; continue; }
                    break;
                }
                return s;
            case "SET":
                p++;
                if (p < t.Count && t[p].K == K.Var && p + 1 < t.Count && (t[p + 1].Op("=") || t[p + 1].Op("+=") || t[p + 1].Op("-=")))
                {
                    s.Kind = "SET"; s.Name = t[p].V.ToLowerInvariant(); s.Op = t[p + 1].V; p += 2; s.T = Until("SET");
                    return s;
                }
                Until("SET"); s.Kind = "NOP"; return s;
            case "EXEC":
            case "EXECUTE":
                p++; return Exec();
            case "RETURN":
                p++; s.Kind = "RETURN"; s.T = Until("RETURN"); return s;
            case "COMMIT":
            case "ROLLBACK":
                p++;
                if (Peek("TRAN") || Peek("TRANSACTION") || Peek("WORK")) p++;
                if (p < t.Count && t[p].Name && !IsKeyword(t[p])) p++;
                s.Kind = "TRAN"; s.Op = u; return s;
            case "USE":
                p++; s.Kind = "USE"; s.Name = t[p++].V; return s;
            case "PRINT":
                p++; Until("PRINT"); s.Kind = "NOP"; return s;
            case "RAISERROR":
                p++; s.Kind = "RAISE"; s.T = Until("RAISERROR"); return s;
            case "BREAK":
            case "CONTINUE":
                p++; s.Kind = u; return s;
            case "SELECT": case "INSERT": case "UPDATE": case "DELETE": case "WITH": case "CREATE": case "DROP": case "ALTER": case "TRUNCATE":
                p++; s.Kind = "SQL"; s.T = t.GetRange(p - 1, End(p, u) - p + 1); p += s.T.Count - 1; return s;
        }
        if (k.Name && !IsKeyword(k)) return Exec();
        throw SqlErr.Syntax(k.V);
    }

    St Exec()
    {
        var s = new St { Kind = "EXEC" };
        if (PeekOp("(")) { s.Kind = "EXECSTR"; s.T = Until("EXEC"); return s; }
        if (p + 1 < t.Count && t[p].K == K.Var && t[p + 1].Op("=")) { s.Op = t[p].V.ToLowerInvariant(); p += 2; }
        var parts = new List<string>();
        while (true)
        {
            if (p < t.Count && t[p].Name) parts.Add(t[p++].V); else parts.Add("");
            if (PeekOp(".")) { p++; continue; }
            break;
        }
        s.Name = parts[^1];
        if (s.Name == "") throw SqlErr.Syntax(p < t.Count ? t[p].V : "EXEC");
        if (parts.Count >= 3) s.Cat = parts[^3];
        var args = Until("EXEC");
        int d = 0, st = 0;
        for (int i = 0; i <= args.Count; i++)
        {
            if (i < args.Count) { if (args[i].Op("(")) d++; else if (args[i].Op(")")) d--; if (d > 0 || !args[i].Op(",")) continue; }
            var a = args.GetRange(st, i - st); st = i + 1;
            if (a.Count == 0) { if (i == args.Count && s.Args.Count == 0) break; throw SqlErr.Syntax(","); }
            if (a[^1].Is("OUTPUT") || a[^1].Is("OUT")) a.RemoveAt(a.Count - 1);
            string name = null;
            if (a.Count > 2 && a[0].K == K.Var && a[1].Op("=")) { name = a[0].V.ToLowerInvariant(); a = a.GetRange(2, a.Count - 2); }
            s.Args.Add((name, a));
        }
        return s;
    }
}

class Proc
{
    public string Name, Cat;
    public List<(string Name, string Type, List<Tok> Def)> Params = new();
    public List<St> Body;

    // Parses "CREATE|ALTER PROC[EDURE] name params AS body".
    public static Proc Parse(string text, string cat)
    {
        var t = Lexer.Lex(text);
        int p = 2;
        var pr = new Proc { Cat = cat };
        while (p < t.Count && t[p].Name) { pr.Name = t[p++].V; if (p < t.Count && t[p].Op(".")) p++; else break; }
        if (p < t.Count && t[p].Op(";")) p++;
        bool paren = p < t.Count && t[p].Op("(");
        if (paren) p++;
        while (p < t.Count && t[p].K == K.Var)
        {
            string name = t[p++].V.ToLowerInvariant();
            if (t[p].Is("AS")) p++;
            string type = ReadType(t, ref p);
            List<Tok> def = null;
            if (p < t.Count && t[p].Op("="))
            {
                p++; int st = p;
                if (t[p].Op("-") || t[p].Op("+")) p++;
                p++;
                def = t.GetRange(st, p - st);
            }
            while (p < t.Count && (t[p].Is("OUTPUT") || t[p].Is("OUT") || t[p].Is("READONLY"))) p++;
            pr.Params.Add((name, type, def));
            if (p < t.Count && t[p].Op(",")) p++;
        }
        if (paren && p < t.Count && t[p].Op(")")) p++;
        if (p < t.Count && t[p].Is("WITH")) { p++; while (p < t.Count && !t[p].Is("AS")) p++; }
        if (p >= t.Count || !t[p].Is("AS")) throw SqlErr.Syntax(p < t.Count ? t[p].V : pr.Name);
        pr.Body = Parser.Parse(t.GetRange(p + 1, t.Count - p - 1));
        return pr;
    }

    public static string ReadType(List<Tok> t, ref int p)
    {
        var sb = new StringBuilder(t[p++].V.ToLowerInvariant());
        if (p < t.Count && t[p].Op("("))
        {
            while (p < t.Count && !t[p].Op(")")) sb.Append(t[p++].V.ToLowerInvariant());
            sb.Append(')'); p++;
        }
        return sb.ToString();
    }
}
