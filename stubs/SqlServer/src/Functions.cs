// Stand-in for Microsoft SQL Server: its comparison rules and the date conversions of CONVERT, registered on each SQLite connection.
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

        public static void Register(SqliteConnection c)
        {
            c.CreateCollation("TSQL", (a, b) => Compare(a, b));
            c.CreateFunction("tsql_dt", (object v) => v == null || v is DBNull ? null : SqlType.DateTime.ToStorage(v is string ? v : SqlType.DateTime.FromStorage(v)), true);
            c.CreateFunction("tsql_str", (object v, string style) => v == null || v is DBNull ? null : DateStr(v, style), true);
        }

        /// <summary>A date converted to text (CONVERT(varchar, date, style)).</summary>
        static string DateStr(object v, string style)
        {
            var d = (DateTime)SqlType.DateTime.FromStorage(v);
            return d.ToString(style == "120" ? "yyyy-MM-dd HH:mm:ss" : "MMM d yyyy h:mmtt", CultureInfo.InvariantCulture);
        }
    }
}
