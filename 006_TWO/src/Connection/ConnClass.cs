/*
 * A plain data holder with no logic. Nothing here fills, checks or links the properties, so
 * ConnStr and SecuredConnectionString are set separately and can disagree.
 */
using System.Security;

namespace TWO.Connection {
    /// <summary>
    /// Result of building a connection string (Data.Connectivity.LoadConnStr / DSNtoConnClass).
    /// </summary>
    public class ConnClass : IConnClass {
        public string Server { get; set; }
        public string ErrMessage { get; set; }
        public int ErrNumber { get; set; }
        public string ConnStr { get; set; }
        public SecureString SecuredConnectionString { get; set; }
        public string Database { get; set; }
        public string SysDatabase { get; set; }
        public SecureString Password { get; set; }
        public string User { get; set; }
    }
}
