/*
 * Builds, adjusts and inspects SQL Server connection strings, taking the server name from ODBC DSN
 * entries in the registry. GetConnectStrFromDsn is the common base: it asks GetDSNs for the Server
 * values stored under a DSN name and falls back to the name itself. CreateConnectionString,
 * BuildSqlConnection and the ConnClass loaders then add the user, database and password and can
 * test-open a connection. Strings move between SecureString and plain text through Security's
 * converters. The password-free copies made by CreateUnsecureConnectionString are what end up in
 * ConnStr and in error messages.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Security;
using System.Security.Cryptography;
using System.Text;
using System.Linq;
using System.Data.Linq;
using TWO.Authentication;
using TWO.Connection;
using TWO.SMTP;
using TWO.Sql;

namespace TWO.Data {
    public static class Connectivity {
        /// <summary>
        /// Resolves the server through CreateConnectionString with protectPassword true, which
        /// yields a SQL-login string without a password, then adds the password as a separate step.
        /// Example: Server "PROD" registered with Server=sql01, User "app", Database "Sales" gives
        /// Data Source=SQL01, User ID=app, Initial Catalog=Sales, Integrated Security=False plus
        /// the password. An empty password makes ConnectionStringAddPassword throw
        /// ArgumentException.
        /// </summary>
        public static SqlConnection BuildSqlConnection(this IConnClass connCls) {
            SecureString connString = Security.ConvertToSecureString(CreateConnectionString(connCls.Server, connCls.User, connCls.Password, connCls.Database, true));
            connString = ConnectionStringAddPassword(connString, connCls.Password);

            return new SqlConnection(Security.ConvertToUnsecureString(connString));
        }

        /// <summary>
        /// Same steps as the IConnClass overload, taking the four values directly; the password
        /// must be non-empty.
        /// </summary>
        public static SqlConnection BuildSqlConnection(string server, string user, SecureString password, string database) {
            SecureString connString = Security.ConvertToSecureString(CreateConnectionString(server, user, password, database, true));
            connString = ConnectionStringAddPassword(connString, password);

            return new SqlConnection(Security.ConvertToUnsecureString(connString));
        }

        [Obsolete("Use the GetConnectStrFromDsn() instead")]
        public static ConnClass DSNtoConnClass(string dsn, string usrID, SecureString password, string database, DataContext dbObj = null) {
            ConnClass connClass = new ConnClass();
            
            try {
                SqlConnectionStringBuilder MyConnectionStringBuilder = new SqlConnectionStringBuilder();
                MyConnectionStringBuilder.ConnectionString = GetConnectStrFromDsn(dsn, usrID, password);

                // A null database throws here and ends in the outer catch.
                MyConnectionStringBuilder["Database"] = database.Trim();
                // Round-trips through CreateUnsecureConnectionString, which empties any Password
                // before credentials are added below.
                MyConnectionStringBuilder.ConnectionString = CreateUnsecureConnectionString(Security.ConvertToSecureString(MyConnectionStringBuilder.ConnectionString));
                // SQL authentication is switched on only when both a password and a user ID are
                // present. A password with an empty user leaves the integrated security from the
                // DSN string in place.
                if (!string.IsNullOrEmpty(Security.ConvertToUnsecureString(password)) && !string.IsNullOrEmpty(usrID)) {
                    MyConnectionStringBuilder["Integrated Security"] = false;
                    MyConnectionStringBuilder.Password = Security.ConvertToUnsecureString(password).Trim();
                    MyConnectionStringBuilder.UserID = usrID.Trim();
                }
                MyConnectionStringBuilder["Persist Security Info"] = false;
                MyConnectionStringBuilder["Application Name"] = Assembly.GetExecutingAssembly().GetName().Name;

                // With no password the string gets an explicit Integrated Security=SSPI suffix;
                // with one, the builder string is used as is.
                if (string.IsNullOrEmpty(Security.ConvertToUnsecureString(password))) {
                    connClass.SecuredConnectionString = Security.ConvertToSecureString(MyConnectionStringBuilder.ConnectionString + ";Integrated Security=SSPI");
                }
                else {
                    connClass.SecuredConnectionString = Security.ConvertToSecureString(MyConnectionStringBuilder.ConnectionString);
                }

                // dbObj serves only to test the settings: its connection string is overwritten,
                // then it is opened, switched to the database and closed.
                if (dbObj != null) {
                    try {
                        dbObj.Connection.ConnectionString = Security.ConvertToUnsecureString(connClass.SecuredConnectionString);
                        dbObj.Connection.Open();
                        dbObj.Connection.ChangeDatabase(database.Trim());
                        connClass.Database = database.Trim();
                        connClass.ErrMessage = "Success";
                        connClass.ErrNumber = 0;
                        dbObj.Connection.Close();

                        // ConnStr holds the password-free copy; only SecuredConnectionString can
                        // carry the password.
                        connClass.ConnStr = CreateUnsecureConnectionString(connClass.SecuredConnectionString);
                        return connClass;
                    }
                    catch (Exception sqlEx) {
                        connClass.ConnStr = CreateUnsecureConnectionString(connClass.SecuredConnectionString);
                        // The message embeds the password-free string, so the failing server and
                        // database show without the password.
                        connClass.ErrMessage = sqlEx.Message + " connStr=: " + connClass.ConnStr;
                        connClass.ErrNumber = 1;
                        connClass.ConnStr = null;
                        connClass.SecuredConnectionString = null;
                        return connClass;
                    }
                }
                else {
                    connClass.ConnStr = CreateUnsecureConnectionString(connClass.SecuredConnectionString);
                    connClass.Database = database.Trim();
                    connClass.ErrMessage = "No database context was passed in, so connectivity could not be tested";
                    connClass.ErrNumber = 0;
                    return connClass;
                }
            }
            catch (Exception exc) {
                connClass.ConnStr = CreateUnsecureConnectionString(connClass.SecuredConnectionString);
                connClass.ErrMessage = exc.Message + " connStr=: " + connClass.ConnStr;
                connClass.ErrNumber = 2;
                connClass.ConnStr = null;
                connClass.SecuredConnectionString = null;
                throw exc;
            }
        }

        /// <summary>
        /// Works like DSNtoConnClass but starts from a ready connection string instead of a DSN,
        /// and keeps whatever User ID connString already holds. A non-empty password switches to
        /// SQL authentication and replaces any password already there; an empty one appends
        /// Integrated Security=SSPI. The error codes match DSNtoConnClass: 0 for success or
        /// untested, 1 for a failed test with the strings cleared, 2 when the exception is
        /// rethrown.
        /// </summary>
        public static ConnClass LoadConnStr(string connString, SecureString password, string database, DataContext dbObj = null) {
            ConnClass connClass = new ConnClass();

            try {
                SqlConnectionStringBuilder sqlConnectionStringBuilder = new SqlConnectionStringBuilder();
                sqlConnectionStringBuilder.ConnectionString = connString;

                sqlConnectionStringBuilder["Database"] = database.Trim();
                if (!string.IsNullOrEmpty(Security.ConvertToUnsecureString(password))) {
					sqlConnectionStringBuilder["Integrated Security"] = false;
					sqlConnectionStringBuilder.Password = Security.ConvertToUnsecureString(password).Trim();
				}
                sqlConnectionStringBuilder["Persist Security Info"] = false;
                sqlConnectionStringBuilder["Application Name"] = Assembly.GetExecutingAssembly().GetName().Name;

                if (string.IsNullOrEmpty(Security.ConvertToUnsecureString(password))) {
                    connClass.SecuredConnectionString = Security.ConvertToSecureString(sqlConnectionStringBuilder.ConnectionString + ";Integrated Security=SSPI");
                } else {
                    connClass.SecuredConnectionString = Security.ConvertToSecureString(sqlConnectionStringBuilder.ConnectionString);
                }

                if (dbObj != null) {
                    try {
                        dbObj.Connection.ConnectionString = Security.ConvertToUnsecureString(connClass.SecuredConnectionString);
                        dbObj.Connection.Open();
                        dbObj.Connection.ChangeDatabase(database.Trim());
                        connClass.Database = database.Trim();
                        connClass.ErrMessage = "Success";
                        connClass.ErrNumber = 0;
                        dbObj.Connection.Close();

                        connClass.ConnStr = CreateUnsecureConnectionString(connClass.SecuredConnectionString);
                        return connClass;
                    }
                    catch (Exception sqlEx) {
                        connClass.ConnStr = CreateUnsecureConnectionString(connClass.SecuredConnectionString);
                        connClass.ErrMessage = sqlEx.Message + " connStr=: " + connClass.ConnStr;
                        connClass.ErrNumber = 1;
                        connClass.ConnStr = null;
                        connClass.SecuredConnectionString = null;
                        return connClass;
                    }
                } else {
                    connClass.ConnStr = CreateUnsecureConnectionString(connClass.SecuredConnectionString);
                    connClass.Database = database.Trim();
                    connClass.ErrMessage = "No database context was passed in, so connectivity could not be tested";
                    connClass.ErrNumber = 0;
                    return connClass;
                }
            }
            catch (Exception exc) {
                connClass.ConnStr = CreateUnsecureConnectionString(connClass.SecuredConnectionString);
                connClass.ErrMessage = exc.Message + " connStr=: " + connClass.ConnStr;
                connClass.ErrNumber = 2;
                connClass.ConnStr = null;
                connClass.SecuredConnectionString = null;
                throw exc;
            }
        }

        #region Connection String Functions
        /// <summary>
        /// Returns the plain connection string with its password value emptied, for display and for
        /// ConnStr; empty input throws ArgumentException.
        /// </summary>
        public static string CreateUnsecureConnectionString(this SecureString connString) {
            if (string.IsNullOrEmpty(Security.ConvertToUnsecureString(connString))) { throw new ArgumentException("connString"); }
            SqlConnectionStringBuilder MyConnectionStringBuilder = new SqlConnectionStringBuilder() {
                ConnectionString = Security.ConvertToUnsecureString(connString),
                Password = String.Empty,
            };

            return MyConnectionStringBuilder.ConnectionString;
        }

        /// <summary>
        /// Builds a SQL-login string that treats connCls.Server as a DSN name, with the User from
        /// connCls and the given database, then adds connCls.Password, which must be non-empty.
        /// </summary>
        public static SecureString CreateSecuredConnectionString(this Connection.Connection connCls, string database) {
            try {
                SecureString connString = Security.ConvertToSecureString(GetConnectStrFromDsn(connCls.Server, connCls.User, connCls.Password, database, false));
                connString = ConnectionStringAddPassword(connString, connCls.Password);

                return connString;
            }
            catch (Exception) {
                throw;
            }
        }

        /// <summary>
        /// Both inputs must be non-empty. The builder replaces any existing Password, so calling
        /// this twice leaves only the last one.
        /// </summary>
        public static SecureString ConnectionStringAddPassword(this SecureString connString, SecureString pwd) {
            if (string.IsNullOrEmpty(Security.ConvertToUnsecureString(connString))) { throw new ArgumentException("connString"); }
            if (string.IsNullOrEmpty(Security.ConvertToUnsecureString(pwd))) { throw new ArgumentException("pwd"); }

            SqlConnectionStringBuilder MyConnectionStringBuilder = new SqlConnectionStringBuilder() {
                ConnectionString = Security.ConvertToUnsecureString(connString),
                Password = Security.ConvertToUnsecureString(pwd),
            };

            return Security.ConvertToSecureString(MyConnectionStringBuilder.ConnectionString);
        }

        /// <summary>
        /// Only Initial Catalog changes; the server, credentials and other keys carry over.
        /// </summary>
        public static SecureString ConnectionStringDBSwitch(this SecureString connString, string newDatabase) {
            if (string.IsNullOrEmpty(Security.ConvertToUnsecureString(connString))) { throw new ArgumentException("connString"); }
            
            SqlConnectionStringBuilder MyConnectionStringBuilder = new SqlConnectionStringBuilder() {
                ConnectionString = Security.ConvertToUnsecureString(connString),
                InitialCatalog = newDatabase
            };

            return Security.ConvertToSecureString(MyConnectionStringBuilder.ConnectionString); 
        }

        /// <summary>
        /// Both branches take Data Source from the first server GetDSNs resolves, overwriting
        /// whatever the chosen string held. protectPassword true returns the password-free
        /// SQL-login string from GetConnectStrFromDsn. False returns DSNtoConnClass's string, which
        /// includes Persist Security Info and Application Name, and also the password when user and
        /// password are both set.
        /// </summary>
        public static string CreateConnectionString(string datasource, string userid, SecureString password, string catelog, bool protectPassword) {
            try {
                string rawConnString = GetConnectStrFromDsn(datasource, userid, password, null);
                SqlConnectionStringBuilder MyConnectionStringBuilder = new SqlConnectionStringBuilder();
                SqlConnectionStringBuilder mcsb = new SqlConnectionStringBuilder();
                ConnClass conncls = new ConnClass();

                // This runs in both branches, so a null catelog or any failure inside it throws
                // even when protectPassword is true.
                conncls = DSNtoConnClass(datasource, userid, password, catelog);

                if (protectPassword) {
                    MyConnectionStringBuilder.ConnectionString = GetConnectStrFromDsn(datasource, userid, password, catelog, false);
                } else {
                    MyConnectionStringBuilder.ConnectionString = Security.ConvertToUnsecureString(conncls.SecuredConnectionString);
                } 

                mcsb.ConnectionString = rawConnString;
                MyConnectionStringBuilder.DataSource = mcsb.DataSource;

                return MyConnectionStringBuilder.ConnectionString;
            }
            catch (Exception exc) {
                throw exc;
            }
        }
        
        /// <summary>
        /// Returns Initial Catalog; empty input throws ArgumentException.
        /// </summary>
        public static string GetDatabaseFromConnStr(this SecureString connStr) {
            if (string.IsNullOrEmpty(Security.ConvertToUnsecureString(connStr))) {
                throw new ArgumentException("Connection String");
            }

            var MyConnectionStringBuilder = new SqlConnectionStringBuilder() {
                ConnectionString = Security.ConvertToUnsecureString(connStr),
            };
            return MyConnectionStringBuilder.InitialCatalog;
        }
        
        /// <summary>
        /// db defaults to master, and the string never contains a password. Example: dsn "PROD"
        /// with a registry Server of sql01, user "app" and integratedSecurity false gives Data
        /// Source=SQL01;User=app;Initial Catalog=master;Integrated Security=false. Failures are
        /// rewrapped with the DSN name in front of the original message.
        /// </summary>
        public static string GetConnectStrFromDsn(string dsn, string user, SecureString pwd, string db = null, bool integratedSecurity = true) {
            try {
                var database = db ?? "master";
                // GetDSNs never returns an empty list, so [0] is always present; an unregistered
                // name is used as the server name itself.
                if (integratedSecurity)
                    return string.Format("Data Source={0};Initial Catalog={1};Integrated Security=SSPI", GetDSNs(dsn)[0], database);
                else
                    return string.Format("Data Source={0};User={2};Initial Catalog={1};Integrated Security=false", GetDSNs(dsn)[0], database, user);
            }
            catch(Exception e) {
                throw new Exception(string.Format("DSN: {0}\n\n{1}", dsn, e.Message));
            }
        }

        public static string GetDSNFromConnectionString(string connStr) {
            var MyConnectionStringBuilder = new SqlConnectionStringBuilder() {
                ConnectionString = connStr,
            };
            return MyConnectionStringBuilder.DataSource;
        }

        /// <summary>
        /// Collects Server values for the DSN from the per-user registry keys, then the
        /// machine-wide ones, each in its native and Wow6432Node view, in that order, and removes
        /// duplicates. With no match the list holds the dsn argument unchanged, neither uppercased
        /// nor trimmed.
        /// </summary>
        public static List<string> GetDSNs(string dsn) {
            var servers = new List<string>();
            servers.AddRange(GetDSNServer(Microsoft.Win32.Registry.CurrentUser, dsn, @"Software\ODBC\ODBC.INI"));
            servers.AddRange(GetDSNServer(Microsoft.Win32.Registry.CurrentUser, dsn, @"Software\Wow6432Node\ODBC\ODBC.INI"));
            servers.AddRange(GetDSNServer(Microsoft.Win32.Registry.LocalMachine, dsn, @"Software\ODBC\ODBC.INI"));
            servers.AddRange(GetDSNServer(Microsoft.Win32.Registry.LocalMachine, dsn, @"Software\Wow6432Node\ODBC\ODBC.INI"));

            if (servers.Count() == 0)
                return new List<string> { dsn };
            else
                return servers.Distinct().ToList();
        }

        /// <summary>
        /// Lazily yields the Server value of each subkey whose name matches dsn, ignoring case and
        /// surrounding spaces, uppercased and trimmed. A missing root path yields nothing, and
        /// AddRange in GetDSNs enumerates the results at once.
        /// </summary>
        public static IEnumerable<string> GetDSNServer(Microsoft.Win32.RegistryKey rootKey, string dsn, string subKeyRoot) {
            var subKey = rootKey.OpenSubKey(subKeyRoot);
            if (subKey != null) {
                string[] arSubKeys = subKey.GetSubKeyNames();
                foreach (string subKeyOn in arSubKeys) {
                    if (subKeyOn.Trim().ToUpper() == dsn.ToUpper().Trim()) {
                        var dsnKey = subKey.OpenSubKey(subKeyOn);
                        string[] values = dsnKey.GetValueNames();
                        foreach (string val in values) {
                            if (val == "Server") {
                                string server = dsnKey.GetValue(val, "").ToString();
                                yield return server.ToUpper().Trim();
                            }
                        }
                    }
                }
            }
        }

        #region ODBCWrapper
        /// <summary>
        /// Native entry points in odbc32.dll; SQLAllocEnv fills the handle passed by ref.
        /// </summary>
        internal static class OdbcWrapper {
            [DllImport("odbc32.dll")]
            public static extern int SQLDataSources(IntPtr EnvHandle, int Direction, StringBuilder ServerName, int ServerNameBufferLenIn, ref int ServerNameBufferLenOut, StringBuilder Driver, int DriverBufferLenIn, ref int DriverBufferLenOut);
            [DllImport("odbc32.dll")]
            public static extern int SQLAllocEnv(ref IntPtr EnvHandle);
        }

        /// <summary>
        /// Maps DSN names to the descriptions the ODBC driver manager reports; it returns an empty
        /// dictionary when the environment call returns -1.
        /// </summary>
        public static Dictionary<string, string> ListODBCsources() {
            var retval = IntPtr.Zero;
            var mydsn = new Dictionary<string, string>();
            /* Get an ODBC environment handle*/
            if (OdbcWrapper.SQLAllocEnv(ref retval) != -1) {
                var sDSN = new StringBuilder(1024);
                var sDescription = new StringBuilder(1024);
                var iDSNLength = 0;
                var iDescriptionLength = 0;
                // The first call passes a different direction value from the loop's follow-up
                // calls, and the same 1024-character buffers are reused on each call.
                var i = OdbcWrapper.SQLDataSources(retval, 32, sDSN, sDSN.Capacity, ref iDSNLength, sDescription, sDescription.Capacity, ref iDescriptionLength);
                // A return of 0 keeps enumerating; any other code ends the loop.
                while (i == 0) {
                    if (!mydsn.ContainsKey(sDSN.ToString().ToUpper().Trim()))
                        mydsn.Add(sDSN.ToString().Trim(), sDescription.ToString().Trim());
                    i = OdbcWrapper.SQLDataSources(retval, 1, sDSN, sDSN.Capacity, ref iDSNLength, sDescription, sDescription.Capacity, ref iDescriptionLength);
                }
            }
            return mydsn;
        }
        #endregion

        /// <summary>
        /// Opens the given connection, reads the Databases schema collection and returns each
        /// database_name trimmed. The using block disposes the connection even when GetSchema
        /// throws.
        /// </summary>
        public static List<string> ListDatabases(string connection) {
            try {
                var returnLst = new List<string>();
                using (var conn = new System.Data.SqlClient.SqlConnection(connection)) {
                    conn.Open();
                    DataTable databases = conn.GetSchema("Databases");
                    conn.Close();
                    foreach (DataRow database in databases.Rows) {
                        returnLst.Add(database["database_name"].ToString().Trim() );
                    }
                }
                return returnLst;
            }
            catch (Exception exc) {
                throw exc;
            }
        }

        /// <summary>
        /// Pulls User ID and Password out of the string into a SqlCredential. Any failure,
        /// including one raised by the SqlCredential constructor, leaves creds null and returns
        /// false instead of throwing.
        /// </summary>
        public static bool TryParseCredentials(this SecureString connString, out SqlCredential creds) {
            try {
                var MyConnectionStringBuilder = new SqlConnectionStringBuilder() {
                    ConnectionString = Security.ConvertToUnsecureString(connString),
                };

                creds = new SqlCredential(MyConnectionStringBuilder.UserID, Security.ConvertToSecureString(MyConnectionStringBuilder.Password));
            }
            catch (Exception) {
                creds = null;
                return false;
            }

            return true;
        }
        #endregion
    }
}
