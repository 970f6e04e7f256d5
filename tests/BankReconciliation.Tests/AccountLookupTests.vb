Imports System.IO
Imports BankReconciliation
Imports TestSupport

''' <summary>
''' J11: the adjustment form's lookup button opens AccountLookup on the company's GL accounts; the
''' account chosen there is the adjustment's, shown when it is edited and posted with it (CM20501).
''' The data of reconcile.sql, without its service charge: the user enters it.
''' </summary>
Public Class AccountLookupTests
    Implements IClassFixture(Of SqlServerFixture)

    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(sql As SqlServerFixture)
        _sql = sql
        _sql.RunSql("DELETE FROM SY01500; INSERT INTO SY01500 (CMPANYID, CMPNYNAM, INTERID) VALUES (1, 'Fabrikam, Inc.', 'TWO')", SqlServerFixture.SystemDatabase)
        _sql.RunSql(File.ReadAllText(Path.Combine(_sql.RepoRoot, "tests", "BankReconciliation.Tests", "reconcile.sql")))
        _sql.RunSql("DELETE FROM TWO04905; DELETE FROM TWO_BankTrxRec_WORK WHERE TRXTYPE = 104;
            INSERT INTO SY00300 (SGMTNUMB, SGMTNAME, LOFSGMNT, MXLENSEG) VALUES (1, 'Division', 3, 3), (2, 'Account', 4, 4), (3, 'Department', 2, 2);
            INSERT INTO GL00100 (ACTINDX, ACTDESCR) VALUES (7, 'Bank Service Charges'), (3, 'Cash'), (9, 'Not in GL00105');
            INSERT INTO GL00105 (ACTINDX, ACTNUMST) VALUES (7, '000-6100-00'), (3, '000-1100-00')")
    End Sub

    <Fact>
    Public Sub Adjustment_AccountChosenInTheLookup_IsShownOnEditAndPosted()
        Dim listed As New List(Of String)
        Dim shown As New List(Of String)
        MainWindowDriver.OnMainWindow(_sql, "FIRST", Nothing,
            Sub(frm)
                OnDialog(Of TransactionEntry)(Sub() frm.RunPopUpOption(PopUp.Options.AdjustmentAdd),
                    Sub(f)
                        f.ddlTrxType.SelectedItem = "Svc"
                        f.txtDocNumber.Text = "SVC0124"
                        f.txtTrxamnt.Value = 20D
                        OnDialog(Of AccountLookup)(AddressOf f.pbAccountLookup.PerformClick,
                            Sub(l)
                                listed.AddRange(l.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("ACTNUMST").Value) & " " & CStr(r.Cells("ACTDESCR").Value)))
                                l.DataGridView1.Rows(1).Selected = True
                                l.pbSelect.PerformClick()
                            End Sub)
                        shown.Add(f.txtAccountNumber.Text)
                        f.pbSave.PerformClick()
                    End Sub)

                frm.DragNDropListViewGP.SelectedItems.Clear()
                frm.DragNDropListViewGP.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems("TrxDocNumber").Text.Trim() = "SVC0124").Selected = True
                OnDialog(Of TransactionEntry)(Sub() frm.RunPopUpOption(PopUp.Options.AdjustmentEdit),
                    Sub(f)
                        shown.Add(f.txtAccountNumber.Text)
                        OnDialog(Of AccountLookup)(AddressOf f.pbAccountLookup.PerformClick, Sub(l) l.pbCancel.PerformClick())
                        shown.Add(f.txtAccountNumber.Text)
                        f.pbSave.PerformClick()
                    End Sub)

                frm.btnReconcile.PerformClick()
                Assert.Equal("Checkbook FIRST: the reconciliation was posted.", frm.StatusBarGP.Text)
            End Sub)

        Assert.Equal({"000-1100-00 Cash", "000-6100-00 Bank Service Charges"}, listed)
        Assert.Equal({"000-6100-00", "000-6100-00", "000-6100-00"}, shown)
        Using db As New CompanyDataDataContext(_sql.ConnectionString())
            Assert.Equal({"SVC0124 7"}, db.CM20501s.AsEnumerable().Select(Function(c) c.CMTrxNum.Trim() & " " & c.DSTINDX).ToArray())
        End Using
    End Sub

    ''' <summary>Does what opens a dialog of type T, and plays the user on that dialog once it shows.</summary>
    Private Shared Sub OnDialog(Of T As Form)(open As Action, play As Action(Of T))
        Using timer As New Windows.Forms.Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub(s, e)
                                       Dim dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                                       If dialog Is Nothing Then Return
                                       timer.Stop()
                                       play(dialog)
                                   End Sub
            timer.Start()
            open()
        End Using
    End Sub
End Class
