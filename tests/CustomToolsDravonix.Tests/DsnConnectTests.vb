Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports TestSupport

''' <summary>002's own Connection: an ODBC DSN turned into a SqlClient string by 009's DSNtoConnStr,
''' then the account format (SY00300) read through the company context it opened.</summary>
Public Class DsnConnectTests
    Implements IClassFixture(Of SqlServerFixture), IDisposable

    ''' <summary>
    ''' The DSN is written under HKEY_LOCAL_MACHINE's ODBC.INI key, so the tests need rights to
    ''' write there, and Dispose removes the whole subtree after each test.
    ''' </summary>
    Private Const DsnKey As String = "SOFTWARE\ODBC\ODBC.INI\DRAVONIXTEST"
    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(sql As SqlServerFixture)
        _sql = sql
        ' xunit builds a new instance for each test, so the DSN key and the seeded rows are set up
        ' again before every test, and CreateSubKey opens the key if an earlier run left it
        ' behind.
        Using dsn = Registry.LocalMachine.CreateSubKey(DsnKey)
            dsn.SetValue("Server", sql.DataSource)
            dsn.SetValue("Driver", "C:\Windows\system32\sqlncli10.dll")
        End Using
        ' Two segments are seeded, numbered 1 and 2, so the lookup of segment 2 finds exactly one
        ' row and the lookup of segment 3 finds none.
        _sql.RunSql("DELETE FROM SY00300; INSERT INTO SY00300 (SGMTNUMB, SGMTNAME, MXLENSEG) VALUES (1, 'Division', 3), (2, 'Account', 4)")
    End Sub

    Private Function ConnectionFor(password As String) As Connection
        Return New Connection With {.DSN = "DRAVONIXTEST", .User = _sql.User, .Password = password, .Catelog = SqlServerFixture.CompanyDatabase}
    End Function

    <Fact>
    Public Sub DbConnect_OpensTheDsn_AndReadsTheAccountFormat()
        ' The data context starts with an unopened SqlConnection, and the test expects dbConnect
        ' to leave it open on the company database.
        Using db As New CompanyDataDataContext(New SqlConnection())
            ConnectionFor(_sql.Password).dbConnect(db)
            Assert.Equal(ConnectionState.Open, db.Connection.State)
            Assert.Equal(SqlServerFixture.CompanyDatabase, db.Connection.Database)
            Assert.True(db.existsAccountFormatSetup())
            Assert.Equal("Account", db.getAccountFormatSetup(2).Single().SGMTNAME.Trim())
            Assert.Empty(db.getAccountFormatSetup(3))
        End Using
    End Sub

    <Fact>
    Public Sub DbConnect_WrongPassword_ThrowsLoginFailed()
        Using db As New CompanyDataDataContext(New SqlConnection())
            Dim ex = Assert.Throws(Of ConnectionException)(Sub() ConnectionFor("wrong").dbConnect(db))
            Assert.Equal("Login failed", ex.Message)
        End Using
    End Sub

    <Fact>
    Public Sub DbConnect_WithoutADsn_IsRejectedBeforeConnecting()
        Dim conn = ConnectionFor(_sql.Password)
        ' Only the DSN differs from the passing test, so the expected ArgumentException is tied to
        ' the missing DSN and comes before any login.
        conn.DSN = Nothing
        Assert.Throws(Of ArgumentException)(Sub() conn.dbConnect(New CompanyDataDataContext(New SqlConnection())))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Registry.LocalMachine.DeleteSubKeyTree(DsnKey)
    End Sub

End Class
