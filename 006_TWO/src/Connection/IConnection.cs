/*
 * Declares the COM-visible contract for a connection object: credentials, server, databases, a
 * timeout, and Init, Dispose and HelpVersion calls.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;


namespace TWO.Connection {
	[Guid("22B4A521-8667-4AB4-A54E-F5B42C2DEFE0")]
	[ComVisible(true)]
	public interface IConnection {
		[DispId(2)]
		SecureString Password { get; set; }

		[DispId(3)]
		string User { get; set; }

		[DispId(4)]
		int ErrNumber { get; set; }

		[DispId(6)]
		SecureString SecuredConnectionString { get; set; }

		[DispId(7)]
		string Server { get; set; }

		[DispId(8)]
		string ConnStr { get; set; }

		[DispId(9)]
		string Database { get; set; }

		[DispId(10)]
		string SysDatabase { get; set; }

		/// <summary>
		/// DispIds need not follow declaration order, because clients bind to the number; 14 must
		/// stay unique within the interface.
		/// </summary>
		[DispId(14)]
		short TimeOut { get; set; }

		[DispId(11)]
		void Dispose();

		[DispId(12)]
		void Init();

		[DispId(13)]
		string HelpVersion();

	}
}
