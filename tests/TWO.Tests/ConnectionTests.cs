/*
 * Covers building SQL connection strings from server, user, SecureString password and database. A
 * missing password switches to Windows authentication. A server name that matches an ODBC DSN is
 * resolved to that DSN's server. Helpers switch the database, add a password, or drop it from a
 * string.
 */
using System;
using Microsoft.Win32;
using TWO.Authentication;
using TWO.Data;
using Xunit;
using Conn = TWO.Connection.Connection;

namespace TWO.Tests
{
    public class ConnectionTests
    {
        [Fact]
        public void SecuredConnectionString_HoldsTheCredentials_TheUnsecuredOneNoPassword()
        {
            // The server value carries its port after a comma, and it is copied unchanged into
            // Data Source.
            var secured = new Conn { Server = "127.0.0.1,14330", User = "sa", Password = "pw1".ConvertToSecureString() }.CreateSecuredConnectionString("TWO05");

            // When a password is given, the string says Integrated Security=False and lists the
            // user and password.
            Assert.Equal("Data Source=127.0.0.1,14330;Initial Catalog=TWO05;Integrated Security=False;User ID=sa;Password=pw1", secured.ConvertToUnsecureString());
            Assert.DoesNotContain("pw1", secured.CreateUnsecureConnectionString());
            Assert.Contains("Password=pw1", Connectivity.CreateConnectionString("127.0.0.1,14330", "sa", "pw1".ConvertToSecureString(), "TWO05", false));
        }

        [Fact]
        public void Dsn_IsResolvedToItsServerThroughTheOdbcRegistry()
        {
            const string key = @"Software\ODBC\ODBC.INI\TESTDSN";
            // This creates a DSN under the current user's ODBC.INI key. Registry key names ignore
            // case, so the lowercase "testdsn" below still finds it.
            using (var dsn = Registry.CurrentUser.CreateSubKey(key)) dsn.SetValue("Server", "127.0.0.1,14331");
            // The finally block removes the key even when an assertion fails, so it does not stay
            // in the registry.
            try
            {
                var conn = new Conn { Server = "testdsn", User = "sa", Password = "pw".ConvertToSecureString(), Database = "DYNAMICS" };
                Assert.StartsWith("Data Source=127.0.0.1,14331;Initial Catalog=DYNAMICS", conn.SecuredConnectionString.ConvertToUnsecureString());
                // A name with no matching DSN comes back as a one-element array holding the name
                // itself.
                Assert.Equal(new[] { "NODSN" }, Connectivity.GetDSNs("NODSN"));
            }
            finally { Registry.CurrentUser.DeleteSubKeyTree(key); }
        }

        [Fact]
        public void NoPassword_MeansWindowsAuthentication()
        {
            var conn = new Conn { Server = "srv", Database = "TWO05" };
            Assert.Contains("Integrated Security=True", conn.SecuredConnectionString.ConvertToUnsecureString());

            // With a null password, the built string uses SSPI, and the third argument replaces
            // master as the database.
            var cls = Connectivity.LoadConnStr("Data Source=srv;Initial Catalog=master", null, "TWO05");
            Assert.Contains("Integrated Security=SSPI", cls.SecuredConnectionString.ConvertToUnsecureString());
            Assert.Equal("TWO05", cls.Database);
        }

        [Fact]
        public void ConnectionStringHelpers_SwitchDatabaseAndRefuseAnEmptyPassword()
        {
            var cs = "Data Source=srv;Initial Catalog=TWO05;User ID=sa".ConvertToSecureString();
            Assert.Equal("TWO06", cs.ConnectionStringDBSwitch("TWO06").GetDatabaseFromConnStr());
            // An empty password is refused rather than added as "Password=".
            Assert.Throws<ArgumentException>(() => cs.ConnectionStringAddPassword("".ConvertToSecureString()));
        }
    }
}
