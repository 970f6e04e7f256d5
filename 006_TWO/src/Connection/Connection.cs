/*
 * Keeps a login's server or DSN, credentials and databases, and derives a connection string from
 * them. SecuredConnectionString returns an explicitly set value, or else builds a new one from the
 * current properties on every read. Init turns that string into the plain ConnStr and marks the
 * object initialised. dbConnect and CheckConnection point a LINQ DataContext at the same string
 * and database. Set Server, User, Password and Database before calling Init or dbConnect. Failures
 * are reported through ErrNumber and ErrMessage, and dbConnect also rethrows them.
 */
using System;
using System.Data;
using System.Data.Linq;
using System.Data.SqlClient;
using System.Reflection;
using System.Security;
using TWO.Authentication;
using TWO.Data;

namespace TWO.Connection {
    /// <summary>
    /// The logged-in connection: server (or ODBC DSN), credentials, company and system database.
    /// The connection string is built from these on each read unless one was set explicitly.
    /// </summary>
    public class Connection : IConnection, IDisposable, ICloneable {
        /// <summary>
        /// While this is null, every read of SecuredConnectionString is rebuilt, so later changes
        /// to Server, Password or Database take effect. Once it is set, those properties no longer
        /// affect the string.
        /// </summary>
        private SecureString _secured;
        /// <summary>
        /// Set only by Init(string) and kept for every later build. When it is null, the executing
        /// assembly's name becomes the Application Name.
        /// </summary>
        private string _applicationName;

        public Connection() {
            IsCreated = true;
        }

        public SecureString Password { get; set; }
        public string User { get; set; }
        public int ErrNumber { get; set; }
        public string ErrMessage { get; set; }
        public int ErrorCode { get; set; }
        public string Server { get; set; }
        public string ConnStr { get; set; }
        public string Database { get; set; }
        public string SysDatabase { get; set; }
        public short TimeOut { get; set; }
        public bool IsCreated { get; set; }
        public bool IsInitialized { get; set; }

        public SecureString SecuredConnectionString {
            get { return _secured ?? BuildConnectionString(); }
            set { _secured = value; }
        }

        private SecureString BuildConnectionString() {
            // With no Server there is nothing to build. Init reports this as ErrNumber 1, while
            // dbConnect rejects an empty Server before it gets here.
            if (string.IsNullOrEmpty(Server)) return null;
            // An empty or null Password sends Server, User, Password and Database to
            // Connectivity.GetConnectStrFromDsn. Any non-empty password uses
            // CreateSecuredConnectionString for Database instead.
            string connString = string.IsNullOrEmpty(Security.ConvertToUnsecureString(Password))
                ? Connectivity.GetConnectStrFromDsn(Server, User, Password, Database)
                : Security.ConvertToUnsecureString(this.CreateSecuredConnectionString(Database));
            // The builder re-parses the text, so ApplicationName replaces any value already in it.
            // Malformed text throws ArgumentException here.
            var builder = new SqlConnectionStringBuilder(connString) {
                ApplicationName = _applicationName ?? Assembly.GetExecutingAssembly().GetName().Name,
            };
            return Security.ConvertToSecureString(builder.ConnectionString);
        }

        public void Init() {
            var connString = SecuredConnectionString;
            if (connString == null) {
                ErrNumber = 1;
                ErrMessage = "No server or DSN was given.";
                return;
            }
            // ConnStr keeps a plain-text copy of the string that was just built or set.
            ConnStr = connString.CreateUnsecureConnectionString();
            ErrNumber = 0;
            ErrMessage = null;
            IsInitialized = true;
        }

        /// <summary>Initialises with the name the server sees as Application Name.</summary>
        public void Init(string applicationName) {
            _applicationName = applicationName;
            Init();
        }

        /// <summary>The login the server trusts for this connection: the SQL user, or the Windows user without a password.</summary>
        public string TrustedUserID() {
            // With no password the login is the Windows account, e.g. DOMAIN\name. Otherwise it is
            // User.
            if (string.IsNullOrEmpty(Security.ConvertToUnsecureString(Password)))
                return Environment.UserDomainName + "\\" + Environment.UserName;
            return User;
        }

        /// <summary>Points the context's connection at this connection's server and database and opens it.</summary>
        public void dbConnect(DataContext db) {
            // These argument checks sit outside the try block, so they throw without setting
            // ErrNumber or ErrorCode.
            if (string.IsNullOrEmpty(Server) || string.IsNullOrEmpty(Database))
                throw new ArgumentException("db connection items are missing.", "ConnCls Properties");
            if (db == null)
                throw new ArgumentException("The database context was not instantiated.", "db");
            try {
                var connString = SecuredConnectionString;
                // An ADO.NET connection's ConnectionString can only be changed while it is closed,
                // so an open context is closed first.
                if (db.Connection.State != ConnectionState.Closed) db.Connection.Close();
                db.Connection.ConnectionString = Security.ConvertToUnsecureString(connString);
                db.Connection.Open();
                // This switches to Database even if the connection string named another catalog or
                // none.
                db.Connection.ChangeDatabase(Database);
                ConnStr = connString.CreateUnsecureConnectionString();
                ErrNumber = 0;
                ErrMessage = "Success";
            }
            catch (Exception ex) {
                // The error fields are filled before rethrowing, so callers that catch can still
                // read ErrMessage.
                ErrorCode = 90;
                ErrNumber = 1;
                ErrMessage = ex.Message;
                throw;
            }
        }

        /// <summary>Connects the context unless it is already open on this connection's database.</summary>
        public void CheckConnection(DataContext db) {
            // A null context also goes to dbConnect, which throws ArgumentException for it. An
            // open context only has its database switched, compared without case, and its server
            // is not checked.
            if (db == null || db.Connection.State != ConnectionState.Open || string.IsNullOrEmpty(db.Connection.ConnectionString))
                dbConnect(db);
            else if (!string.IsNullOrEmpty(Database) && !string.Equals(db.Connection.Database, Database, StringComparison.OrdinalIgnoreCase))
                db.Connection.ChangeDatabase(Database);
        }

        public string HelpVersion() {
            return Assembly.GetExecutingAssembly().GetName().Version.ToString();
        }

        public object Clone() {
            // MemberwiseClone shares references. The SecureStrings are copied so each object owns
            // its own, while strings are immutable and can be shared.
            var clone = (Connection)MemberwiseClone();
            clone.Password = Password?.Copy();
            clone._secured = _secured?.Copy();
            return clone;
        }

        public void Dispose() {
            // This only drops references and clears IsInitialized. A later read of
            // SecuredConnectionString rebuilds from Server with no password, which takes the DSN
            // path.
            Password = null;
            _secured = null;
            ConnStr = null;
            IsInitialized = false;
        }
    }
}
