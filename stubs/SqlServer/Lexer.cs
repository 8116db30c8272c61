// Stand-in for Microsoft SQL Server: T-SQL tokens and the splitting of a batch into statements.
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn;

/// <summary>
/// T-SQL text is turned into tokens, and the token list is cut into plain statements, IF/ELSE nodes
/// and BEGIN..END blocks. Tok.ToString writes a token back out as SQLite text through Out.
/// </summary>
enum K { Word, QId, Str, Num, Param, Op, LP, RP, Comma, Semi, Dot, Blob, Raw }

sealed class Tok
{
    public K K; public string S;
    public Tok(K k, string s) { K = k; S = s; }
    public bool Is(string w) => K == K.Word && string.Equals(S, w, StringComparison.OrdinalIgnoreCase);
    public bool IsAny(params string[] w) => K == K.Word && w.Any(x => string.Equals(S, x, StringComparison.OrdinalIgnoreCase));
    public string U => S.ToUpperInvariant();
    public bool IsName => K == K.Word || K == K.QId;
    public override string ToString() => Lexer.Out(this);
}

static class Lexer
{
    public static List<Tok> Lex(string s)
    {
        var r = new List<Tok>(); int i = 0, n = s.Length;
        while (i < n)
        {
            char c = s[i];
            if (char.IsWhiteSpace(c)) { i++; continue; }
            if (c == '-' && i + 1 < n && s[i + 1] == '-') { while (i < n && s[i] != '\n') i++; continue; }
            // Here a block comment ends at the first closing mark, whereas SQL Server nests block
            // comments.
            if (c == '/' && i + 1 < n && s[i + 1] == '*') { int e = s.IndexOf("*/", i + 2); i = e < 0 ? n : e + 2; continue; }
            if ((c == 'N' || c == 'n') && i + 1 < n && s[i + 1] == '\'') { i++; c = '\''; }
            // Backticks quote identifiers here too, though T-SQL has no such quoting.
            if (c == '\'' || c == '[' || c == '"' || c == '`')
            {
                char close = c == '[' ? ']' : c; var sb = new StringBuilder(); i++;
                while (i < n)
                {
                    if (s[i] == close) { if (i + 1 < n && s[i + 1] == close) { sb.Append(close); i += 2; continue; } i++; break; }
                    sb.Append(s[i++]);
                }
                r.Add(new Tok(c == '\'' ? K.Str : K.QId, sb.ToString())); continue;
            }
            if (c == '0' && i + 1 < n && (s[i + 1] == 'x' || s[i + 1] == 'X'))
            {
                int st = i + 2; i = st; while (i < n && Uri.IsHexDigit(s[i])) i++;
                r.Add(new Tok(K.Blob, s.Substring(st, i - st))); continue;
            }
            if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(s[i + 1])))
            {
                int st = i; while (i < n && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                if (i < n && (s[i] == 'e' || s[i] == 'E') && i + 1 < n && (char.IsDigit(s[i + 1]) || ((s[i + 1] == '-' || s[i + 1] == '+') && i + 2 < n && char.IsDigit(s[i + 2]))))
                { i += 2; while (i < n && char.IsDigit(s[i])) i++; }
                r.Add(new Tok(K.Num, s.Substring(st, i - st))); continue;
            }
            if (c == '@' || c == '#' || c == '_' || char.IsLetter(c))
            {
                int st = i; i++;
                while (i < n && (s[i] == '_' || s[i] == '@' || s[i] == '#' || s[i] == '$' || char.IsLetterOrDigit(s[i]))) i++;
                var w = s.Substring(st, i - st);
                r.Add(new Tok(c == '@' ? K.Param : K.Word, w)); continue;
            }
            switch (c)
            {
                case '(': r.Add(new Tok(K.LP, "(")); i++; continue;
                case ')': r.Add(new Tok(K.RP, ")")); i++; continue;
                case ',': r.Add(new Tok(K.Comma, ",")); i++; continue;
                case ';': r.Add(new Tok(K.Semi, ";")); i++; continue;
                case '.': r.Add(new Tok(K.Dot, ".")); i++; continue;
            }
            string two = i + 1 < n ? s.Substring(i, 2) : "";
            if (two is "<>" or "!=" or "<=" or ">=" or "!<" or "!>" or "||" or "==")
            { r.Add(new Tok(K.Op, two == "!<" ? ">=" : two == "!>" ? "<=" : two)); i += 2; continue; }
            r.Add(new Tok(K.Op, c.ToString())); i++;
        }
        return r;
    }

    static readonly Regex UsDate = new(@"^\d{1,2}/\d{1,2}/\d{4}( \d{1,2}:\d{2}(:\d{2}(\.\d+)?)?( ?[AaPp][Mm])?)?$");
    static readonly Regex IsoDate = new(@"^\d{4}-\d{1,2}-\d{1,2}[ T]\d{1,2}:\d{2}(:\d{2}(\.\d{1,7})?)?$");

    /// <summary>A date written in a literal the way SQL Server (us_english) reads it, stored as the stand-in keeps dates.</summary>
    public static string NormStr(string s)
    {
        // Any string literal shaped like a date is rewritten into the stored format wherever it
        // appears. So SELECT '01/02/2020' gives 2020-01-02 00:00:00.000 here, while SQL Server
        // returns the text as written.
        if (s.Length >= 10 && s.Length <= 30 && (UsDate.IsMatch(s) || IsoDate.IsMatch(s)) &&
            DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, out var d))
            return Fn.DtStr(d);
        return s;
    }

    public static string Q(string name) => "\"" + name.Replace("\"", "\"\"") + "\"";

    public static string Out(Tok t) => t.K switch
    {
        K.QId => Q(t.S),
        K.Str => "'" + NormStr(t.S).Replace("'", "''") + "'",
        K.Blob => "X'" + (t.S.Length % 2 == 1 ? "0" : "") + t.S + "'",
        _ => t.S
    };

    public static string Join(IEnumerable<Tok> t) => string.Join(" ", t.Select(Out));

    /// <summary>Index of the token closing the bracket opened at i.</summary>
    public static int Match(List<Tok> t, int i)
    {
        int d = 0;
        for (int j = i; j < t.Count; j++)
        {
            if (t[j].K == K.LP) d++;
            else if (t[j].K == K.RP && --d == 0) return j;
        }
        return t.Count;
    }

    /// <summary>Splits t[a..b) at commas outside brackets.</summary>
    public static List<List<Tok>> Split(List<Tok> t, int a, int b)
    {
        var r = new List<List<Tok>> { new() }; int d = 0;
        for (int i = a; i < b; i++)
        {
            if (t[i].K == K.LP) d++; else if (t[i].K == K.RP) d--;
            if (d == 0 && t[i].K == K.Comma) { r.Add(new()); continue; }
            r[^1].Add(t[i]);
        }
        return r;
    }
}

