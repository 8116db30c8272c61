// Stand-in for Microsoft SQL Server: runs T-SQL batches on one SQLite file per database.
using System.Globalization;
using Microsoft.Data.Sqlite;
using SQLitePCL;
using static SqlServerStandIn.Lexer;

namespace SqlServerStandIn;

sealed class SqlErr : Exception { public int Number; public SqlErr(int n, string m) : base(m) { Number = n; } }

enum T { Int, Bit, Float, Dec, Dt, Str, Bin, Guid }

sealed class Col
{
    public string Name; public T T; public int Size = 4; public byte Prec = 18, Scale; public bool Max;

    /// <summary>The SQL Server type of a column from its declared type, or from its values when it has none.</summary>
    public static Col Of(string name, string decl, List<object[]> rows, int i)
    {
        var c = new Col { Name = name };
        var d = (decl ?? "").Trim().ToLowerInvariant();
        int p = d.IndexOf('('); var bt = (p >= 0 ? d[..p] : d).Trim();
        var args = p >= 0 ? d[(p + 1)..].TrimEnd(')').Split(',').Select(x => int.TryParse(x.Trim(), out var v) ? v : -1).ToArray() : Array.Empty<int>();
        switch (bt)
        {
            case "int": case "integer": case "int4": c.T = T.Int; break;
            case "bigint": c.T = T.Int; c.Size = 8; break;
            case "smallint": c.T = T.Int; c.Size = 2; break;
            case "tinyint": c.T = T.Int; c.Size = 1; break;
            case "bit": c.T = T.Bit; break;
            case "decimal": case "numeric":
                c.T = T.Dec; c.Prec = (byte)(args.Length > 0 && args[0] > 0 ? args[0] : 18); c.Scale = (byte)(args.Length > 1 && args[1] >= 0 ? args[1] : 0); break;
            case "money": c.T = T.Dec; c.Prec = 19; c.Scale = 4; break;
            case "smallmoney": c.T = T.Dec; c.Prec = 10; c.Scale = 4; break;
            case "float": c.T = T.Float; c.Size = args.Length > 0 && args[0] > 0 && args[0] <= 24 ? 4 : 8; break;
            case "real": c.T = T.Float; c.Size = 4; break;
            case "double": c.T = T.Float; c.Size = 8; break;
            case "datetime": case "datetime2": case "smalldatetime": case "date": case "datetimeoffset": c.T = T.Dt; break;
            case "uniqueidentifier": c.T = T.Guid; break;
            case "binary": case "varbinary": case "image": case "timestamp": case "rowversion": case "blob": c.T = T.Bin; break;
            case "int8": c.T = T.Int; c.Size = 8; break;
            default:
                if (bt.Contains("char") || bt.Contains("text") || bt is "xml" or "sysname" or "clob")
                { c.T = T.Str; c.Max = bt.Contains("text") || bt == "xml" || (args.Length > 0 && (args[0] > 4000 || args[0] < 0)); }
                else Infer(c, rows, i);
                break;
        }
        if (c.T == T.Int && c.Size == 4 && rows.Any(r => r[i] is long l && (l > int.MaxValue || l < int.MinValue))) c.Size = 8;
        if (c.T == T.Str && !c.Max && rows.Any(r => r[i] is string s && s.Length > 4000)) c.Max = true;
        return c;
    }

    static void Infer(Col c, List<object[]> rows, int i)
    {
        var v = rows.Select(r => r[i]).Where(x => x != null).ToList();
        if (v.Count > 0 && v.All(x => x is string s && s.Length == 23 && s[4] == '-' && s[13] == ':' && Fn.ParseDt(s) != null)) c.T = T.Dt;
        else if (v.Any(x => x is string)) c.T = T.Str;
        else if (v.Any(x => x is byte[])) c.T = T.Bin;
        else if (v.Any(x => x is double)) { c.T = T.Float; c.Size = 8; }
        else c.T = T.Int;
    }
}

interface IOut
{
    void Result(List<Col> cols, List<object[]> rows);
    void Done(bool count, long n, ushort cmd);
    void Error(int num, string msg);
}

/// <summary>One client connection's session on one database file.</summary>
sealed class Conn : IDisposable
{
    public static string Dir;
    public static readonly Dictionary<string, string> Init = new(StringComparer.OrdinalIgnoreCase);
    static readonly object CreateLock = new();

    readonly SqliteConnection c; readonly sqlite3 h; readonly Rewriter rw; public readonly string Db;
    Dictionary<string, object> P = new(); IOut O; bool inTxn;

