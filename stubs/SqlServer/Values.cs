// Stand-in for Microsoft SQL Server: value conversions between SQLite storage and SQL Server types,
// and the T-SQL built-in functions (GETDATE, CONVERT, DATEADD, ...) registered on each SQLite connection.
using System.Globalization;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn;

public static class Values
{
    public const string DateFmt = "yyyy-MM-dd HH:mm:ss.fff";
    static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
    static readonly string[] DateFormats = { DateFmt, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyyMMdd", "yyyyMMdd HH:mm:ss", "yyyyMMdd HH:mm:ss.fff",
        "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.fff", "yyyy-MM-ddTHH:mm:ss.fffffff", "yyyy-MM-dd HH:mm:ss.fffffff", "dd.MM.yyyy", "dd.MM.yyyy HH:mm:ss", "dd.MM.yyyy HH:mm",
        "d.M.yyyy", "d.M.yyyy HH:mm:ss", "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss", "yyyy.MM.dd", "yyyy/MM/dd", "yyyy/MM/dd HH:mm:ss", "HH:mm:ss", "HH:mm" };

    public static DateTime? ParseDate(object v)
    {
        switch (v)
        {
            case null: case DBNull: return null;
            case DateTime d: return d;
            case long l: return new DateTime(1900, 1, 1).AddDays(l);
            case double x: return new DateTime(1900, 1, 1).AddDays(x);
            case string s:
                s = s.Trim();
                if (DateTime.TryParseExact(s, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, out var r)) return r;
                if (DateTime.TryParse(s, Inv, DateTimeStyles.AllowWhiteSpaces, out r)) return r;
                throw new TsqlError(241, "Conversion failed when converting date and/or time from character string.");
        }
        return null;
    }

    /// <summary>
    /// Milliseconds are kept exactly, whereas SQL Server's datetime rounds them to steps of .000,
    /// .003 and .007.
    /// </summary>
    public static string Date(DateTime d) => d.ToString(DateFmt, Inv);

    /// <summary>A value the client sent (or C# computed) as SQLite stores it.</summary>
    public static object ToDb(object v) => v switch
    {
        null or DBNull => null,
        bool b => b ? 1L : 0L,
        DateTime d => Date(d),
        Guid g => g.ToString().ToUpperInvariant(),
        decimal m => (double)m,
        float f => (double)f,
        int i => (long)i, short s => (long)s, byte y => (long)y,
        _ => v
    };

    static decimal Dec(object v) => v switch
    {
        long l => l, double d => (decimal)d, decimal m => m, bool b => b ? 1 : 0,
        string s => decimal.Parse(s.Trim(), NumberStyles.Float, Inv),
        _ => Convert.ToDecimal(v, Inv)
    };

    /// <summary>A SQLite value as the CLR value of SQL Server type t (for TDS output).</summary>
    public static object To(SqlT t, object v)
    {
        if (v == null || v is DBNull) return null;
        switch (t.Kind)
        {
            case K.Int: return (int)Math.Round(Dec(v));
            case K.BigInt: return v is long l ? l : (long)Math.Round(Dec(v));
            case K.SmallInt: return (short)Math.Round(Dec(v));
            case K.TinyInt: return (byte)Math.Round(Dec(v));
            case K.Bit: return v is string s0 ? (s0.Equals("true", StringComparison.OrdinalIgnoreCase) || (s0 != "false" && s0 != "" && Dec(s0) != 0)) : Dec(v) != 0;
            case K.Float: case K.Real: return v is double d ? d : (double)Dec(v);
            case K.Decimal: return Dec(v);
            case K.DateTime: return ParseDate(v);
            case K.Guid: return v is byte[] gb && gb.Length == 16 ? new Guid(gb) : v is Guid g ? g : Guid.Parse(v.ToString());
            case K.VarBinary: return v is byte[] ? v : v is string s1 ? System.Text.Encoding.Unicode.GetBytes(s1) : BitConverter.GetBytes(Convert.ToInt64(v));
            default: return Text(v);
        }
    }