abstract class Node { }
sealed class Simple : Node { public List<Tok> T; }
sealed class IfNode : Node { public List<Tok> Cond; public Node Then, Else; }
sealed class Block : Node { public List<Node> Items = new(); }
sealed class Noop : Node { }

/// <summary>Splits a T-SQL batch into statements: IF/ELSE, BEGIN..END and statements with or without ';'.</summary>
sealed class Parser
{
    readonly List<Tok> t; int i;
    public Parser(List<Tok> toks) { t = toks; }
    Tok At(int k) => k < t.Count ? t[k] : null;

    public List<Node> All()
    {
        var r = new List<Node>();
        while (true) { SkipSemi(); if (i >= t.Count) break; r.Add(One()); }
        return r;
    }
    void SkipSemi() { while (i < t.Count && t[i].K == K.Semi) i++; }

    Node One()
    {
        SkipSemi();
        var a = t[i]; var b = At(i + 1);
        if (a.Is("IF"))
        {
            i++; int st = i, d = 0, cs = 0;
            for (; i < t.Count; i++)
            {
                var x = t[i];
                if (x.K == K.LP) d++; else if (x.K == K.RP) d--;
                else if (d == 0 && x.Is("CASE")) cs++;
                else if (d == 0 && x.Is("END")) cs--;
                else if (d == 0 && cs == 0 && x.K == K.Word && StartsStmt(x, "IF", At(i - 1), At(i + 1), false)) break;
            }
            var n = new IfNode { Cond = t.GetRange(st, i - st) };
            if (i < t.Count) n.Then = One();
            int save = i; SkipSemi();
            if (At(i)?.Is("ELSE") == true) { i++; n.Else = One(); } else i = save;
            return n;
        }
        if (a.Is("BEGIN") && !(b != null && b.IsAny("TRAN", "TRANSACTION", "DISTRIBUTED")))
        {
            bool isTry = b?.Is("TRY") == true;
            i++; if (isTry) i++;
            var blk = new Block();
            while (true) { SkipSemi(); if (i >= t.Count || t[i].Is("END")) break; blk.Items.Add(One()); }
            i++; if (isTry) i++;
            if (isTry && At(i)?.Is("BEGIN") == true && At(i + 1)?.Is("CATCH") == true)
            {   // the CATCH part runs only after an error, which the stand-in reports instead
                int d = 0;
                for (; i < t.Count; i++) { if (t[i].Is("BEGIN")) d++; else if (t[i].Is("END") && --d == 0) break; }
                i += 2;
            }
            return blk;
        }
        // CREATE FUNCTION, PROCEDURE, TRIGGER and CREATE OR ALTER drop the rest of the batch
        // without creating anything, where SQL Server creates the object.
        if (a.Is("CREATE") && b != null && (b.IsAny("FUNCTION", "PROCEDURE", "PROC", "TRIGGER") ||
            (b.Is("OR") && At(i + 2)?.Is("ALTER") == true)))
        { i = t.Count; return new Noop(); }
        // SQL Server does not take GO as a statement, since client tools split batches at it; here
        // it is skipped.
        if (a.Is("GO")) { i++; return new Noop(); }
        int s = i; i++; int dd = 0, cd = 0; bool seen = false;
        string kind = a.U;
        for (; i < t.Count; i++)
        {
            var x = t[i];
            if (x.K == K.LP) { dd++; continue; }
            if (x.K == K.RP) { dd--; continue; }
            if (dd != 0) continue;
            if (x.K == K.Semi) break;
            if (x.K != K.Word) continue;
            if (x.Is("CASE")) { cd++; continue; }
            if (x.Is("END")) { if (cd > 0) { cd--; continue; } break; }
            if (cd > 0) continue;
            if (x.Is("ELSE")) break;
            if (x.IsAny("VALUES")) seen = true;
            if (x.Is("SELECT") && (kind == "INSERT" || kind == "WITH") && !seen) { seen = true; continue; }
            if (StartsStmt(x, kind, At(i - 1), At(i + 1), seen)) break;
        }
        return new Simple { T = t.GetRange(s, i - s) };
    }

    static readonly HashSet<string> Starts = new(StringComparer.OrdinalIgnoreCase)
    { "SELECT","INSERT","UPDATE","DELETE","CREATE","ALTER","DROP","TRUNCATE","IF","BEGIN","COMMIT","ROLLBACK",
      "DECLARE","SET","EXEC","EXECUTE","PRINT","RETURN","WHILE","USE","GO","SAVE","MERGE" };

    static bool StartsStmt(Tok x, string kind, Tok prev, Tok next, bool seen)
    {
        if (!Starts.Contains(x.S)) return false;
        if (prev != null && prev.IsAny("ON", "AS", "UNION", "ALL", "EXCEPT", "INTERSECT", "DELETE", "UPDATE")) return false;
        if (prev != null && prev.K == K.LP) return false;
        var u = x.U;
        if (u == "SET" && (kind == "UPDATE" || kind == "ALTER")) return false;
        if ((u == "ALTER" || u == "DROP") && kind == "ALTER" && next != null && next.IsAny("COLUMN", "CONSTRAINT")) return false;
        return true;
    }
}