    public Conn(string db)
    {
        Db = string.IsNullOrEmpty(db) ? "master" : db;
        var file = Path.Combine(Dir, string.Concat(Db.Select(ch => char.IsLetterOrDigit(ch) || ch is '_' or '-' ? ch : '_')) + ".sqlite");
        lock (CreateLock)
        {
            bool fresh = !File.Exists(file);
            c = new SqliteConnection(new SqliteConnectionStringBuilder { DataSource = file, Pooling = false }.ToString());
            c.Open(); h = c.Handle; rw = new Rewriter(ObjectId);
            Fn.Register(c, Db);
            Run("PRAGMA busy_timeout=30000");
            if (fresh)
            {
                Run("PRAGMA journal_mode=WAL");
                if (Init.TryGetValue(Db, out var init))
                    foreach (var part in System.Text.RegularExpressions.Regex.Split(File.ReadAllText(init), @"^\s*GO\s*$", System.Text.RegularExpressions.RegexOptions.Multiline | System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                        Batch(part, null, new LogOut());
            }
        }
    }

    public void Dispose() { try { if (inTxn) Run("ROLLBACK"); } catch { } c.Dispose(); }
    public void Reset() { if (inTxn) { try { Run("ROLLBACK"); } catch { } inTxn = false; } }

    sealed class LogOut : IOut
    {
        public void Result(List<Col> cols, List<object[]> rows) { }
        public void Done(bool count, long n, ushort cmd) { }
        public void Error(int num, string msg) => Console.Error.WriteLine($"init: {num} {msg}");
    }

    public void Batch(string sql, Dictionary<string, object> prms, IOut o)
    {
        P = prms ?? new(); O = o;
        List<Node> nodes;
        try { nodes = new Parser(Rewriter.Pre(Lex(sql))).All(); }
        catch (Exception e) { o.Error(102, "Incorrect syntax: " + e.Message); return; }
        foreach (var n in nodes) Exec(n);
    }

    void Exec(Node n)
    {
        switch (n)
        {
            case Block b: foreach (var x in b.Items) Exec(x); break;
            case Noop: O.Done(false, 0, 0); break;
            case IfNode f:
                bool v;
                try { v = Scalar("SELECT CASE WHEN " + Prep(f.Cond, 0, f.Cond.Count) + " THEN 1 ELSE 0 END") is long l && l == 1; }
                catch (Exception e) { Fail(e, f.Cond); break; }
                if (v) { if (f.Then != null) Exec(f.Then); } else if (f.Else != null) Exec(f.Else);
                break;
            case Simple s:
                try { Statement(s.T); } catch (Exception e) { Fail(e, s.T); }
                break;
        }
    }

    void Fail(Exception e, List<Tok> t)
    {
        // Any failure that is not an SqlErr is reported with number 50000. In SQL Server that
        // number belongs to user-raised errors, so a client sees a generic error rather than the
        // specific number SQL Server would send.
        var (num, msg) = e is SqlErr se ? (se.Number, se.Message) : (50000, e.Message);
        Console.Error.WriteLine($"[{Db}] error {num}: {msg}\n    in: {Join(t)}");
        O.Error(num, msg);
    }

    /// <summary>Fills the catalog views when the statement reads one, and rewrites the expression.</summary>
    string Prep(List<Tok> t, int a, int b)
    {
        if (t.Skip(a).Take(b - a).Any(x => x.IsName && (x.S.StartsWith("sys", StringComparison.OrdinalIgnoreCase) || x.S.StartsWith("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase))))
            Catalog();
        return rw.Expr(t, a, b);
    }

    void Statement(List<Tok> t)
    {
        var k = t[0].U; var k1 = t.Count > 1 ? t[1].U : "";
        switch (k)
        {
            case "SET": case "USE": case "PRINT": case "DECLARE": case "EXEC": case "EXECUTE": case "WHILE": case "RETURN": case "SAVE":
                // These statements are acknowledged with a bare DONE and have no effect in this
                // stub: variables are not declared or set, USE does not switch database, EXEC runs
                // nothing and a WHILE body is never run. SQL Server carries out each of them.
                O.Done(false, 0, 0); return;
            case "BEGIN":
                // Only one SQLite transaction is ever open. A nested BEGIN is not counted, so the
                // first COMMIT or ROLLBACK ends it. In SQL Server, BEGIN TRANSACTION raises
                // @@TRANCOUNT and each COMMIT lowers it by one. SAVE is ignored above, so a
                // rollback to a savepoint here undoes the whole transaction.
                if (!inTxn) { Run("BEGIN"); inTxn = true; }
                O.Done(false, 0, 0); return;
            case "COMMIT": case "ROLLBACK":
                // A COMMIT or ROLLBACK with no open transaction is reported as done without error.
                // SQL Server answers that case with an error.
                if (inTxn) { inTxn = false; Run(k); }
                O.Done(false, 0, 0); return;
            case "TRUNCATE":
                var tn = Q(t[2].S);
                RunOut($"DELETE FROM {tn}", 0xC4, null, false);
                try { Run($"DELETE FROM sqlite_sequence WHERE name={Str(t[2].S)}"); } catch { }
                return;
            case "CREATE" when k1 == "TABLE": CreateTable(t); return;
            case "CREATE" when k1 is "INDEX" or "UNIQUE" or "CLUSTERED" or "NONCLUSTERED":
                t.RemoveAll(x => x.IsAny("CLUSTERED", "NONCLUSTERED"));
                int w = Rewriter.Find(t, 0, t.Count, "WITH"); if (w > 0) t.RemoveRange(w, t.Count - w);
                RunOut(Join(t), 0, null, false); return;
            case "ALTER" when k1 == "TABLE": AlterTable(t); return;
            // ALTER of anything other than a table, such as a view or procedure, is reported done
            // and changes nothing here. SQL Server applies it.
            case "ALTER": O.Done(false, 0, 0); return;
        }
        bool sys = t.Any(x => x.IsName && (x.S.StartsWith("sys", StringComparison.OrdinalIgnoreCase) || x.S.StartsWith("INFORMATION_SCHEMA", StringComparison.OrdinalIgnoreCase)));
        if (sys) Catalog();
        var sql = rw.Statement(t, out var table);
        ushort cmd = k switch { "SELECT" => 0xC1, "INSERT" => 0xC3, "UPDATE" => 0xC5, "DELETE" => 0xC4, _ => 0 };
        RunOut(sql, cmd, k is "INSERT" or "UPDATE" ? table : null, cmd != 0 && cmd != 0xC1);
    }

    static string Str(string s) => "'" + s.Replace("'", "''") + "'";

    // ---- running SQL on SQLite ----

    SqlErr Err(int rc)
    {
        var m = raw.sqlite3_errmsg(h).utf8_to_string() ?? ("SQLite error " + rc);
        string Name(string pre) => m.Substring(m.IndexOf(pre) + pre.Length).Trim();
        if (m.Contains("no such table:")) return new SqlErr(208, $"Invalid object name '{Name("no such table:")}'.");
        if (m.Contains("no such column:")) return new SqlErr(207, $"Invalid column name '{Name("no such column:")}'.");
        if (m.Contains("duplicate column name:")) return new SqlErr(2705, $"Column names in each table must be unique. Column name '{Name("duplicate column name:")}' is specified more than once.");
        if (m.Contains("already exists")) return new SqlErr(2714, "There is already an object named " + m.Replace(" already exists", "").Replace("table ", "") + " in the database.");
        // Only the number 2627 matches SQL Server here. The text carries SQLite's own message
        // instead of the constraint name, object name and duplicate key value that SQL Server
        // reports.
        if (m.Contains("UNIQUE constraint failed")) return new SqlErr(2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key (" + m + ").");
        if (m.Contains("NOT NULL constraint failed:")) return new SqlErr(515, $"Cannot insert the value NULL into column '{Name("NOT NULL constraint failed:")}'; column does not allow nulls.");
        if (m.Contains("syntax error")) return new SqlErr(102, "Incorrect syntax: " + m);
        return new SqlErr(50000, m);
    }

    IEnumerable<sqlite3_stmt> Prepare(string sql)
    {
        var tail = sql;
        while (!string.IsNullOrWhiteSpace(tail))
        {
            int rc = raw.sqlite3_prepare_v2(h, tail, out var st, out tail);
            if (rc != raw.SQLITE_OK) { st?.Dispose(); throw Err(rc); }
            if (st == null || st.IsInvalid) continue;
            try { Bind(st); yield return st; } finally { st.Dispose(); }
        }
    }

    void Bind(sqlite3_stmt st)
    {
        int n = raw.sqlite3_bind_parameter_count(st);
        for (int i = 1; i <= n; i++)
        {
            var name = raw.sqlite3_bind_parameter_name(st, i).utf8_to_string();
            if (name == null || !P.TryGetValue(name, out var v) || v == null) { raw.sqlite3_bind_null(st, i); continue; }
            switch (v)
            {
                case string s: raw.sqlite3_bind_text(st, i, s); break;
                case byte[] b: raw.sqlite3_bind_blob(st, i, b); break;
                case bool x: raw.sqlite3_bind_int64(st, i, x ? 1 : 0); break;
                case byte or short or int or long: raw.sqlite3_bind_int64(st, i, Convert.ToInt64(v)); break;
                case decimal m when m == decimal.Truncate(m) && Math.Abs(m) < long.MaxValue: raw.sqlite3_bind_int64(st, i, (long)m); break;
                case decimal or double or float: raw.sqlite3_bind_double(st, i, Convert.ToDouble(v, CultureInfo.InvariantCulture)); break;
                case DateTime d: raw.sqlite3_bind_text(st, i, Fn.DtStr(d)); break;
                default: raw.sqlite3_bind_text(st, i, Convert.ToString(v, CultureInfo.InvariantCulture)); break;
            }
        }
    }

    static object Value(sqlite3_stmt st, int i) => raw.sqlite3_column_type(st, i) switch
    {
        raw.SQLITE_INTEGER => raw.sqlite3_column_int64(st, i),
        raw.SQLITE_FLOAT => raw.sqlite3_column_double(st, i),
        raw.SQLITE_TEXT => raw.sqlite3_column_text(st, i).utf8_to_string(),
        raw.SQLITE_BLOB => raw.sqlite3_column_blob(st, i).ToArray(),
        _ => null
    };

    List<object[]> Rows(sqlite3_stmt st)
    {
        int n = raw.sqlite3_column_count(st); var rows = new List<object[]>(); int rc;
        while ((rc = raw.sqlite3_step(st)) == raw.SQLITE_ROW)
        {
            var r = new object[n]; for (int i = 0; i < n; i++) r[i] = Value(st, i); rows.Add(r);
        }
        if (rc != raw.SQLITE_DONE) throw Err(rc);
        return rows;
    }

    /// <summary>Runs SQL without answering the client; gives the rows of the last statement.</summary>
    List<object[]> Run(string sql)
    {
        List<object[]> last = new();
        foreach (var st in Prepare(sql)) last = Rows(st);
        return last;
    }

    object Scalar(string sql) { var r = Run(sql); return r.Count > 0 ? r[0][0] : null; }

    /// <summary>Runs SQL and answers the client with its result sets and row counts.</summary>
    void RunOut(string sql, ushort cmd, string fixTable, bool dml)
    {
        foreach (var st in Prepare(sql))
        {
            int n = raw.sqlite3_column_count(st);
            if (n > 0)
            {
                var names = Enumerable.Range(0, n).Select(i => raw.sqlite3_column_name(st, i).utf8_to_string()).ToArray();
                var decl = Enumerable.Range(0, n).Select(i => raw.sqlite3_column_decltype(st, i).utf8_to_string()).ToArray();
                var rows = Rows(st);
                var cols = Enumerable.Range(0, n).Select(i => Col.Of(ColName(names[i]), decl[i], rows, i)).ToList();
                O.Result(cols, rows);
            }
            else
            {
                int rc = raw.sqlite3_step(st);
                if (rc != raw.SQLITE_DONE && rc != raw.SQLITE_ROW) throw Err(rc);
                long ch = raw.sqlite3_changes(h);
                if (fixTable != null) Fix(fixTable);
                O.Done(dml, dml ? ch : 0, cmd);
            }
        }
    }

    /// <summary>An expression column without alias has no name in SQL Server.</summary>
    static string ColName(string n) => n == null || n.IndexOfAny("()'+-*/ ,".ToCharArray()) >= 0 || (n.Length > 0 && char.IsDigit(n[0])) ? "" : n;

    /// <summary>After a write, values SQL Server converts on store: 'True'/'False' in bit columns, dates in datetime columns.</summary>
    void Fix(string table)
    {
        foreach (var r in Run($"SELECT name, lower(type) FROM pragma_table_info({Str(table)})"))
        {
            var (n, ty) = (Q((string)r[0]), (string)r[1] ?? "");
            if (ty == "bit") Run($"UPDATE {Q(table)} SET {n} = CASE WHEN lower(trim({n})) IN ('true','1') THEN 1 WHEN lower(trim({n})) IN ('false','0','') THEN 0 ELSE {n} END WHERE typeof({n})='text'");
            else if (ty.StartsWith("datetime") || ty is "date" or "smalldatetime")
                Run($"UPDATE {Q(table)} SET {n} = tsql_dt({n}) WHERE typeof({n})='text' AND {n} NOT GLOB '[0-9][0-9][0-9][0-9]-[0-9][0-9]-[0-9][0-9] [0-9][0-9]:[0-9][0-9]:[0-9][0-9].[0-9][0-9][0-9]'");
        }
    }

    // ---- catalog ----

    long? ObjectId(string name, string type)
    {
        var nt = Lex(name).Where(x => x.IsName).ToList(); if (nt.Count == 0) return null;
        var n = nt[^1].S; type = (type ?? "").Trim().ToUpperInvariant();
        if (type != "" && type != "U" && type != "V") return null;
        // Only user tables ('U'), views ('V') or an empty type can give an id, and any other type
        // gives null. The id is the SQLite rowid times 1000, so it is not the number SQL Server
        // would assign.
        var r = Run($"SELECT rowid*1000 FROM sqlite_master WHERE type IN ('table','view') AND name={Str(n)} COLLATE NOCASE" + (type == "U" ? " AND type='table'" : type == "V" ? " AND type='view'" : ""));
        return r.Count > 0 ? (long?)(long)r[0][0] : null;
    }

    void Catalog() => Run(@"
CREATE TEMP TABLE IF NOT EXISTS sysobjects(id INTEGER, name TEXT COLLATE NOCASE, xtype TEXT, type TEXT, parent_obj INTEGER, uid INTEGER);
CREATE TEMP TABLE IF NOT EXISTS syscolumns(id INTEGER, name TEXT COLLATE NOCASE, colid INTEGER, cdefault INTEGER, type TEXT, isnullable INTEGER);
CREATE TEMP TABLE IF NOT EXISTS INFORMATION_SCHEMA_TABLES(TABLE_CATALOG TEXT, TABLE_SCHEMA TEXT, TABLE_NAME TEXT COLLATE NOCASE, TABLE_TYPE TEXT);
CREATE TEMP TABLE IF NOT EXISTS INFORMATION_SCHEMA_COLUMNS(TABLE_CATALOG TEXT, TABLE_SCHEMA TEXT, TABLE_NAME TEXT COLLATE NOCASE, COLUMN_NAME TEXT COLLATE NOCASE, ORDINAL_POSITION INTEGER, COLUMN_DEFAULT TEXT, IS_NULLABLE TEXT, DATA_TYPE TEXT);
DELETE FROM temp.sysobjects; DELETE FROM temp.syscolumns; DELETE FROM temp.INFORMATION_SCHEMA_TABLES; DELETE FROM temp.INFORMATION_SCHEMA_COLUMNS;
INSERT INTO temp.sysobjects SELECT rowid*1000, name, CASE type WHEN 'view' THEN 'V' ELSE 'U' END, CASE type WHEN 'view' THEN 'V' ELSE 'U' END, 0, 1
  FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%';
INSERT INTO temp.sysobjects SELECT m.rowid*1000+p.cid+1, 'DF__'||m.name||'__'||p.name, 'D', 'D', m.rowid*1000, 1
  FROM main.sqlite_master m, pragma_table_info(m.name) p WHERE m.type='table' AND m.name NOT LIKE 'sqlite%' AND p.dflt_value IS NOT NULL;
INSERT INTO temp.syscolumns SELECT m.rowid*1000, p.name, p.cid+1, CASE WHEN p.dflt_value IS NULL THEN 0 ELSE m.rowid*1000+p.cid+1 END, p.type, 1-p.""notnull""
  FROM main.sqlite_master m, pragma_table_info(m.name) p WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite%';
INSERT INTO temp.INFORMATION_SCHEMA_TABLES SELECT db_name(), 'dbo', name, CASE type WHEN 'view' THEN 'VIEW' ELSE 'BASE TABLE' END
  FROM main.sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%';
INSERT INTO temp.INFORMATION_SCHEMA_COLUMNS SELECT db_name(), 'dbo', m.name, p.name, p.cid+1, p.dflt_value, CASE WHEN p.""notnull"" THEN 'NO' ELSE 'YES' END,
  lower(trim(CASE WHEN instr(p.type,'(')>0 THEN substr(p.type,1,instr(p.type,'(')-1) ELSE p.type END))
  FROM main.sqlite_master m, pragma_table_info(m.name) p WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite%';");

    // ---- DDL ----

    bool TableExists(string t) => Run($"SELECT 1 FROM sqlite_master WHERE type='table' AND name={Str(t)} COLLATE NOCASE").Count > 0;

    static readonly string[] ColKw = { "NOT", "NULL", "DEFAULT", "CONSTRAINT", "PRIMARY", "UNIQUE", "IDENTITY", "CHECK", "REFERENCES", "COLLATE", "ROWGUIDCOL", "SPARSE", "FOREIGN", "AS", "CLUSTERED", "NONCLUSTERED" };

    static string TypeText(List<Tok> t, int a, int b)
    {
        var s = string.Concat(t.Skip(a).Take(b - a).Select(x => x.K == K.Word || x.K == K.QId ? (x.S.Equals("max", StringComparison.OrdinalIgnoreCase) ? "2147483647" : x.S.ToLowerInvariant()) : x.S));
        return s switch { "sysname" => "nvarchar(128)", "timestamp" or "rowversion" => "varbinary(8)", "" => "", _ => s };
    }

    static bool IsText(string ty) => ty.Contains("char") || ty.Contains("text") || ty == "sysname";

    static bool Literal(List<Tok> e) => e.Count == 1 && e[0].K is K.Str or K.Num || (e.Count == 2 && e[0].S is "-" or "+" && e[1].K == K.Num) || (e.Count == 1 && e[0].Is("NULL"));

    /// <summary>A column definition in SQLite terms; identity becomes INTEGER PRIMARY KEY AUTOINCREMENT.</summary>
    string ColDef(List<Tok> c, out bool ident, out List<Tok> dflt, out bool notNull)
    {
        ident = false; dflt = null; notNull = false; bool pk = false, uq = false;
        int i = 1; while (i < c.Count && !c[i].IsAny(ColKw)) i++;
        var ty = TypeText(c, 1, i);
        while (i < c.Count)
        {
            var x = c[i];
            if (x.Is("IDENTITY")) { ident = true; i++; if (i < c.Count && c[i].K == K.LP) i = Match(c, i) + 1; }
            else if (x.Is("NOT") && i + 1 < c.Count && c[i + 1].Is("NULL")) { notNull = true; i += 2; }
            else if (x.Is("PRIMARY")) { pk = true; i += 2; }
            else if (x.Is("UNIQUE")) { uq = true; i++; }
            else if (x.IsAny("CONSTRAINT", "COLLATE")) i += 2;
            else if (x.Is("DEFAULT"))
            {
                int j = ++i; while (j < c.Count && !(c[j].IsAny(ColKw) && j > i)) { if (c[j].K == K.LP) j = Match(c, j); j++; }
                dflt = c.GetRange(i, Math.Min(j, c.Count) - i); i = j;
            }
            else if (x.IsAny("CHECK", "REFERENCES", "FOREIGN", "AS")) { i++; while (i < c.Count && !c[i].IsAny("NOT", "NULL", "DEFAULT", "CONSTRAINT", "PRIMARY", "UNIQUE")) { if (c[i].K == K.LP) i = Match(c, i); i++; } }
            else i++;
        }
        var name = Q(c[0].S);
        // IDENTITY seed and increment are skipped when the definition is read. Values therefore
        // always start at 1 and step by 1, whereas SQL Server honours IDENTITY(seed, increment).
        // The column also becomes the table's primary key even when none was declared.
        if (ident) return name + " INTEGER PRIMARY KEY AUTOINCREMENT";
        return name + (ty == "" ? "" : " " + ty) + (pk ? " PRIMARY KEY" : "") + (uq ? " UNIQUE" : "") + (notNull ? " NOT NULL" : "")
            + (dflt != null ? " DEFAULT " + DefaultText(dflt) : "") + (IsText(ty) ? " COLLATE NOCASE" : "");
    }

    string DefaultText(List<Tok> e) => Literal(e) ? Join(e) : "(" + rw.Expr(e, 0, e.Count).Trim() + ")";

    void CreateTable(List<Tok> t)
    {
        int lp = t.FindIndex(x => x.K == K.LP);
        if (lp < 0 || t.Skip(2).Take(lp - 2).Any(x => x.Is("AS"))) { RunOut(rw.Statement(t, out _), 0, null, false); return; }
        var name = t[lp - 1].S; bool temp = name.StartsWith("#");
        int rp = Match(t, lp);
        var cols = new List<string>(); var cons = new List<List<Tok>>(); string identCol = null;
        foreach (var item in Split(t, lp + 1, rp))
        {
            if (item.Count == 0) continue;
            // Table-level FOREIGN KEY, CHECK and INDEX items, like column-level CHECK and
            // REFERENCES, are only collected and never reach SQLite, so they are not enforced. SQL
            // Server creates and enforces them. Only PRIMARY KEY and UNIQUE survive the loop
            // below.
            if (item[0].IsAny("CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX")) { cons.Add(item); continue; }
            cols.Add(ColDef(item, out var id, out _, out _));
            if (id) identCol = item[0].S;
        }
        foreach (var item in cons)
        {
            var x = item.Where(y => !y.IsAny("CLUSTERED", "NONCLUSTERED", "ASC", "DESC")).ToList();
            if (x[0].Is("CONSTRAINT")) x.RemoveRange(0, 2);
            int wi = Rewriter.Find(x, 0, x.Count, "WITH"); if (wi > 0) x.RemoveRange(wi, x.Count - wi);
            int oi = Rewriter.Find(x, 0, x.Count, "ON"); if (oi > 0) x.RemoveRange(oi, x.Count - oi);
            if (x[0].Is("PRIMARY") || x[0].Is("UNIQUE"))
            {
                var keyCols = x.Where(y => y.IsName && !y.IsAny("PRIMARY", "KEY", "UNIQUE")).ToList();
                if (identCol != null && keyCols.Count == 1 && keyCols[0].S.Equals(identCol, StringComparison.OrdinalIgnoreCase)) continue;
                if (identCol != null && x[0].Is("PRIMARY")) { x.RemoveRange(0, 2); x.Insert(0, new Tok(K.Word, "UNIQUE")); }
                cols.Add(Join(x));
            }
        }
        RunOut($"CREATE {(temp ? "TEMP " : "")}TABLE {Q(name)} ({string.Join(", ", cols)})", 0, null, false);
    }

    void AlterTable(List<Tok> t)
    {
        var table = t[2].S;
        if (!TableExists(table)) throw new SqlErr(4902, $"Cannot find the object \"{table}\" because it does not exist or you do not have permissions.");
        var act = t.Count > 3 ? t[3].U : "";
        var rest = t.Skip(4).ToList();
        if (act == "ADD")
        {
            if (rest.Count > 1 && rest[0].Is("CONSTRAINT")) rest.RemoveRange(0, 2);
            if (rest[0].Is("DEFAULT"))
            {
                int f = Rewriter.Find(rest, 1, rest.Count, "FOR");
                if (f < 0) throw new SqlErr(102, "Incorrect syntax near 'DEFAULT'.");
                AddDefault(table, rest[f + 1].S, rest.GetRange(1, f - 1));
            }
            else if (!rest[0].IsAny("PRIMARY", "UNIQUE", "FOREIGN", "CHECK", "INDEX"))
                foreach (var item in Split(rest, 0, rest.Count)) AddColumn(table, item[0].Is("COLUMN") ? item.Skip(1).ToList() : item);
        }
        else if (act == "ALTER" && rest.Count > 2 && rest[0].Is("COLUMN"))
        {
            int e = 2; while (e < rest.Count && !rest[e].IsAny("NULL", "NOT", "COLLATE")) e++;
            var ty = TypeText(rest, 2, e); bool nn = rest.Skip(e).Any(x => x.Is("NOT"));
            // Only the stored CREATE TABLE text changes. Existing values are neither converted to
            // the new type nor checked for NULL when NOT NULL is added. SQL Server converts each
            // row and fails the ALTER when a value cannot be converted or a NULL is present.
            EditColumn(table, rest[1].S, d =>
            {
                if (d.Any(x => x.Is("AUTOINCREMENT"))) return Join(d);
                int te = 1; while (te < d.Count && !d[te].IsAny(ColKw)) te++;
                return Q(d[0].S) + " " + ty + " " + Join(RemoveNotNull(d.Skip(te).ToList())) + (nn ? " NOT NULL" : "") + (IsText(ty) ? " COLLATE NOCASE" : "");
            });
        }
        else if (act == "DROP" && rest.Count > 1 && rest[0].Is("COLUMN"))
            foreach (var item in Split(rest, 1, rest.Count)) Run($"ALTER TABLE {Q(table)} DROP COLUMN {Q(item[0].S)}");
        else if (act == "DROP" && rest.Count > 1 && rest[0].Is("CONSTRAINT") && rest[1].S.StartsWith("DF__", StringComparison.OrdinalIgnoreCase))
        {
            var col = rest[1].S.Substring(rest[1].S.LastIndexOf("__") + 2);
            EditColumn(table, col, d => Join(RemoveDefault(d)));
        }
        // Every other ALTER TABLE action ends here reported as done with no change. That includes
        // dropping a constraint whose name does not start with DF__, where SQL Server would drop
        // it or raise an error.
        O.Done(false, 0, 0);
    }

    static List<Tok> RemoveNotNull(List<Tok> d)
    {
        var r = new List<Tok>();
        for (int i = 0; i < d.Count; i++)
        {
            if (d[i].Is("NOT") && i + 1 < d.Count && d[i + 1].Is("NULL")) { i++; continue; }
            if (d[i].Is("COLLATE")) { i++; continue; }
            r.Add(d[i]);
        }
        return r;
    }

    static List<Tok> RemoveDefault(List<Tok> d)
    {
        var r = new List<Tok>();
        for (int i = 0; i < d.Count; i++)
        {
            if (!d[i].Is("DEFAULT")) { r.Add(d[i]); continue; }
            i++;
            if (i < d.Count && d[i].K == K.LP) i = Match(d, i);
            else if (i < d.Count && d[i].S is "-" or "+") i++;
        }
        return r;
    }

    void AddColumn(string table, List<Tok> item)
    {
        var def = ColDef(item, out var ident, out var dflt, out var nn);
        if (ident) def = Q(item[0].S) + " INTEGER";
        bool constDefault = dflt != null && Literal(dflt);
        if (dflt != null && (!nn || !constDefault))
        {   // existing rows keep NULL, as in SQL Server; new rows get the default
            var bare = ColDef(item.Take(1).Concat(RemoveDefault(item.Skip(1).ToList())).ToList(), out _, out _, out _);
            // With NOT NULL and a non-constant default, the column is added as nullable and
            // existing rows are left NULL. SQL Server fills existing rows with the default in that
            // case and keeps the column NOT NULL.
            if (nn && !constDefault) bare = bare.Replace(" NOT NULL", "");
            Run($"ALTER TABLE {Q(table)} ADD COLUMN {bare}");
            if (Scalar($"SELECT count(*) FROM {Q(table)}") is long n && n > 0) Run($"UPDATE {Q(table)} SET {Q(item[0].S)} = NULL");
            EditColumn(table, item[0].S, d => Join(d) + " DEFAULT " + DefaultText(dflt));
            return;
        }
        // A NOT NULL column with no default is added as nullable, whether or not the table has
        // rows. SQL Server keeps it NOT NULL on an empty table and refuses the ALTER on a table
        // that already has rows.
        if (nn && dflt == null) def = def.Replace(" NOT NULL", "");
        Run($"ALTER TABLE {Q(table)} ADD COLUMN {def}");
    }

    void AddDefault(string table, string col, List<Tok> expr)
    {
        var info = Run($"SELECT dflt_value FROM pragma_table_info({Str(table)}) WHERE name={Str(col)} COLLATE NOCASE");
        if (info.Count == 0) throw new SqlErr(1752, $"Column '{col}' in table '{table}' is invalid for creating a default constraint.");
        if (info[0][0] != null) throw new SqlErr(1781, "Column already has a DEFAULT bound to it. Could not create constraint or index. See previous errors.");
        EditColumn(table, col, d => Join(d) + " DEFAULT " + DefaultText(expr));
    }

    /// <summary>Changes one column definition in the stored CREATE TABLE (types and defaults only, no row is touched).</summary>
    void EditColumn(string table, string col, Func<List<Tok>, string> edit)
    {
        var r = Run($"SELECT name, sql FROM sqlite_master WHERE type='table' AND name={Str(table)} COLLATE NOCASE");
        if (r.Count == 0) throw new SqlErr(4902, $"Cannot find the object \"{table}\".");
        var t = Lex((string)r[0][1]); int lp = t.FindIndex(x => x.K == K.LP), rp = Match(t, lp);
        var items = Split(t, lp + 1, rp); bool found = false;
        var defs = items.Select(it =>
        {
            if (it.Count > 0 && it[0].IsName && it[0].S.Equals(col, StringComparison.OrdinalIgnoreCase) && !found) { found = true; return edit(it); }
            return Join(it);
        }).ToList();
        if (!found) throw new SqlErr(207, $"Invalid column name '{col}'.");
        var sql = $"CREATE TABLE {Q((string)r[0][0])} ({string.Join(", ", defs)})";
        var ver = (long)Scalar("PRAGMA schema_version");
        Run("PRAGMA writable_schema=ON");
        try
        {
            Run($"UPDATE sqlite_master SET sql={Str(sql)} WHERE type='table' AND name={Str((string)r[0][0])}");
            Run($"PRAGMA schema_version={ver + 1}");
        }
        finally { Run("PRAGMA writable_schema=OFF"); }
    }
}
