using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using TWO.Authentication;

namespace TWO.Sql {
    /// <summary>
    /// Plain ADO.NET access on a logged-in connection: a SqlConnection built from it, and a query
    /// whose rows' first column is read as T.
    /// </summary>
    public static class SqlHelper {
        /// <summary>
        /// A SqlConnection on the connection's server and login; on its Database when
        /// useDatabase, else on the login's default database. Opened when open is set.
        /// </summary>
        public static SqlConnection CreateSqlConnection(Connection.Connection conn, bool useDatabase, bool open = false) {
            var builder = new SqlConnectionStringBuilder(Security.ConvertToUnsecureString(conn.SecuredConnectionString));
            if (useDatabase && !string.IsNullOrEmpty(conn.Database)) builder.InitialCatalog = conn.Database;
            else if (!useDatabase) builder.Remove("Initial Catalog");
            if (conn.TimeOut > 0) builder.ConnectTimeout = conn.TimeOut;
            var cn = new SqlConnection(builder.ConnectionString);
            if (open) cn.Open();
            return cn;
        }

        /// <summary>
        /// Runs sql in database and returns the first column of each row as T. The connection is
        /// opened if needed and closed again afterwards when state (its state before) was Closed.
        /// </summary>
        public static IEnumerable<T> SqlExecuteQuery<T>(SqlConnection cn, ConnectionState state, string database, string sql, int timeout) {
            var rows = new List<T>();
            if (cn.State == ConnectionState.Closed) cn.Open();
            try {
                if (!string.IsNullOrEmpty(database)) cn.ChangeDatabase(database);
                using (var cmd = new SqlCommand(sql, cn) { CommandTimeout = timeout })
                using (var reader = cmd.ExecuteReader()) {
                    while (reader.Read()) {
                        object value = reader.GetValue(0);
                        rows.Add(value == DBNull.Value ? default(T) : (T)Convert.ChangeType(value, Nullable.GetUnderlyingType(typeof(T)) ?? typeof(T)));
                    }
                }
            }
            finally {
                if (state == ConnectionState.Closed) cn.Close();
            }
            return rows;
        }
    }
}
