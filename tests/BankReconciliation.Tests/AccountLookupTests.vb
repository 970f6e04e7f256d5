Imports BankReconciliation
Imports TestSupport

''' <summary>
''' J11: the ERP opens AccountLookup on a company database and gets the chosen account's index back.
''' </summary>
Public Class AccountLookupTests
    Implements IClassFixture(Of SqlServerFixture)

    Private ReadOnly _db As SqlServerFixture

    Public Sub New(db As SqlServerFixture)
        _db = db
        _db.RunSql("DELETE FROM GL00100" & vbCrLf & "DELETE FROM GL00105" & vbCrLf &
                   "INSERT INTO GL00100 (ACTINDX, ACTDESCR) VALUES (7, 'Accounts Payable')" & vbCrLf &
                   "INSERT INTO GL00100 (ACTINDX, ACTDESCR) VALUES (3, 'Cash')" & vbCrLf &
                   "INSERT INTO GL00100 (ACTINDX, ACTDESCR) VALUES (9, 'Not in GL00105')" & vbCrLf &
                   "INSERT INTO GL00105 (ACTINDX, ACTNUMST) VALUES (7, '000-2100-00')" & vbCrLf &
                   "INSERT INTO GL00105 (ACTINDX, ACTNUMST) VALUES (3, '000-1100-00')")
    End Sub

    Private Function OpenLookup() As AccountLookup
        Dim conn As New TWO.Connection.Connection With {
            .Server = _db.DataSource, .User = _db.User,
            .Password = TWO.Authentication.Security.ConvertToSecureString(_db.Password),
            .Database = SqlServerFixture.CompanyDatabase}
        Dim lookup As New AccountLookup
        lookup.openForm(conn)
        lookup.Show()
        Return lookup
    End Function

    <Fact>
    Public Sub Lookup_lists_the_accounts_and_Select_returns_the_chosen_index()
        Dim returned As New List(Of Integer)
        Using lookup = OpenLookup()
            AddHandler lookup.ReturnVariable, Sub(s, e) returned.Add(e.CallbackParm)
            Dim rows = lookup.DataGridView1.Rows.Cast(Of DataGridViewRow).
                Select(Function(r) r.Cells(ALColumnNames.ACTNUMST.ToString).Value & " " & r.Cells(ALColumnNames.ACTDESCR.ToString).Value).ToList()
            Assert.Equal({"000-1100-00 Cash", "000-2100-00 Accounts Payable"}, rows)

            lookup.DataGridView1.Rows(1).Selected = True
            lookup.pbSelect.PerformClick()

            Assert.Equal({7}, returned)
            Assert.False(lookup.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub Cancel_closes_without_returning_an_index()
        Dim returned As New List(Of Integer)
        Using lookup = OpenLookup()
            AddHandler lookup.ReturnVariable, Sub(s, e) returned.Add(e.CallbackParm)
            lookup.DataGridView1.Rows(0).Selected = True
            lookup.pbCancel.PerformClick()

            Assert.Empty(returned)
            Assert.False(lookup.Visible)
        End Using
    End Sub

End Class
