// Stand-in for SQL Server used by this project's tests and runs (not a real server): T-SQL lexer and statement parser.
using System.Text;

/// <summary>
/// Splits T-SQL text into tokens and groups them into a statement tree of blocks, IF/ELSE, DECLARE,
/// SET, EXEC and plain SQL statements. The end of a plain statement is found by scanning for the
/// next statement keyword outside brackets. Proc uses both to read a CREATE PROCEDURE header and
/// body.
/// </summary>
enum K { Id, QId, Str, Num, Var, Op }

record Tok(K K, string V)
{
    public bool Is(string w) => K == K.Id && string.Equals(V, w, StringComparison.OrdinalIgnoreCase);
    public bool Op(string o) => K == K.Op && V == o;
    public bool Name => K == K.Id || K == K.QId;
    public string U => V.ToUpperInvariant();
    public override string ToString() => K switch
    {
        K.QId => "\"" + V.Replace("\"", "\"\"") + "\"",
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
    static bool IdChar(char c) => char.IsLetterOrDigit(c) || c == '_';

    public static List<Tok> Lex(string s)
    {
        var r = new List<Tok>();
        int i = 0, n = s.Length;
        while (i < n)
        {
            char c = s[i];
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
            // Double-quoted text is not read as an identifier, and N'...' lexes as an identifier N
            // followed by a string, unlike SQL Server, which treats each as a single token (with
            // QUOTED_IDENTIFIER on for the former).
            if (c == '\'' || c == '[')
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
            if (char.IsDigit(c))
            {
                int st = i;
                while (i < n && char.IsDigit(s[i])) i++;
                // Exponent literals such as 1e5 are not read as one number, unlike SQL Server
                // float literals; here they split into 1 and an identifier e5.
                if (i < n && s[i] == '.') { i++; while (i < n && char.IsDigit(s[i])) i++; }
                r.Add(new Tok(K.Num, s[st..i]));
                continue;
            }
            if (c == '@')
            {
                int st = ++i;
                while (i < n && IdChar(s[i])) i++;
                if (i == st) throw SqlErr.Syntax("@");
                r.Add(new Tok(K.Var, s[st..i]));
                continue;
            }
            if (char.IsLetter(c) || c == '_')
            {
                int st = i;
                while (i < n && IdChar(s[i])) i++;
                r.Add(new Tok(K.Id, s[st..i]));
                continue;
            }
            if (i + 1 < n)
            {
                string two = s.Substring(i, 2);
                if (two is "<=" or ">=" or "<>" or "!=") { r.Add(new Tok(K.Op, two)); i += 2; continue; }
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
    public string Kind;            // SQL, IF, BLOCK, DECLARE, SET, EXEC, NOP
    public List<Tok> T = new();
    public List<St> Body = new();
    public St Then, Else;
    public string Name, Cat;
    public List<(string Name, string Type, List<Tok> Init)> Decls = new();
    public List<List<Tok>> Args = new();
}

class Parser
{
    static readonly HashSet<string> Starts = new(StringComparer.OrdinalIgnoreCase)
    { "INSERT", "DELETE", "IF", "ELSE", "BEGIN", "DECLARE", "EXEC", "EXECUTE", "CREATE", "UPDATE", "SELECT", "SET", "END" };

    readonly List<Tok> t; int p;
    public Parser(List<Tok> toks) { t = toks; }

    public static List<St> Parse(List<Tok> toks) => new Parser(toks).All();

    List<St> All()
    {
        var l = new List<St>();
        while (p < t.Count) { if (t[p].Op(";")) { p++; continue; } l.Add(Stmt()); }
        return l;
    }

    bool Peek(string w) => p < t.Count && t[p].Is(w);
    bool PeekOp(string o) => p < t.Count && t[p].Op(o);
    void SkipSemis() { while (PeekOp(";")) p++; }

    // Index of the first token after the statement that starts at `start` (kind = its first keyword).
    int End(int start, string kind)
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
                if (prev != null && (prev.Is("UNION") || prev.Is("ALL"))) continue;
                if (kind == "INSERT" && !sawSelect && !sawValues) { sawSelect = true; continue; }
                return i;
            }
            if (u == "SET") { if (kind == "UPDATE" && !sawSet) { sawSet = true; continue; } return i; }
            if (Starts.Contains(u)) return i;
        }
        return t.Count;
    }

    List<Tok> Until(string kind) { int e = End(p, kind); var r = t.GetRange(p, e - p); p = e; return r; }

    St Stmt()
    {
        var k = t[p];
        string u = k.K == K.Id ? k.U : "";
        var s = new St();
        switch (u)
        {
            case "BEGIN":
                p++;
                s.Kind = "BLOCK";
                while (true)
                {
                    SkipSemis();
                    if (p >= t.Count) throw SqlErr.Syntax("END");
                    if (Peek("END")) { p++; break; }
                    s.Body.Add(Stmt());
                }
                return s;
            case "IF":
                p++;
                s.Kind = u; s.T = Until("IF");
                if (s.T.Count == 0) throw SqlErr.Syntax(u);
                SkipSemis();
                s.Then = Stmt();
                SkipSemis();
                if (Peek("ELSE")) { p++; SkipSemis(); s.Else = Stmt(); }
                return s;
            case "DECLARE":
                p++; s.Kind = "DECLARE";
                while (true)
                {
                    if (p >= t.Count || t[p].K != K.Var) throw SqlErr.Syntax(p < t.Count ? t[p].V : "DECLARE");
                    string name = t[p++].V.ToLowerInvariant();
                    if (p >= t.Count || !t[p].Name) throw SqlErr.Syntax(p < t.Count ? t[p].V : name);
                    string type = Proc.ReadType(t, ref p);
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
                if (p + 1 < t.Count && t[p].K == K.Var && t[p + 1].Op("="))
                {
                    s.Kind = "SET"; s.Name = t[p].V.ToLowerInvariant(); p += 2; s.T = Until("SET");
                    return s;
                }
                // Only SET @var = and SET NOCOUNT are parsed; any other SET option is a syntax
                // error here, though SQL Server accepts many.
                if (Peek("NOCOUNT")) { Until("SET"); s.Kind = "NOP"; return s; }
                throw SqlErr.Syntax(p < t.Count ? t[p].V : "SET");
            case "EXEC":
            case "EXECUTE":
                p++; return Exec();
            case "SELECT": case "INSERT": case "UPDATE": case "DELETE": case "CREATE":
                p++; s.Kind = "SQL"; s.T = t.GetRange(p - 1, End(p, u) - p + 1); p += s.T.Count - 1; return s;
        }
        if (k.Name && !(k.K == K.Id && Starts.Contains(k.V))) return Exec();
        throw SqlErr.Syntax(k.V);
    }

    // A procedure call: [db.[dbo].|dbo.]name followed by positional arguments.
    St Exec()
    {
        var s = new St { Kind = "EXEC" };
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
            // Named arguments (@p = value) are rejected, while SQL Server accepts them in EXEC.
            if (a.Count > 1 && a[0].K == K.Var && a[1].Op("=")) throw SqlErr.Syntax("=");
            s.Args.Add(a);
        }
        return s;
    }
}

class Proc
{
    public string Name, Cat;
    public List<(string Name, string Type, List<Tok> Def)> Params = new();
    public List<St> Body;

    // Parses "CREATE PROC[EDURE] name @param type [= default], ... AS body".
    public static Proc Parse(string text, string cat)
    {
        var t = Lexer.Lex(text);
        int p = 2;
        var pr = new Proc { Cat = cat };
        while (p < t.Count && t[p].Name) { pr.Name = t[p++].V; if (p < t.Count && t[p].Op(".")) p++; else break; }
        while (p < t.Count && t[p].K == K.Var)
        {
            string name = t[p++].V.ToLowerInvariant();
            string type = ReadType(t, ref p);
            List<Tok> def = null;
            if (p < t.Count && t[p].Op("="))
            {
                p++; int st = p;
                if (t[p].Op("-")) p++;
                p++;
                def = t.GetRange(st, p - st);
            }
            pr.Params.Add((name, type, def));
            if (p < t.Count && t[p].Op(",")) p++;
        }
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