    public static string Text(object v) => v switch
    {
        null => null,
        double d => d == Math.Floor(d) && Math.Abs(d) < 1e15 ? ((long)d).ToString(Inv) : d.ToString("0.##########", Inv),
        byte[] b => "0x" + Convert.ToHexString(b),
        _ => Convert.ToString(v, Inv)
    };

    /// <summary>A value stored into a column/variable of type t: rounding, truncation, date normalising.</summary>
    public static object Store(SqlT t, object v)
    {
        v = ToDb(v);
        if (v == null || t == null) return v;
        try
        {
            switch (t.Kind)
            {
                case K.Int: case K.BigInt: case K.SmallInt: case K.TinyInt:
                    if (v is string s && s.Trim() == "") return 0L;
                    // No range check: 300 stays 300 in a tinyint column, where SQL Server raises
                    // an arithmetic overflow error.
                    return (long)decimal.Truncate(Dec(v));
                case K.Bit: return To(t, v) is true ? 1L : 0L;
                case K.Float: case K.Real: return v is double ? v : (double)Dec(v);
                case K.Decimal: return (double)Math.Round(Dec(v), t.Scale, MidpointRounding.AwayFromZero);
                case K.DateTime: return v is string || v is long || v is double ? Date(ParseDate(v).Value) : v;
                case K.Guid: return v is string g ? Guid.Parse(g).ToString().ToUpperInvariant() : v;
                // Longer text is cut silently, where SQL Server, under its default ANSI_WARNINGS,
                // rejects such a write to a table column.
                case K.NVarChar: var str = Text(v); return t.Len > 0 && str.Length > t.Len ? str.Substring(0, t.Len) : str;
            }
        }
        catch (FormatException) { throw new TsqlError(245, $"Conversion failed when converting the value '{Text(v)}' to data type {t.Kind.ToString().ToLowerInvariant()}."); }
        return v;
    }

    /// <summary>
    /// Other styles, including 0 and 100, fall back to DateFmt; SQL Server gives each style its own
    /// layout and rejects unknown ones.
    /// </summary>
    static string DateStyle(DateTime d, int style) => style switch
    {
        101 => d.ToString("MM/dd/yyyy", Inv), 102 => d.ToString("yyyy.MM.dd", Inv), 103 => d.ToString("dd/MM/yyyy", Inv),
        104 => d.ToString("dd.MM.yyyy", Inv), 105 => d.ToString("dd-MM-yyyy", Inv), 108 or 8 => d.ToString("HH:mm:ss", Inv),
        110 => d.ToString("MM-dd-yyyy", Inv), 111 => d.ToString("yyyy/MM/dd", Inv), 112 => d.ToString("yyyyMMdd", Inv),
        114 => d.ToString("HH:mm:ss:fff", Inv), 120 or 20 => d.ToString("yyyy-MM-dd HH:mm:ss", Inv), 126 => d.ToString("yyyy-MM-ddTHH:mm:ss.fff", Inv),
        _ => d.ToString(DateFmt, Inv)
    };

    /// <summary>CONVERT(type, value, style) / CAST(value AS type).</summary>
    public static object Convert_(string type, object v, long? style)
    {
        if (v == null) return null;
        var t = SqlT.Parse(type);
        if (t == null) return v;
        if (t.Kind == K.NVarChar)
        {
            string s;
            if (v is string str && style != null && DateTime.TryParseExact(str, DateFmt, Inv, DateTimeStyles.None, out var d)) s = DateStyle(d, (int)style);
            else if (v is string str2 && type.ToUpperInvariant().StartsWith("DATE") == false && style == null && DateTime.TryParseExact(str2, DateFmt, Inv, DateTimeStyles.None, out var d2)) s = str2;
            else s = Text(v);
            int len = t.Len > 0 ? t.Len : -1;
            if (!type.Contains('(') && len == 30) len = 30;
            return len > 0 && s.Length > len ? s.Substring(0, len) : s;
        }
        if (t.Kind == K.DateTime && v is string ds && style != null)
        {
            var f = style switch { 103 => "dd/MM/yyyy", 104 => "dd.MM.yyyy", 105 => "dd-MM-yyyy", 112 => "yyyyMMdd", 101 => "MM/dd/yyyy", _ => null };
            if (f != null && DateTime.TryParseExact(ds.Trim().Split(' ')[0], f, Inv, DateTimeStyles.None, out var pd)) return Date(pd);
        }
        if (t.Kind == K.DateTime && type.Trim().ToUpperInvariant() == "DATE") return Date(ParseDate(v).Value.Date);
        return Store(t, v);
    }

