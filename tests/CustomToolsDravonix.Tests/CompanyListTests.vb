Imports TestSupport

''' <summary>The login panel against the SQL Server stand-in: 006's connection opens the server and
''' 002's DynamicsDataContext reads the company list (SY01500) of the system database.</summary>
Public Class CompanyListTests
    Implements IClassFixture(Of SqlServerFixture)

    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(sql As SqlServerFixture)
        _sql = sql
        ' Two companies in the system database, TWO and then FOUR, in the order the test expects
        ' them.
        _sql.RunSql("DELETE FROM SY01500; INSERT INTO SY01500 (CMPANYID, CMPNYNAM, INTERID) VALUES (1, 'Fabrikam, Inc.', 'TWO'), (2, 'Contoso', 'FOUR')", SqlServerFixture.SystemDatabase)
    End Sub

    ''' <summary>
    ''' The panel raises LoginButton_Clicked when the button is clicked; raised stays Nothing if it
    ''' never fires. The panel is returned so the caller disposes it.
    ''' </summary>
    Private Function Login(password As String) As (Args As LoginEventArgs, Panel As DravonixLogin)
        Dim panel As New DravonixLogin()
        panel.DSNList.Text = _sql.DataSource
        panel.UserID = _sql.User : panel.Password = password : panel.DefaultDatabase = SqlServerFixture.SystemDatabase
        Dim raised As LoginEventArgs = Nothing
        AddHandler panel.LoginButton_Clicked, Sub(s, e) raised = e
        panel.pbLogin.PerformClick()
        Return (raised, panel)
    End Function

    <Fact>
    Public Sub Login_ListsTheCompaniesOfTheSystemDatabase()
        Dim r = Login(_sql.Password)
        Using r.Panel
            Assert.True(r.Args.Connected)
            ' The list holds the INTERIDs, in the order they were inserted.
            Assert.Equal({"TWO", "FOUR"}, r.Panel.Companies.ToArray())
            ' The connection is left on the system database given as DefaultDatabase.
            Assert.Equal(SqlServerFixture.SystemDatabase, r.Args.Connection.Database)
        End Using
    End Sub
End Class
