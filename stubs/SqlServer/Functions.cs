// Stand-in for Microsoft SQL Server: the T-SQL built-in functions SQLite lacks, and the value conversions.
using System.Globalization;
using System.Text;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

/// <summary>
/// Scalar functions registered on a SQLite connection imitate T-SQL built-ins and the '+' operator.
/// Dates are kept as text in the one format that ParseDt reads back.
/// </summary>
static class Fn
{
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    public const string DtFormat = "yyyy-MM-dd HH:mm:ss.fff";
    public static string DtStr(DateTime d) => d.ToString(DtFormat, Inv);
    static bool Nul(object o) => o is null or DBNull;

    public static DateTime? ParseDt(object v)
    {
        if (v is DateTime dt) return dt;
        if (v is not string s) return null;
        if (DateTime.TryParseExact(s, DtFormat, Inv, DateTimeStyles.None, out var d)) return d;
        if (DateTime.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, out d)) return d;
        if (s.Length == 8 && DateTime.TryParseExact(s, "yyyyMMdd", Inv, DateTimeStyles.None, out d)) return d;
        return null;
    }

    public static string Str(object a) => a switch
    {
        null or DBNull => null,
        string s => s,
        long l => l.ToString(Inv),
        double d => d.ToString(Inv),
        byte[] b => Encoding.UTF8.GetString(b),
        _ => Convert.ToString(a, Inv)
    };

    static bool Num(object a, out double d)
    {
        d = 0;
        if (a is long l) { d = l; return true; }
        if (a is double x) { d = x; return true; }
        return a is string s && double.TryParse(s.Trim(), NumberStyles.Float, Inv, out d);
    }

    /// <summary>T-SQL '+': numbers add, strings join (a string that reads as a number adds to a number).</summary>
    static object Add(object a, object b)
    {
        // Here a non-numeric string added to a number joins as text, where SQL Server raises a
        // conversion error. An integer sum that overflows becomes a double here instead of the
        // overflow error SQL Server gives.
        if (Nul(a) || Nul(b)) return null;
        if (a is string sa && b is string sb) return sa + sb;
        if (a is long la && b is long lb) { try { return checked(la + lb); } catch (OverflowException) { return (double)la + lb; } }
        if (Num(a, out var da) && Num(b, out var db))
        {
            if (a is long && b is string bs && long.TryParse(bs.Trim(), out var lb2)) return (long)a + lb2;
            if (b is long && a is string as2 && long.TryParse(as2.Trim(), out var la2)) return la2 + (long)b;
            return da + db;
        }
        return Str(a) + Str(b);
    }

    /// <summary>
    /// Hours, minutes and seconds count whole elapsed units here, where SQL Server counts the
    /// boundaries crossed: 10:59 to 11:00 gives 0 hours here and 1 there. 'week' is not matched and
    /// falls through to milliseconds.
    /// </summary>
    static long Diff(string part, DateTime a, DateTime b) => part switch
    {
        "year" or "yy" or "yyyy" => b.Year - a.Year,
        "month" or "mm" or "m" => (b.Year - a.Year) * 12 + b.Month - a.Month,
        "day" or "dd" or "d" or "dayofyear" or "dy" => (long)(b.Date - a.Date).TotalDays,
        "hour" or "hh" => (long)Math.Floor((b - a).TotalHours),
        "minute" or "mi" or "n" => (long)Math.Floor((b - a).TotalMinutes),
        "second" or "ss" or "s" => (long)Math.Floor((b - a).TotalSeconds),
        _ => (long)(b - a).TotalMilliseconds
    };

    static object DateAdd(string part, double n, DateTime d) => DtStr(part switch
    {
        "year" or "yy" or "yyyy" => d.AddYears((int)n),
        "month" or "mm" or "m" => d.AddMonths((int)n),
        "day" or "dd" or "d" or "dayofyear" or "dy" or "weekday" or "dw" => d.AddDays((int)n),
        "week" or "wk" or "ww" => d.AddDays(7 * (int)n),
        "hour" or "hh" => d.AddHours((int)n),
        "minute" or "mi" or "n" => d.AddMinutes((int)n),
        "second" or "ss" or "s" => d.AddSeconds((int)n),
        _ => d.AddMilliseconds(n)
    });

    static object Part(string part, DateTime d) => part switch
    {
        "year" or "yy" or "yyyy" => d.Year,
        "month" or "mm" or "m" => d.Month,
        "day" or "dd" or "d" => d.Day,
        "dayofyear" or "dy" => d.DayOfYear,
        "weekday" or "dw" => (long)d.DayOfWeek + 1,
        "hour" or "hh" => d.Hour,
        "minute" or "mi" or "n" => d.Minute,
        "second" or "ss" or "s" => d.Second,
        _ => (long)d.Millisecond
    };

    public static void Register(SqliteConnection c, string db)
    {
        c.CreateFunction("len", (object a) => Nul(a) ? null : (object)(long)Str(a).TrimEnd(' ').Length, true);
        c.CreateFunction("datalength", (object a) => a switch
        {
            null or DBNull => null, byte[] b => (object)(long)b.Length, string s => 2L * s.Length, long => 4L, _ => 8L
        }, true);
        c.CreateFunction("getdate", () => DtStr(DateTime.Now));
        c.CreateFunction("db_name", () => db);
        c.CreateFunction("newid", () => Guid.NewGuid().ToString().ToUpperInvariant());
        c.CreateFunction("tsql_add", (object a, object b) => Add(a, b), true);
        c.CreateFunction("tsql_dt", (object a) => Nul(a) ? null : ParseDt(a) is DateTime d ? DtStr(d) : a, true);
        c.CreateFunction("tsql_str", (object a) => Str(a), true);
        c.CreateFunction("tsql_left", (object a, long n) => Nul(a) ? null : Str(a) is var s && s.Length > n ? s.Substring(0, (int)Math.Max(0, n)) : Str(a), true);
        c.CreateFunction("tsql_right", (object a, long n) => Nul(a) ? null : Str(a) is var s && s.Length > n ? s.Substring(s.Length - (int)Math.Max(0, n)) : Str(a), true);
        c.CreateFunction("charindex", (object[] a) =>
        {
            if (a.Length < 2 || Nul(a[0]) || Nul(a[1])) return null;
            int start = a.Length > 2 && a[2] is long st && st > 1 ? (int)st - 1 : 0;
            var s = Str(a[1]); if (start > s.Length) return (object)0L;
            return (object)(long)(s.IndexOf(Str(a[0]), start, StringComparison.OrdinalIgnoreCase) + 1);
        }, true);
        c.CreateFunction("isnumeric", (object a) => Num(a, out _) ? 1L : 0L, true);
        c.CreateFunction("year", (object a) => ParseDt(a) is DateTime d ? d.Year : (object)null, true);
        c.CreateFunction("month", (object a) => ParseDt(a) is DateTime d ? d.Month : (object)null, true);
        c.CreateFunction("day", (object a) => ParseDt(a) is DateTime d ? d.Day : (object)null, true);
        c.CreateFunction("tsql_datepart", (string p, object a) => ParseDt(a) is DateTime d ? Part(p, d) : null, true);
        c.CreateFunction("tsql_datename", (string p, object a) => ParseDt(a) is DateTime d ? Convert.ToString(Part(p, d), Inv) : null, true);
        c.CreateFunction("tsql_dateadd", (string p, object n, object a) => ParseDt(a) is DateTime d && Num(n, out var x) ? DateAdd(p, x, d) : null, true);
        c.CreateFunction("tsql_datediff", (string p, object a, object b) => ParseDt(a) is DateTime x && ParseDt(b) is DateTime y ? Diff(p, x, y) : (object)null, true);
    }
}
