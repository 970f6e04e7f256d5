/*
 * Declares the COM-visible property contract for connection settings and error reporting;
 * BuildSqlConnection reads Server, User, Password and Database from it to build a SQL Server
 * connection.
 */
using System;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using System.Runtime.InteropServices;
using System.Security;
using TWO.Authentication;
using System.Security.Claims;

namespace TWO.Connection {
    [ComVisible(true)]
    [Guid("CEDAC054-D556-472D-9F99-C5FCCCA21D03")]
    public interface IConnClass {
        #region Properties
        [DispId(1)]
        string Server { get; set; }

        [DispId(2)]
        string ErrMessage { get; set; }

        [DispId(3)]
        int ErrNumber { get; set; }

        [DispId(4)]
        string ConnStr { get; set; }

        /// <summary>
        /// Unlike its neighbours this property carries no DispId, so COM clients get no fixed
        /// dispatch number for it.
        /// </summary>
        SecureString SecuredConnectionString { get; set; }

        [DispId(5)]
        string Database { get; set; }

        [DispId(6)]
        string SysDatabase { get; set; }

        [DispId(7)]
        SecureString Password { get; set; }

        [DispId(8)]
        string User { get; set; } 
        #endregion
    }
}
