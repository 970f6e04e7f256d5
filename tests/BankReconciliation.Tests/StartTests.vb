Imports System.Threading
Imports BankReconciliation
Imports TestSupport
Imports TWO.Authentication

''' <summary>
''' The program's start as the user goes through it, against the SQL Server stand-in: the main form
''' shows Login (the login control, a refused password first), then the company list of the system
''' database; the chosen company becomes the connection's database and the window logic gets it.
''' </summary>
Public Class StartTests
    Implements IClassFixture(Of SqlServerFixture)

    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(sql As SqlServerFixture)
        _sql = sql
        _sql.RunSql("DELETE FROM SY01500; INSERT INTO SY01500 (CMPANYID, CMPNYNAM, INTERID) VALUES (1, 'Fabrikam, Inc.   ', 'FOUR'), (2, 'Contoso Ltd.', 'TWO ')", SqlServerFixture.SystemDatabase)
        _sql.RunSql("DELETE FROM SY00300; INSERT INTO SY00300 (SGMTNUMB, SGMTNAME, LOFSGMNT, MXLENSEG, USDFSGKY, MNSEGIND, SegmentWidth) VALUES (1, 'Division', 3, 3, 0, 0, ''), (2, 'Account', 4, 4, 1, 1, ''), (3, 'Department', 2, 2, 0, 0, '')")
    End Sub

    <Fact>
    Public Sub Start_RefusedPasswordThenLogin_ChosenCompanyBecomesTheDatabase()
        Dim passwords As New Queue(Of String)({"wrong", _sql.Password})
        Dim logins = 0
        OnUiThread(Sub(frm)
                       ' Each tick plays the user on whichever dialog is showing.
                       Dim login = Application.OpenForms.OfType(Of Login)().FirstOrDefault(Function(f) f.Visible)
                       If login IsNot Nothing AndAlso passwords.Count > 0 Then
                           logins += 1
                           login.DravonixLogin2.DSNList.Text = _sql.DataSource
                           login.DravonixLogin2.UserID = _sql.User
                           login.DravonixLogin2.Password = passwords.Dequeue()
                           login.DravonixLogin2.DefaultDatabase = SqlServerFixture.SystemDatabase
                           login.DravonixLogin2.pbLogin.PerformClick()
                       End If
                       Dim popup = Application.OpenForms.OfType(Of CompaniesSelectPopup)().FirstOrDefault(Function(f) f.Visible)
                       If popup IsNot Nothing Then
                           popup.ddlCompanies.SelectedIndex = popup.ddlCompanies.FindStringExact("Contoso Ltd.")
                           popup.pbSelect.PerformClick()
                       End If
                   End Sub,
                   Sub(frm)
                       Assert.True(frm.LogIn())
                       Assert.Equal(2, logins)
                       Assert.True(frm.ChooseCompany())

                       frm.OpenWindow(New TWO.EzBankRec.BAL.ProcessSettings(), "XXX-XXXX-XX")
                       Assert.Equal("ezBank Rec - Contoso Ltd. (TWO)", frm.Text)
                       Assert.Equal(Date.Parse("1900-01-01"), frm.dtLastReconcileDate.Value)
                       Assert.StartsWith("Contoso Ltd. (TWO)", frm.StatusBarGP.Text)
                   End Sub)
    End Sub

    <Fact>
    Public Sub Start_CancelAtLoginOrCompany_EndsTheStart()
        OnUiThread(Sub(frm)
                       Dim login = Application.OpenForms.OfType(Of Login)().FirstOrDefault(Function(f) f.Visible)
                       If login IsNot Nothing Then login.DravonixLogin2.pbCancel.PerformClick()
                   End Sub,
                   Sub(frm)
                       Assert.False(frm.LogIn())
                   End Sub)
        OnUiThread(Sub(frm)
                       Dim login = Application.OpenForms.OfType(Of Login)().FirstOrDefault(Function(f) f.Visible)
                       If login IsNot Nothing Then
                           login.DravonixLogin2.DSNList.Text = _sql.DataSource
                           login.DravonixLogin2.UserID = _sql.User
                           login.DravonixLogin2.Password = _sql.Password
                           login.DravonixLogin2.DefaultDatabase = SqlServerFixture.SystemDatabase
                           login.DravonixLogin2.pbLogin.PerformClick()
                       End If
                       Dim popup = Application.OpenForms.OfType(Of CompaniesSelectPopup)().FirstOrDefault(Function(f) f.Visible)
                       If popup IsNot Nothing Then popup.pbCancel.PerformClick()
                   End Sub,
                   Sub(frm)
                       Assert.True(frm.LogIn())
                       Assert.False(frm.ChooseCompany())
                   End Sub)
    End Sub

    <Fact>
    Public Sub AccountFormat_OneGroupPerSegment()
        Assert.Equal("XXX-XXXX-XX", frmBankRec.GetAccountFormat(Connect()))
    End Sub

    <Fact>
    Public Sub HelpVersion_NamesTheProgramsVersion()
        Assert.Equal("Dll Version 5.10.0.0", New DexBridge().helpVersion())
    End Sub

    Private Function Connect() As TWO.Connection.Connection
        Return New TWO.Connection.Connection With {.Server = _sql.DataSource, .User = _sql.User,
            .Password = Security.ConvertToSecureString(_sql.Password), .Database = SqlServerFixture.CompanyDatabase,
            .SysDatabase = SqlServerFixture.SystemDatabase}
    End Function

    ''' <summary>
    ''' Runs test on a UI thread with a new main form while a timer plays the user on the dialogs
    ''' it shows (user runs on each tick).
    ''' </summary>
    Private Shared Sub OnUiThread(user As Action(Of frmBankRec), test As Action(Of frmBankRec))
        Dim failure As Exception = Nothing
        Dim ui As New Thread(Sub()
                                 Try
                                     Using frm As New frmBankRec, timer As New Windows.Forms.Timer With {.Interval = 200}
                                         AddHandler timer.Tick, Sub(s, e) user(frm)
                                         timer.Start()
                                         test(frm)
                                     End Using
                                 Catch ex As Exception
                                     failure = ex
                                 End Try
                             End Sub)
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
        ui.Join()
        If failure IsNot Nothing Then Throw New Xunit.Sdk.XunitException(failure.ToString())
    End Sub
End Class