    static string Part(string p) => p.ToLowerInvariant() switch
    {
        "yy" or "yyyy" or "year" => "year", "qq" or "q" or "quarter" => "quarter", "mm" or "m" or "month" => "month",
        "dy" or "y" or "dayofyear" => "dayofyear", "dd" or "d" or "day" => "day", "wk" or "ww" or "week" => "week",
        "dw" or "w" or "weekday" => "weekday", "hh" or "hour" => "hour", "mi" or "n" or "minute" => "minute",
        "ss" or "s" or "second" => "second", "ms" or "millisecond" => "millisecond", _ => p.ToLowerInvariant()
    };

    public static object DatePart(string p, object v)
    {
        var d0 = ParseDate(v); if (d0 == null) return null; var d = d0.Value;
        // Weekday is fixed to Sunday as 1, which is SQL Server's numbering only under the default
        // DATEFIRST 7.
        return (long)(Part(p) switch
        {
            "year" => d.Year, "quarter" => (d.Month - 1) / 3 + 1, "month" => d.Month, "dayofyear" => d.DayOfYear, "day" => d.Day,
            "week" => Inv.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday), "weekday" => (int)d.DayOfWeek + 1,
            "hour" => d.Hour, "minute" => d.Minute, "second" => d.Second, "millisecond" => d.Millisecond, _ => 0
        });
    }

    public static object DateAdd(string p, object n, object v)
    {
        var d0 = ParseDate(v); if (d0 == null || n == null) return null; var d = d0.Value; var k = Convert.ToDouble(n, Inv); int i = (int)k;
        return Date(Part(p) switch
        {
            "year" => d.AddYears(i), "quarter" => d.AddMonths(3 * i), "month" => d.AddMonths(i), "week" => d.AddDays(7 * i),
            "hour" => d.AddHours(i), "minute" => d.AddMinutes(i), "second" => d.AddSeconds(i), "millisecond" => d.AddMilliseconds(i),
            _ => d.AddDays(i)
        });
    }

    public static object DateDiff(string p, object a, object b)
    {
        var x0 = ParseDate(a); var y0 = ParseDate(b); if (x0 == null || y0 == null) return null; var x = x0.Value; var y = y0.Value;
        return Part(p) switch
        {
            "year" => (long)(y.Year - x.Year), "quarter" => (long)((y.Year - x.Year) * 4 + (y.Month - 1) / 3 - (x.Month - 1) / 3),
            "month" => (long)((y.Year - x.Year) * 12 + y.Month - x.Month), "week" => (long)((y.Date.AddDays(-(int)y.DayOfWeek) - x.Date.AddDays(-(int)x.DayOfWeek)).Days / 7),
            "hour" => (long)((y.Date - x.Date).TotalHours + y.Hour - x.Hour), "minute" => (long)Math.Floor((Trunc(y, 60) - Trunc(x, 60)).TotalMinutes),
            "second" => (long)Math.Floor((Trunc(y, 1) - Trunc(x, 1)).TotalSeconds), "millisecond" => (long)(y - x).TotalMilliseconds,
            _ => (long)(y.Date - x.Date).Days
        };
    }
    static DateTime Trunc(DateTime d, int sec) => new DateTime(d.Ticks - d.Ticks % (TimeSpan.TicksPerSecond * sec));

    static bool Num(object v, out double d)
    {
        d = 0;
        return v switch { long l => (d = l) == l, double x => (d = x) == x, string s => double.TryParse(s.Trim(), NumberStyles.Float, Inv, out d), _ => false };
    }

    /// <summary>T-SQL '+': string concatenation when both sides are strings, else numeric addition.</summary>
    public static object Add(object a, object b)
    {
        if (a == null || b == null) return null;
        if (a is string sa && b is string sb) return sa + sb;
        // 'A' + 1 gives 'A1' here, where SQL Server tries to convert 'A' to int and fails with
        // error 245.
        if (a is string && !Num(a, out _)) return Text(a) + Text(b);
        if (b is string && !Num(b, out _)) return Text(a) + Text(b);
        if (a is string ds && ds.Length > 9 && ParseDateOrNull(ds) is DateTime da && Num(b, out var nb)) return Date(da.AddDays(nb));
        Num(a, out var x); Num(b, out var y);
        if (a is long la && b is long lb) return la + lb;
        if ((a is long || a is string && !(a as string).Contains('.')) && (b is long || b is string && !(b as string).Contains('.')) && Math.Abs(x + y) < 9e15) return (long)(x + y);
        return x + y;
    }
    static DateTime? ParseDateOrNull(string s) { try { return ParseDate(s); } catch { return null; } }

    public static void Register(SqliteConnection c, Session s)
    {
        c.CreateFunction("tsql_now", () => Date(DateTime.Now));
        c.CreateFunction("tsql_utcnow", () => Date(DateTime.UtcNow));
        c.CreateFunction("tsql_newid", () => Guid.NewGuid().ToString().ToUpperInvariant());
        c.CreateFunction("tsql_add", (object a, object b) => Add(a, b));
        c.CreateFunction("tsql_convert", (string t, object v, object st) => Convert_(t, v, st == null ? null : Convert.ToInt64(st, Inv)));
        c.CreateFunction("tsql_datepart", (string p, object v) => DatePart(p, v));
        c.CreateFunction("tsql_dateadd", (string p, object n, object v) => DateAdd(p, n, v));
        c.CreateFunction("tsql_datediff", (string p, object a, object b) => DateDiff(p, a, b));
        c.CreateFunction("tsql_right", (object v, object n) => v == null || n == null ? null : Right(Text(v), Convert.ToInt32(n)));
        c.CreateFunction("tsql_left", (object v, object n) => v == null || n == null ? null : Text(v).Substring(0, Math.Max(0, Math.Min(Text(v).Length, Convert.ToInt32(n)))));
        c.CreateFunction("tsql_charindex", (object f, object v, object st) => f == null || v == null ? null : (object)(long)(Text(v).IndexOf(Text(f), Math.Max(0, Math.Min(Text(v).Length, (st == null ? 1 : Convert.ToInt32(st)) - 1)), StringComparison.OrdinalIgnoreCase) + 1));
        // A negative count gives an empty string, where SQL Server gives NULL.
        c.CreateFunction("tsql_replicate", (object v, object n) => v == null || n == null ? null : string.Concat(Enumerable.Repeat(Text(v), Math.Max(0, Convert.ToInt32(n)))));
        c.CreateFunction("tsql_isnumeric", (object v) => v is long || v is double || (v is string s1 && s1.Trim() != "" && double.TryParse(s1, NumberStyles.Any, Inv, out _)) ? 1L : 0L);
        c.CreateFunction("tsql_isdate", (object v) => { try { return v != null && ParseDate(v) != null ? 1L : 0L; } catch { return 0L; } });
        c.CreateFunction("tsql_floor", (object v) => v == null ? null : (object)Math.Floor(Convert.ToDouble(v, Inv)));
        c.CreateFunction("tsql_ceiling", (object v) => v == null ? null : (object)Math.Ceiling(Convert.ToDouble(v, Inv)));
        c.CreateFunction("tsql_power", (object v, object p) => v == null || p == null ? null : (object)Math.Pow(Convert.ToDouble(v, Inv), Convert.ToDouble(p, Inv)));
        // A long comes back unchanged for any n, and a negative n otherwise makes Math.Round
        // throw, where SQL Server's ROUND(748, -2) is 700.
        c.CreateFunction("tsql_round", (object v, object n, object f) => v == null ? null : v is long ? v : (object)(double)(f != null && Convert.ToInt64(f) != 0
            ? Math.Round(Dec(v), Convert.ToInt32(n ?? 0L), MidpointRounding.ToZero) : Math.Round(Dec(v), Convert.ToInt32(n ?? 0L), MidpointRounding.AwayFromZero)));
        // Too wide a number is returned whole, where SQL Server's STR returns asterisks.
        c.CreateFunction("tsql_str", (object v, object l, object d) => v == null ? null : Convert.ToDouble(v, Inv).ToString("F" + (d == null ? 0 : Convert.ToInt32(d)), Inv).PadLeft(l == null ? 10 : Convert.ToInt32(l)));
        c.CreateFunction("tsql_format", (object v, object f) => v == null ? null : v is string sd && ParseDateOrNull(sd) is DateTime dt && sd.Length >= 8 ? dt.ToString(Text(f), Inv) : Dec(v).ToString(Text(f), Inv));
        c.CreateFunction("tsql_stuff", (object v, object st, object len, object ins) => v == null ? null : Stuff(Text(v), Convert.ToInt32(st), Convert.ToInt32(len), Text(ins) ?? ""));
        c.CreateFunction("tsql_reverse", (object v) => v == null ? null : new string(Text(v).Reverse().ToArray()));
        c.CreateFunction("tsql_eomonth", (object v) => ParseDate(v) is DateTime d ? Date(new DateTime(d.Year, d.Month, DateTime.DaysInMonth(d.Year, d.Month))) : null);
        // A null month or day becomes 0 through Convert.ToInt32 and throws, where SQL Server
        // returns NULL.
        c.CreateFunction("tsql_datefromparts", (object y, object m, object d) => y == null ? null : Date(new DateTime(Convert.ToInt32(y), Convert.ToInt32(m), Convert.ToInt32(d))));
        c.CreateFunction("tsql_nextval", (string n) => s.NextValue(n));
        // The object type argument is ignored, where SQL Server's OBJECT_ID gives NULL for an
        // object of another type.
        c.CreateFunction("tsql_object_id", (object n, object t) => s.ObjectId(Text(n)));
        c.CreateFunction("tsql_db_id", (object n) => s.Srv.DbId(n == null ? s.Db : Text(n)));
        c.CreateFunction("tsql_db_name", (object n) => n == null ? s.Db : s.Srv.DbName(Convert.ToInt64(n)));
        c.CreateFunction("tsql_error", (string w) => s.ErrorInfo(w));
        c.CreateFunction("tsql_udf", (object[] a) => s.CallFunction(Text(a[0]), a.Skip(1).ToArray()));
    }
    /// <summary>
    /// A negative n gives an empty string here and in tsql_left, where SQL Server raises an invalid
    /// length error.
    /// </summary>
    static string Right(string s, int n) => n <= 0 ? "" : n >= s.Length ? s : s.Substring(s.Length - n);
    /// <summary>
    /// A negative len gives 'aXabcdef' for ('abcdef', 2, -1, 'X'), where SQL Server's STUFF returns
    /// NULL.
    /// </summary>
    static string Stuff(string s, int st, int len, string ins) { if (st < 1 || st > s.Length) return null; st--; len = Math.Min(len, s.Length - st); return s.Substring(0, st) + ins + s.Substring(st + len); }
}

public class TsqlError : Exception
{
    public int Number; public byte Class;
    public TsqlError(int n, string m, byte cls = 16) : base(m) { Number = n; Class = cls; }
}
