// Stand-in for Microsoft SQL Server: its comparison rules and built-in functions, registered on each SQLite connection.
using System;
using System.Globalization;
using Microsoft.Data.Sqlite;

namespace SqlServerStandIn
{
    static class Functions
    {
        /// <summary>SQL Server's default collation here: case-insensitive, trailing spaces ignored.</summary>
        public static int Compare(string a, string b) =>
            string.Compare((a ?? "").TrimEnd(' '), (b ?? "").TrimEnd(' '), StringComparison.OrdinalIgnoreCase);

        static DateTime? D(object v) => v == null || v is DBNull ? null : (DateTime?)SqlType.DateTime.FromStorage(v);

        public static void Register(SqliteConnection c)
        {
            c.CreateCollation("TSQL", (a, b) => Compare(a, b));
            c.CreateFunction("tsql_dt", (object v) => v == null || v is DBNull ? null : SqlType.DateTime.ToStorage(v is string ? v : SqlType.DateTime.FromStorage(v)), true);
            c.CreateFunction("tsql_getdate", () => SqlType.DateText(DateTime.Now), false);
            c.CreateFunction("tsql_getutcdate", () => SqlType.DateText(DateTime.UtcNow), false);
            c.CreateFunction("tsql_dateadd", (string part, object n, object d) =>
            {
                var dt = D(d); if (dt == null || n == null || n is DBNull) return null;
                double k = Convert.ToDouble(n, CultureInfo.InvariantCulture); int i = (int)Math.Truncate(k);
                DateTime r = Part(part) switch
                {
                    "year" => dt.Value.AddYears(i), "quarter" => dt.Value.AddMonths(3 * i), "month" => dt.Value.AddMonths(i),
                    "day" => dt.Value.AddDays(i), "week" => dt.Value.AddDays(7 * i), "hour" => dt.Value.AddHours(i),
                    "minute" => dt.Value.AddMinutes(i), "second" => dt.Value.AddSeconds(i), "millisecond" => dt.Value.AddMilliseconds(i),
                    _ => throw new SqlError(155, $"'{part}' is not a recognized dateadd option.")
                };
                return SqlType.DateText(r);
            }, true);
            c.CreateFunction("tsql_datediff", (string part, object a, object b) =>
            {
                var x = D(a); var y = D(b); if (x == null || y == null) return (long?)null;
                var s = x.Value; var e = y.Value;
                return Part(part) switch
                {
                    "year" => e.Year - s.Year, "quarter" => (e.Year * 4 + (e.Month - 1) / 3) - (s.Year * 4 + (s.Month - 1) / 3),
                    "month" => (e.Year * 12 + e.Month) - (s.Year * 12 + s.Month), "day" => (long)(e.Date - s.Date).TotalDays,
                    "week" => (long)((e.Date.AddDays(-(int)e.DayOfWeek) - s.Date.AddDays(-(int)s.DayOfWeek)).TotalDays / 7),
                    "hour" => (long)(e.Date.AddHours(e.Hour) - s.Date.AddHours(s.Hour)).TotalHours,
                    "minute" => (long)(Trunc(e, TimeSpan.TicksPerMinute) - Trunc(s, TimeSpan.TicksPerMinute)).TotalMinutes,
                    "second" => (long)(Trunc(e, TimeSpan.TicksPerSecond) - Trunc(s, TimeSpan.TicksPerSecond)).TotalSeconds,
                    "millisecond" => (long)(e - s).TotalMilliseconds,
                    _ => throw new SqlError(155, $"'{part}' is not a recognized datediff option.")
                };
            }, true);
            c.CreateFunction("tsql_datepart", (string part, object a) =>
            {
                var x = D(a); if (x == null) return (long?)null; var d = x.Value;
                return Part(part) switch
                {
                    "year" => d.Year, "quarter" => (d.Month - 1) / 3 + 1, "month" => d.Month, "day" => d.Day, "dayofyear" => d.DayOfYear,
                    "weekday" => (int)d.DayOfWeek + 1, "week" => CultureInfo.InvariantCulture.Calendar.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday),
                    "hour" => d.Hour, "minute" => d.Minute, "second" => d.Second, "millisecond" => d.Millisecond,
                    _ => throw new SqlError(155, $"'{part}' is not a recognized datepart option.")
                };
            }, true);
            c.CreateFunction("tsql_charindex", (string find, string s, object start) =>
            {
                if (find == null || s == null) return (long?)null;
                int st = start == null || start is DBNull ? 0 : Math.Max(0, Convert.ToInt32(start) - 1);
                if (st > s.Length) return 0L;
                return s.IndexOf(find, st, StringComparison.OrdinalIgnoreCase) + 1;
            }, true);
            c.CreateFunction("tsql_right", (string s, object n) => s == null || n == null || n is DBNull ? null : s.Substring(Math.Max(0, s.Length - Math.Max(0, Convert.ToInt32(n)))), true);
            c.CreateFunction("tsql_left", (string s, object n) => s == null || n == null || n is DBNull ? null : s.Substring(0, Math.Min(s.Length, Math.Max(0, Convert.ToInt32(n)))), true);
            c.CreateFunction("tsql_replicate", (string s, object n) => s == null || n == null || n is DBNull ? null : string.Concat(System.Linq.Enumerable.Repeat(s, Math.Max(0, Convert.ToInt32(n)))), true);
            c.CreateFunction("tsql_floor", (object v) => v == null || v is DBNull ? null : v is long ? v : Math.Floor(Convert.ToDouble(v, CultureInfo.InvariantCulture)), true);
            c.CreateFunction("tsql_ceiling", (object v) => v == null || v is DBNull ? null : v is long ? v : Math.Ceiling(Convert.ToDouble(v, CultureInfo.InvariantCulture)), true);
            c.CreateFunction("tsql_power", (double a, double b) => Math.Pow(a, b), true);
            c.CreateFunction("tsql_newid", () => Guid.NewGuid().ToString().ToUpperInvariant(), false);
            c.CreateFunction("tsql_str", (object v, string style) => v == null || v is DBNull ? null : DateStr(v, style), true);
            c.CreateFunction("tsql_isnumeric", (object v) => v switch { null or DBNull => 0L, long or double => 1L, string s => decimal.TryParse(s.Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, out _) ? 1L : 0L, _ => 0L }, true);
        }

