Imports BankReconciliation
Imports TestSupport

''' <summary>
''' The program's start as the user goes through it, against the SQL Server stand-in: the main form
''' shows Login (the login control, a refused password first), then the company list of the system
''' database; the chosen company's window opens with its checkbooks.
''' </summary>
Public Class StartTests
    Implements IClassFixture(Of SqlServerFixture)

    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(sql As SqlServerFixture)
        _sql = sql
        ' The padded name and the INTERID 'TWO ' check that the title and status bar show the
        ' values trimmed.
        _sql.RunSql("DELETE FROM SY01500; INSERT INTO SY01500 (CMPANYID, CMPNYNAM, INTERID) VALUES (1, 'Fabrikam, Inc.   ', 'FOUR'), (2, 'Contoso Ltd.', 'TWO ')", SqlServerFixture.SystemDatabase)
        ' FIRSTBANK is the only checkbook, so it is the only item the list should show.
        _sql.RunSql("DELETE FROM CM00100; INSERT INTO CM00100 (CHEKBKID, DSCRIPTN) VALUES ('FIRSTBANK', 'First Bank operating')")
    End Sub

    <Fact>
    Public Sub Start_RefusedPasswordThenLogin_ChosenCompanysWindowOpens()
        ' Both variables keep their values across timer ticks: refused marks that the wrong
        ' password was sent, and refusal takes the login label's text once.
        Dim refusal As String = Nothing
        Dim refused = False
        MainWindowDriver.OnMainWindow(_sql, Nothing,
            Sub()
                Dim login = Application.OpenForms.OfType(Of Login)().FirstOrDefault(Function(f) f.Visible)
                ' Only the first visible Login gets the wrong password; on later ticks the
                ' driver's own PlayLogin logs in with the right one.
                If login IsNot Nothing AndAlso Not refused Then
                    refused = True
                    login.DravonixLogin2.DSNList.Text = _sql.DataSource
                    login.DravonixLogin2.UserID = _sql.User
                    login.DravonixLogin2.Password = "wrong"
                    login.DravonixLogin2.DefaultDatabase = SqlServerFixture.SystemDatabase
                    login.DravonixLogin2.pbLogin.PerformClick()
                ElseIf login IsNot Nothing AndAlso refusal Is Nothing Then
                    ' Login shows again with the server's reason.
                    refusal = login.DravonixLogin2.Controls.Find("lblStatus", True)(0).Text
                End If
                Dim popup = Application.OpenForms.OfType(Of CompaniesSelectPopup)().FirstOrDefault(Function(f) f.Visible)
                If popup IsNot Nothing Then
                    ' FindStringExact returns -1 when the name is missing, which leaves nothing
                    ' selected.
                    popup.ddlCompanies.SelectedIndex = popup.ddlCompanies.FindStringExact("Contoso Ltd.")
                    popup.pbSelect.PerformClick()
                End If
            End Sub,
            Sub(frm)
                ' The refusal was read from Login after it showed again, before the right login
                ' went through.
                Assert.StartsWith("Login failed: ", refusal)
                Assert.Equal("ezBank Rec - Contoso Ltd. (TWO)", frm.Text)
                ' The status bar names the company, the fixture's server and the user.
                Assert.Equal("Contoso Ltd. (TWO) on " & _sql.DataSource & " as sa", frm.StatusBarGP.Text)
                Assert.Equal({"FIRSTBANK"}, frm.ddlCheckbookID.Items.Cast(Of String)())
            End Sub)
    End Sub

    <Fact>
    Public Sub Start_CancelAtLoginOrCompany_EndsTheStart()
        ' The first run cancels at Login, and the second cancels at the company list; in both the
        ' main form ends up not visible.
        MainWindowDriver.OnMainWindow(_sql, Nothing,
            Sub()
                Dim login = Application.OpenForms.OfType(Of Login)().FirstOrDefault(Function(f) f.Visible)
                If login IsNot Nothing Then login.DravonixLogin2.pbCancel.PerformClick()
            End Sub,
            Sub(frm) Assert.False(frm.Visible))
        MainWindowDriver.OnMainWindow(_sql, Nothing,
            Sub()
                Dim popup = Application.OpenForms.OfType(Of CompaniesSelectPopup)().FirstOrDefault(Function(f) f.Visible)
                If popup IsNot Nothing Then popup.pbCancel.PerformClick()
            End Sub,
            Sub(frm) Assert.False(frm.Visible))
    End Sub

    <Fact>
    Public Sub HelpVersion_NamesTheProgramsVersion()
        ' The version text comes from DexBridge.helpVersion, with no database involved.
        Assert.Equal("Dll Version 5.10.0.0", New DexBridge().helpVersion())
    End Sub
End Class
