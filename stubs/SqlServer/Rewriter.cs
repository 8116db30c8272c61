// Stand-in for Microsoft SQL Server: rewrites one T-SQL statement into the SQLite dialect.
using System.Text;
using static SqlServerStandIn.Lexer;

namespace SqlServerStandIn;

sealed class Rewriter
{
    readonly Func<string, string, long?> objectId;
    public Rewriter(Func<string, string, long?> oid) { objectId = oid; }

    static Tok W(string s) => new(K.Word, s);
    static Tok R(string s) => new(K.Raw, s);

    /// <summary>Drops dbo., COLLATE and table hints; names the catalog views the stand-in fills.</summary>
    public static List<Tok> Pre(List<Tok> t)
    {
        var r = new List<Tok>();
        for (int i = 0; i < t.Count; i++)
        {
            var x = t[i]; var nx = i + 1 < t.Count ? t[i + 1] : null;
            if (x.IsName && x.S.Equals("dbo", StringComparison.OrdinalIgnoreCase) && nx?.K == K.Dot) { i++; continue; }
            // The COLLATE keyword and its collation name are dropped, so comparisons use SQLite's
            // default collation. In SQL Server, the named collation decides case and accent
            // sensitivity.
            if (x.Is("COLLATE") && nx != null) { i++; continue; }
            if (x.Is("WITH") && nx?.K == K.LP && i + 2 < t.Count && t[i + 2].IsAny("NOLOCK", "UPDLOCK", "ROWLOCK", "HOLDLOCK", "READPAST", "TABLOCK", "TABLOCKX", "XLOCK", "NOWAIT", "READUNCOMMITTED", "PAGLOCK", "SERIALIZABLE"))
            { i = Match(t, i + 1); continue; }
            if (x.IsName && (x.S.Equals("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase) || x.S.Equals("sys", StringComparison.OrdinalIgnoreCase))
                && nx?.K == K.Dot && i + 2 < t.Count && t[i + 2].IsName)
            { r.Add(W(x.S.ToUpperInvariant() == "SYS" ? "sys_" + t[i + 2].S : "INFORMATION_SCHEMA_" + t[i + 2].S.ToUpperInvariant())); i += 2; continue; }
            if (x.K == K.Param && x.S.ToUpperInvariant() is var u && (u == "@@IDENTITY" || u == "@@ROWCOUNT"))
            {
                // @@ROWCOUNT becomes changes(), which in SQLite counts only the rows changed by
                // the last INSERT, UPDATE or DELETE. SQL Server's @@ROWCOUNT also counts the rows
                // returned by a SELECT.
                r.Add(R(u == "@@IDENTITY" ? "last_insert_rowid()" : "changes()"));
                continue;
            }
            r.Add(x);
        }
        return r;
    }

    /// <summary>The whole rewrite of a DML/query statement; table receives the written table for INSERT/UPDATE.</summary>
    public string Statement(List<Tok> t, out string table)
    {
        table = null;
        Top(t); OffsetFetch(t); NestJoins(t);
        if (t[0].Is("DELETE")) t = Delete(t, out table);
        else if (t[0].Is("UPDATE")) t = Update(t, out table);
        else if (t[0].Is("INSERT"))
        {
            if (!t[1].Is("INTO")) t.Insert(1, W("INTO"));
            table = t[2].S;
        }
        else if (t[0].Is("SELECT"))
        {
            int into = Find(t, 0, t.Count, "INTO");
            if (into > 0 && into + 1 < t.Count)
            {
                var name = t[into + 1]; t.RemoveRange(into, 2);
                // SELECT INTO becomes SQLite's CREATE TABLE AS, which creates the new columns with
                // no keys or constraints. SQL Server's SELECT INTO keeps a column's IDENTITY
                // property.
                t.InsertRange(0, new[] { W("CREATE"), W("TABLE"), name, W("AS") });
            }
        }
        return Expr(t, 0, t.Count).Trim();
    }

    /// <summary>Index of keyword w at bracket depth 0 in t[a..b), or -1.</summary>
    public static int Find(List<Tok> t, int a, int b, string w)
    {
        int d = 0;
        for (int i = a; i < b; i++)
        {
            if (t[i].K == K.LP) d++; else if (t[i].K == K.RP) d--;
            else if (d == 0 && t[i].Is(w)) return i;
        }
        return -1;
    }

    /// <summary>TOP n / TOP (n) becomes LIMIT n at the end of the same SELECT.</summary>
    static void Top(List<Tok> t)
    {
        for (int i = 1; i < t.Count; i++)
        {
            if (!t[i].Is("TOP")) continue;
            var prev = t[i - 1];
            if (!prev.IsAny("SELECT", "DISTINCT", "ALL", "UPDATE", "DELETE", "INSERT")) continue;
            int j = i + 1; List<Tok> n;
            if (t[j].K == K.LP) { int e = Match(t, j); n = t.GetRange(j, e - j + 1); j = e + 1; } else { n = new() { t[j] }; j++; }
            bool pct = j < t.Count && t[j].Is("PERCENT"); if (pct) j++;
            // WITH TIES is dropped, so rows that tie with the last row are cut off by the LIMIT.
            // SQL Server adds those rows.
            if (j + 1 < t.Count && t[j].Is("WITH") && t[j + 1].Is("TIES")) j += 2;
            t.RemoveRange(i, j - i);
            // TOP with PERCENT, and TOP on UPDATE, DELETE or INSERT, are removed and no LIMIT
            // replaces them. Every matching row is then returned or changed, unlike SQL Server,
            // which caps the rows at n or at n percent.
            if (pct || !prev.IsAny("SELECT", "DISTINCT", "ALL")) { i--; continue; }
            int d = 0, k = i;
            for (; k < t.Count; k++)
            {
                if (t[k].K == K.LP) d++;
                else if (t[k].K == K.RP) { if (d == 0) break; d--; }
            }
            n.Insert(0, W("LIMIT"));
            t.InsertRange(k, n);
            i--;
        }
    }

    /// <summary>OFFSET x ROWS FETCH NEXT y ROWS ONLY becomes LIMIT y OFFSET x.</summary>
    static void OffsetFetch(List<Tok> t)
    {
        for (int i = 0; i < t.Count; i++)
        {
            if (!t[i].Is("OFFSET")) continue;
            int j = i + 1; var off = new List<Tok>();
            while (j < t.Count && !t[j].IsAny("ROWS", "ROW")) off.Add(t[j++]);
            if (j >= t.Count) continue;
            j++;
            var lim = new List<Tok> { new(K.Num, "-1") };
            if (j < t.Count && t[j].Is("FETCH"))
            {
                j += 2; lim = new();
                while (j < t.Count && !t[j].IsAny("ROWS", "ROW")) lim.Add(t[j++]);
                j++; if (j < t.Count && t[j].Is("ONLY")) j++;
            }
            t.RemoveRange(i, j - i);
            var ins = new List<Tok> { W("LIMIT") }; ins.AddRange(lim); ins.Add(W("OFFSET")); ins.AddRange(off);
            t.InsertRange(i, ins);
        }
    }

    /// <summary>A JOIN B JOIN C ON .. ON .. : the inner join is put in brackets, as SQLite needs.</summary>
    static void NestJoins(List<Tok> t)
    {
        var pend = new List<(int d, int s)>(); var ins = new List<(int pos, Tok tok)>(); int d = 0;
        for (int i = 0; i < t.Count; i++)
        {
            if (t[i].K == K.LP) d++;
            else if (t[i].K == K.RP) { d--; pend.RemoveAll(p => p.d > d); }
            else if (t[i].Is("JOIN") && !(i > 0 && t[i - 1].IsAny("CROSS", "NATURAL"))) pend.Add((d, i + 1));
            else if (t[i].Is("ON"))
            {
                int k = pend.FindLastIndex(p => p.d == d); if (k < 0) continue;
                var p = pend[k]; pend.RemoveAt(k);
                int dd = 0; bool inner = false;
                for (int j = p.s; j < i; j++)
                {
                    if (t[j].K == K.LP) dd++; else if (t[j].K == K.RP) dd--;
                    else if (dd == 0 && t[j].Is("JOIN")) inner = true;
                }
                if (inner) { ins.Add((p.s, new Tok(K.LP, "("))); ins.Add((i, new Tok(K.RP, ")"))); }
            }
        }
        foreach (var (pos, tok) in ins.OrderByDescending(x => x.pos)) t.Insert(pos, tok);
    }

    sealed class Item { public List<Tok> Join, Ref = new(), On; public Tok Name => Ref[0]; public Tok Alias => Ref.Count > 1 && Ref[^1].IsName && !Ref[^1].Is("AS") ? Ref[^1] : null; }

    static List<Item> FromItems(List<Tok> t, int a, int b)
    {
        var items = new List<Item> { new() }; int d = 0;
        for (int i = a; i < b; i++)
        {
            var x = t[i];
            if (x.K == K.LP) d++; else if (x.K == K.RP) d--;
            if (d == 0 && (x.K == K.Comma || x.IsAny("INNER", "LEFT", "RIGHT", "FULL", "CROSS", "JOIN")))
            {
                var it = new Item { Join = new() };
                if (x.K == K.Comma) it.Join.Add(x);
                else { while (i < b && !t[i].Is("JOIN")) it.Join.Add(t[i++]); it.Join.Add(t[i]); }
                items.Add(it); continue;
            }
            if (d == 0 && x.Is("ON")) { items[^1].On = new(); continue; }
            (items[^1].On ?? items[^1].Ref).Add(x);
        }
        return items;
    }

    static bool Same(Tok a, Tok b) => a != null && b != null && string.Equals(a.S, b.S, StringComparison.OrdinalIgnoreCase);

    static List<Tok> Delete(List<Tok> t, out string table)
    {
        table = null;
        if (t[1].Is("FROM")) { table = t[2].S; return t; }
        if (!(t.Count > 2 && t[2].Is("FROM"))) { t.Insert(1, W("FROM")); table = t[2].S; return t; }
        var alias = t[1]; int end = t.Count;
        int wh = Find(t, 3, end, "WHERE"); var items = FromItems(t, 3, wh < 0 ? end : wh);
        var it = items.FirstOrDefault(x => Same(x.Alias, alias)) ?? items.FirstOrDefault(x => Same(x.Name, alias));
        var name = it?.Name ?? alias; table = name.S;
        var r = new List<Tok> { W("DELETE"), W("FROM"), name, W("WHERE"), W("rowid"), W("IN"), new(K.LP, "("), W("SELECT"), alias, new(K.Dot, "."), W("rowid"), W("FROM") };
        r.AddRange(t.Skip(3)); r.Add(new(K.RP, ")"));
        return r;
    }

    static List<Tok> Update(List<Tok> t, out string table)
    {
        var target = t[1]; table = target.S;
        int set = Find(t, 2, t.Count, "SET"); if (set < 0) return t;
        int from = Find(t, set, t.Count, "FROM");
        int wh = Find(t, from < 0 ? set : from, t.Count, "WHERE");
        int setEnd = from >= 0 ? from : wh >= 0 ? wh : t.Count;
        var sets = new List<Tok>();
        foreach (var a in Split(t, set + 1, setEnd))
        {
            var x = a; while (x.Count > 2 && x[1].K == K.Dot && x[0].IsName) x = x.Skip(2).ToList();
            if (sets.Count > 0) sets.Add(new(K.Comma, ","));
            sets.AddRange(x);
        }
        var where = wh >= 0 ? t.Skip(wh + 1).ToList() : new List<Tok>();
        var r = new List<Tok> { W("UPDATE") };
        var conds = new List<List<Tok>>();
        List<Item> items = null;
        if (from >= 0)
        {
            items = FromItems(t, from + 1, wh >= 0 ? wh : t.Count);
            int k = items.FindIndex(x => Same(x.Alias, target));
            if (k < 0) k = items.FindIndex(x => x.Alias == null && Same(x.Name, target));
            if (k < 0) k = items.FindIndex(x => Same(x.Name, target));
            if (k >= 0)
            {
                var it = items[k]; table = it.Name.S;
                r.Add(it.Name); if (it.Alias != null) { r.Add(W("AS")); r.Add(it.Alias); }
                if (it.On != null) conds.Add(it.On);
                items.RemoveAt(k);
                if (k == 0 && items.Count > 0) { if (items[0].On != null) conds.Add(items[0].On); items[0].Join = null; items[0].On = null; }
            }
            else r.Add(target);
        }
        else r.Add(target);
        r.Add(W("SET")); r.AddRange(sets);
        if (items != null && items.Count > 0)
        {
            r.Add(W("FROM"));
            foreach (var it in items)
            {
                if (it.Join != null) r.AddRange(it.Join);
                r.AddRange(it.Ref);
                if (it.On != null) { r.Add(W("ON")); r.AddRange(it.On); }
            }
        }
        if (where.Count > 0) conds.Insert(0, where);
        for (int i = 0; i < conds.Count; i++)
        {
            r.Add(W(i == 0 ? "WHERE" : "AND")); r.Add(new(K.LP, "(")); r.AddRange(conds[i]); r.Add(new(K.RP, ")"));
        }
        return r;
    }

    static readonly HashSet<string> Bound = new(StringComparer.OrdinalIgnoreCase)
    { "SELECT","FROM","WHERE","AND","OR","NOT","ON","WHEN","THEN","ELSE","SET","VALUES","AS","BY","HAVING","LIKE","ESCAPE",
      "IN","IS","BETWEEN","JOIN","INNER","LEFT","RIGHT","OUTER","FULL","CROSS","ORDER","GROUP","UNION","ALL","DISTINCT",
      "LIMIT","OFFSET","INTO","EXISTS","ASC","DESC","INSERT","UPDATE","DELETE","CREATE","TABLE","DEFAULT","RETURN","OVER",
      "PARTITION","EXCEPT","INTERSECT","WITH","VIEW","INDEX","UNIQUE","DROP","PRIMARY","KEY","NULL" };

    /// <summary>Rewrites t[a..b): functions, CASE, and '+' (number or string) as tsql_add.</summary>
    public string Expr(List<Tok> t, int a, int b)
    {
        // unit kinds: 0 term, 1 '+', 2 '-', 3 boundary, 4 other operator, 5 dot, 6 name
        var u = new List<(int k, string s)>();
        for (int i = a; i < b; i++)
        {
            var x = t[i];
            if (x.K == K.LP)
            {
                int j = Math.Min(Match(t, i), b);
                u.Add((0, "(" + Expr(t, i + 1, j) + ")")); i = j; continue;
            }
            if (x.K == K.Word && i + 1 < b && t[i + 1].K == K.LP && (!Bound.Contains(x.S) || x.IsAny("LEFT", "RIGHT")))
            {
                int j = Math.Min(Match(t, i + 1), b);
                u.Add((0, Func(x, t, i + 2, j))); i = j; continue;
            }
            if (x.Is("CASE"))
            {
                int d = 0, j = i;
                for (; j < b; j++) { if (t[j].Is("CASE")) d++; else if (t[j].Is("END") && --d == 0) break; }
                u.Add((0, "CASE " + Expr(t, i + 1, j) + " END")); i = j; continue;
            }
            if (x.K == K.Op && x.S == "+") u.Add((1, "+"));
            else if (x.K == K.Op && x.S == "-") u.Add((2, "-"));
            else if (x.K == K.Op && x.S is "*" or "/" or "%" or "&" or "|" or "^" or "~") u.Add((4, x.S));
            else if (x.K is K.Comma or K.Semi or K.Op || (x.K == K.Word && Bound.Contains(x.S))) u.Add((3, x.S));
            else if (x.K == K.Dot) u.Add((5, "."));
            else u.Add((x.IsName ? 6 : 0, Out(x)));
        }
        var sb = new StringBuilder();
        for (int k = 0; k < u.Count;)
        {
            if (u[k].k == 3) { sb.Append(' ').Append(u[k].s); k++; continue; }
            int e = k; while (e < u.Count && u[e].k != 3) e++;
            sb.Append(' ').Append(Chain(u, k, e)); k = e;
        }
        return sb.ToString();
    }

    static string Chain(List<(int k, string s)> u, int a, int b)
    {
        var terms = new List<string>(); var ops = new List<char>(); var cur = new StringBuilder(); bool expect = true; string tail = "";
        for (int i = a; i < b; i++)
        {
            var (k, s) = u[i];
            if ((k == 1 || k == 2) && !expect) { terms.Add(cur.ToString()); cur.Clear(); ops.Add(k == 1 ? '+' : '-'); expect = true; continue; }
            if (k == 6 && !expect && u[i - 1].k != 5)
            {   // a name right after a complete operand is an alias: it ends the expression
                tail = string.Join(" ", u.GetRange(i, b - i).Select(x => x.s)); break;
            }
            cur.Append(k == 5 || (i > a && u[i - 1].k == 5) ? "" : " ").Append(s);
            expect = k is 1 or 2 or 4 or 5;
        }
        terms.Add(cur.ToString());
        string acc = terms[0];
        for (int j = 0; j < ops.Count; j++)
            acc = ops.Contains('+') ? (ops[j] == '+' ? $"tsql_add({acc}, {terms[j + 1]})" : $"({acc} - {terms[j + 1]})") : acc + " - " + terms[j + 1];
        return tail.Length > 0 ? acc + " " + tail : acc;
    }

    static readonly Dictionary<string, string> Rename = new(StringComparer.OrdinalIgnoreCase)
    {
        ["ISNULL"] = "ifnull", ["GETDATE"] = "getdate", ["SYSDATETIME"] = "getdate", ["CURRENT_TIMESTAMP"] = "getdate",
        ["SCOPE_IDENTITY"] = "last_insert_rowid",
        ["JSON_VALUE"] = "json_extract", ["LEFT"] = "tsql_left", ["RIGHT"] = "tsql_right", ["SUBSTRING"] = "substr",
        ["COUNT_BIG"] = "count",
    };

    string Func(Tok f, List<Tok> t, int a, int b)
    {
        var u = f.U;
        if (u is "CAST" or "TRY_CAST")
        {
            int d = 0, asi = -1;
            for (int i = a; i < b; i++) { if (t[i].K == K.LP) d++; else if (t[i].K == K.RP) d--; else if (d == 0 && t[i].Is("AS")) asi = i; }
            if (asi < 0) return "(" + Expr(t, a, b) + ")";
            return CastTo(Expr(t, a, asi), t.GetRange(asi + 1, b - asi - 1), null);
        }
        if (u is "CONVERT" or "TRY_CONVERT")
        {
            var args = Split(t, a, b);
            if (args.Count < 2) return "(" + Expr(t, a, b) + ")";
            return CastTo(Expr(args[1], 0, args[1].Count), args[0], args.Count > 2 ? args[2][0].S : null);
        }
        if (u is "DATEADD" or "DATEDIFF" or "DATEPART" or "DATENAME" && b > a)
            return $"tsql_{u.ToLowerInvariant()}('{t[a].S.ToLowerInvariant()}'" + (b > a + 1 ? Expr(t, a + 1, b) : "") + ")";
        if (u == "OBJECT_ID")
        {
            var args = Split(t, a, b);
            if (args.All(x => x.Count == 1 && x[0].K == K.Str))
            {
                var v = objectId(args[0][0].S, args.Count > 1 ? args[1][0].S : null);
                return v?.ToString() ?? "NULL";
            }
        }
        var name = Rename.TryGetValue(f.S, out var rn) ? rn : f.S;
        return name + "(" + Expr(t, a, b) + ")";
    }

    /// <summary>CAST/CONVERT to a SQL Server type, in terms SQLite and the stand-in's functions know.</summary>
    static string CastTo(string e, List<Tok> type, string style)
    {
        var bt = type.Count > 0 ? type[0].S.ToLowerInvariant() : "";
        int len = type.Count > 2 && type[1].K == K.LP && type[2].K == K.Num ? int.Parse(type[2].S) : -1;
        int scale = type.Count > 4 && type[3].K == K.Comma && type[4].K == K.Num ? int.Parse(type[4].S) : 0;
        switch (bt)
        {
            case "char": case "varchar": case "nchar": case "nvarchar": case "text": case "ntext": case "sysname":
                var s = style switch
                {
                    "23" => $"substr(tsql_dt({e}),1,10)",
                    "20" or "120" => $"substr(tsql_dt({e}),1,19)",
                    "21" or "121" or "126" => $"tsql_dt({e})",
                    "108" => $"substr(tsql_dt({e}),12,8)",
                    "112" => $"replace(substr(tsql_dt({e}),1,10),'-','')",
                    _ => $"tsql_str({e})"
                };
                // With no length, as in CAST(x AS varchar), the text is left whole. SQL Server
                // uses a length of 30 there and cuts longer values.
                return len > 0 ? $"substr({s},1,{len})" : s;
            case "int": case "bigint": case "smallint": case "tinyint": case "bit": return $"CAST({e} AS INTEGER)";
            // decimal and numeric become a rounded REAL, which is a binary float and not exact,
            // and the precision is never checked. SQL Server keeps an exact decimal and raises an
            // overflow error when the value has more digits than the precision allows.
            case "decimal": case "numeric": return $"round(CAST({e} AS REAL),{scale})";
            // money becomes a REAL rounded to 4 places. SQL Server's money type is exact
            // fixed-point.
            case "money": case "smallmoney": return $"round(CAST({e} AS REAL),4)";
            case "float": case "real": return $"CAST({e} AS REAL)";
            case "datetime": case "datetime2": case "smalldatetime": case "datetimeoffset": return $"tsql_dt({e})";
            case "date": return $"(substr(tsql_dt({e}),1,10) || ' 00:00:00.000')";
            case "time": return $"substr(tsql_dt({e}),12)";
            case "varbinary": case "binary": case "image": return $"CAST({e} AS BLOB)";
            // Any other target type, such as uniqueidentifier or xml, leaves the value unchanged
            // in brackets. SQL Server converts the value or raises an error.
            default: return "(" + e + ")";
        }
    }
}