        static DateTime Trunc(DateTime d, long unit) => new DateTime(d.Ticks - d.Ticks % unit);

        /// <summary>A date converted to text (CONVERT(varchar, date, style)).</summary>
        static string DateStr(object v, string style)
        {
            var d = (DateTime)SqlType.DateTime.FromStorage(v);
            return style switch
            {
                "101" => d.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture), "1" => d.ToString("MM/dd/yy", CultureInfo.InvariantCulture),
                "103" => d.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture), "112" => d.ToString("yyyyMMdd", CultureInfo.InvariantCulture),
                "120" => d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture), "121" => d.ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture),
                "23" => d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture), "126" => d.ToString("yyyy-MM-ddTHH:mm:ss.fff", CultureInfo.InvariantCulture),
                "108" => d.ToString("HH:mm:ss", CultureInfo.InvariantCulture),
                _ => d.ToString("MMM d yyyy h:mmtt", CultureInfo.InvariantCulture)
            };
        }

        public static string Part(string p) => p.ToLowerInvariant() switch
        {
            "yy" or "yyyy" or "year" => "year", "qq" or "q" or "quarter" => "quarter", "mm" or "m" or "month" => "month",
            "dd" or "d" or "day" => "day", "dy" or "y" or "dayofyear" => "dayofyear", "wk" or "ww" or "week" => "week",
            "dw" or "w" or "weekday" => "weekday", "hh" or "hour" => "hour", "mi" or "n" or "minute" => "minute",
            "ss" or "s" or "second" => "second", "ms" or "millisecond" => "millisecond", _ => p.ToLowerInvariant()
        };
    }
}
