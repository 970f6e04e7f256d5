Imports BankReconciliation
Imports TestSupport

''' <summary>
''' Linking GP lines with bank lines on the main window as the user does it through the pop-up
''' menu, against the SQL Server stand-in: the link rows and link IDs written, the linked lines
''' cleared, a difference made up by an adjustment, unlinking, a refused check or Match, and
''' adjustments entered (their GL account chosen in the lookup) and edited by hand.
''' </summary>
Public Class LinkTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' The same fixture serves every test of the class; the constructor rebuilds the data for each
    ''' test.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture
    ''' <summary>Plays the user on the adjustment form when it shows.</summary>
    Private _onEntry As Action(Of TransactionEntry)
    ''' <summary>The user's choice on the pop-up menu when it shows.</summary>
    Private _popUpChoice As PopUp.Options?

    ''' <summary>
    ''' Ledger 1000, 120 + 80 and 300 face bank 1000, 200 and 295: one exact pair, a two-to-one pair
    ''' and a pair 5 apart.
    ''' </summary>
    Public Sub New(sql As SqlServerFixture)
        _sql = sql
        ' The company list is written to the fixture's system database; the rest run against its
        ' default database.
        _sql.RunSql("DELETE FROM SY01500; INSERT INTO SY01500 (CMPANYID, CMPNYNAM, INTERID) VALUES (1, 'Fabrikam, Inc.', 'TWO')", SqlServerFixture.SystemDatabase)
        ' Statement balance 1095 = 1000 - 200 + 295, the bank lines' net; account numbers read
        ' 000-4100 from a three-digit and a four-digit segment.
        _sql.RunSql("DELETE FROM SY00300; DELETE FROM CM00100; DELETE FROM CM20200; DELETE FROM CM20500; DELETE FROM CM40100; DELETE FROM CM40101;
            DELETE FROM TWO_BankTrxImports_WORK; DELETE FROM TWO_BankTrxRec_WORK; DELETE FROM TWO_BankTrxMatching_TEMP; DELETE FROM GL00100; DELETE FROM GL00105;
            INSERT INTO GL00100 (ACTINDX, ACTDESCR) VALUES (7, 'Interest Income'), (3, 'Cash');
            INSERT INTO GL00105 (ACTINDX, ACTNUMST) VALUES (7, '000-4100'), (3, '000-1100');
            INSERT INTO SY00300 (SGMTNUMB, SGMTNAME, LOFSGMNT, MXLENSEG) VALUES (1, 'Division', 3, 3), (2, 'Account', 4, 4);
            INSERT INTO CM00100 (CHEKBKID, DSCRIPTN) VALUES ('FIRSTBANK', 'First Bank operating');
            INSERT INTO CM40100 (CMRECNUM, NXTNUM) VALUES (0, 1);
            INSERT INTO CM40101 (CMTrxType, DOCTYNAM, DOCABREV) VALUES (101, 'Interest Income', 'INT'), (103, 'Other Expense', 'OEX');
            INSERT INTO CM20200 (CMRECNUM, CHEKBKID, CMTrxNum, CMTrxType, TRXDATE, TRXAMNT, DSCRIPTN) VALUES
              (1, 'FIRSTBANK', 'DEP0001', 1, '2026-11-02', 1000, 'Deposit A'),
              (2, 'FIRSTBANK', 'CHK1001', 3, '2026-11-04', 120, 'Check Litware'),
              (3, 'FIRSTBANK', 'CHK1002', 3, '2026-11-05', 80, 'Check Northwind'),
              (4, 'FIRSTBANK', 'DEP0002', 1, '2026-11-08', 300, 'Deposit B');
            INSERT INTO CM20500 (CHEKBKID, RECONUM, Recond, StmntDate, StmntBal, CUTOFDAT) VALUES ('FIRSTBANK', 7, 0, '2026-11-30', 1095, '2026-11-30');
            INSERT INTO TWO_BankTrxImports_WORK (Import_ID, CHEKBKID, SEQNUMBR, TRXTYPESTRING, DOCNUMBR, TRXDATE, DepAmt, TRXAMNT, DSCRIPTN, LinkID, ReconStat, RANKINGVALUE) VALUES
              ('GENERIC', 'FIRSTBANK', 1, 'DEP', 'DEP0001', '2026-11-03', 1000, 0, 'DEPOSIT', 0, 0, 0),
              ('GENERIC', 'FIRSTBANK', 2, 'CHK', '1001', '2026-11-07', 0, 200, 'CHECKS 1001-1002', 0, 0, 0),
              ('GENERIC', 'FIRSTBANK', 3, 'DEP', 'DEP0002', '2026-11-09', 295, 0, 'DEPOSIT', 0, 0, 0)")
    End Sub

    <Fact>
    Public Sub Link_OneDepositWithItsBankLine_LinksAndClearsBoth()
        OnMainWindow(Sub(frm)
                         ' The first link made in the reconciliation gets ID 1.
                         Dim linkID = Link(frm, {"DEP0001"}, {"DEP0001"})

                         Assert.Equal(1, linkID)
                         ' One match row: reconciliation 7, RCRDTYPE 0, ledger row CMRECNUM 1 with
                         ' bank line SEQNUMBR 1.
                         Assert.Equal({"1|7|0|1|1"}, _sql.Rows("SELECT LinkID, RECONUM, RCRDTYPE, GPSequenceNumber, BankSequenceNumber FROM TWO_BankTrxMatching_TEMP"))
                         ' Linking clears the ledger line at its full 1000 and sets its ranking to
                         ' 5.
                         Assert.Equal({"1|1000|5"}, _sql.Rows("SELECT LinkID, ClrdAmt, RANKINGVALUE FROM TWO_BankTrxRec_WORK WHERE CMRECNUM = 1"))
                         Assert.Equal({"1|1"}, _sql.Rows("SELECT LinkID, ReconStat FROM TWO_BankTrxImports_WORK WHERE SEQNUMBR = 1"))
                         Assert.True(Line(frm.DragNDropListViewGP, "DEP0001").Checked)
                         Assert.True(Line(frm.DragAndDropListViewBank, "DEP0001").Checked)
                         Assert.Equal(1000D, frm.txtClearedTotalsDepGP.Value)
                         Assert.Equal(1000D, frm.txtClearedTotalsDepBK.Value)
                         ' Both sides cleared 1000, so the deposits difference is 1000 - 1000 = 0.
                         Assert.Equal(0D, frm.txtDepositsDifference.Value)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Link_ARefillOfTheGPListKeepsIt_ItsLinesShowEachOther()
        OnMainWindow(Sub(frm)
                         Link(frm, {"DEP0001"}, {"DEP0001"})

                         ' Changing the filter refills the GP list; "Unlinked" hides the linked
                         ' deposit without touching its rows in the database.
                         frm.DDLGPFilter.SelectedItem = "Unlinked"
                         Assert.DoesNotContain(frm.DragNDropListViewGP.Items.Cast(Of ListViewItem)(), Function(i) i.SubItems("TrxDocNumber").Text.Trim() = "DEP0001")
                         Assert.Equal({"1|1000|5"}, _sql.Rows("SELECT LinkID, ClrdAmt, RANKINGVALUE FROM TWO_BankTrxRec_WORK WHERE CMRECNUM = 1"))
                         Assert.Equal({"1|1"}, _sql.Rows("SELECT LinkID, ReconStat FROM TWO_BankTrxImports_WORK WHERE SEQNUMBR = 1"))

                         ' "None" shows every line again, with its link ID and its check read back
                         ' from the database.
                         frm.DDLGPFilter.SelectedItem = "None"
                         Assert.Equal("1", Line(frm.DragNDropListViewGP, "DEP0001").SubItems("TrxLinkID").Text)
                         Assert.True(Line(frm.DragNDropListViewGP, "DEP0001").Checked)
                         ' Straight after the refill (no line focused) the user clicks the line's box off, then on: its whole link follows.
                         Line(frm.DragNDropListViewGP, "DEP0001").Checked = False
                         ' Unchecking one line of link 1 unclears its bank partner too, in the
                         ' list and in the database.
                         Assert.False(Line(frm.DragAndDropListViewBank, "DEP0001").Checked)
                         ' ISNULL, because unclearing may leave ClrdAmt null rather than 0.
                         Assert.Equal({"0", "0"}, _sql.Rows("SELECT ISNULL(ClrdAmt, 0) FROM TWO_BankTrxRec_WORK WHERE CMRECNUM = 1").Concat(_sql.Rows("SELECT ReconStat FROM TWO_BankTrxImports_WORK WHERE SEQNUMBR = 1")))
                         Line(frm.DragNDropListViewGP, "DEP0001").Checked = True
                         Assert.True(Line(frm.DragNDropListViewGP, "DEP0001").Checked)
                         Assert.True(Line(frm.DragAndDropListViewBank, "DEP0001").Checked)
                         ' Checking again restores ClrdAmt 1000 and ReconStat 1.
                         Assert.Equal({"1000", "1"}, _sql.Rows("SELECT ClrdAmt FROM TWO_BankTrxRec_WORK WHERE CMRECNUM = 1").Concat(_sql.Rows("SELECT ReconStat FROM TWO_BankTrxImports_WORK WHERE SEQNUMBR = 1")))
                         ' Selecting a linked line colours the others of its link.
                         SelectLines(frm, {"DEP0001"}, {})
                         ' The bank line of the same link takes the link colour.
                         Assert.Equal(frmBankRec.LinkColor, Line(frm.DragAndDropListViewBank, "DEP0001").BackColor)
                         ' DEP0002 is in no link, so it keeps its own colour.
                         Assert.NotEqual(frmBankRec.LinkColor, Line(frm.DragNDropListViewGP, "DEP0002").BackColor)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Refill_ALinkWithNoMatchRowLeft_IsReset()
        OnMainWindow(Sub(frm)
                         Link(frm, {"DEP0001"}, {"DEP0001"})
                         ' The link's rows in the work tables stay; only its match row is gone.
                         _sql.RunSql("DELETE FROM TWO_BankTrxMatching_TEMP")

                         frm.DDLGPFilter.SelectedItem = "Unlinked"
                         ' The refill finds no match row for link 1 and resets the GP line's link
                         ' ID.
                         Assert.Equal("0", Line(frm.DragNDropListViewGP, "DEP0001").SubItems("TrxLinkID").Text)
                         Assert.Equal({"0|0"}, _sql.Rows("SELECT LinkID, ClrdAmt FROM TWO_BankTrxRec_WORK WHERE CMRECNUM = 1"))
                         ' The bank line is reset as well, though only the GP list was refilled.
                         Assert.Equal({"0|0"}, _sql.Rows("SELECT LinkID, ReconStat FROM TWO_BankTrxImports_WORK WHERE SEQNUMBR = 1"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub Link_WithADifference_TheAcceptedAdjustmentJoinsTheLink()
        ' The adjustment form is saved as the program offers it.
        _onEntry = Sub(f) f.pbSave.PerformClick()
        OnMainWindow(Sub(frm)
                         ' Ledger 300 against bank 295: the link cannot balance without an
                         ' adjustment.
                         Dim linkID = Link(frm, {"DEP0002"}, {"DEP0002"})

                         ' 300 in the ERP, 295 at the bank: an other-expense adjustment of 5 in the link.
                         Assert.Equal({"103|0|5|1|5|OEX000000001"}, _sql.Rows("SELECT TRXTYPE, DepAmt, TRXAMNT, LinkID, ClrdAmt, DOCNUMBR FROM TWO_BankTrxRec_WORK WHERE TRXTYPE > 100"))
                         ' The adjustment's document number is type 103's abbreviation OEX with 1
                         ' padded to nine digits; it joins link 1 already cleared.
                         Assert.True(Line(frm.DragNDropListViewGP, "OEX000000001").Checked)
                         ' Type 103 shows as "ODec" in the list.
                         Assert.Equal("ODec", Line(frm.DragNDropListViewGP, "OEX000000001").SubItems("TrxType").Text)
                         Assert.True(Line(frm.DragNDropListViewGP, "DEP0002").Checked)
                         Assert.True(Line(frm.DragAndDropListViewBank, "DEP0002").Checked)
                         ' The bank line is cleared once the link balances: 300 - 5 = 295.
                         Assert.Equal({"1"}, _sql.Rows("SELECT ReconStat FROM TWO_BankTrxImports_WORK WHERE SEQNUMBR = 3"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub Unlink_FromTheGPList_RemovesItsLinkRowsAndUnclears()
        OnMainWindow(Sub(frm)
                         Link(frm, {"DEP0001"}, {"DEP0001"})
                         Link(frm, {"CHK1001", "CHK1002"}, {"1001"})

                         ' A GP line of link 1 and a bank line of link 2; the user right-clicks the GP list and picks Unlink.
                         SelectLines(frm, {"DEP0001"}, {"1001"})
                         ' Focus is on the bank list, yet the right-click below is on the GP list;
                         ' Unlink must act on the GP list's selection.
                         frm.DragAndDropListViewBank.Focus()
                         ' PlayEntry picks this option when the pop-up menu shows, then forgets
                         ' it.
                         _popUpChoice = PopUp.Options.Unlink
                         ' OnMouseUp is protected, so it is called by reflection to raise a
                         ' right-click on the GP list.
                         GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                             .Invoke(frm.DragNDropListViewGP, {New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0)})

                         ' Link 2's two rows remain: only link 1, that of the selected GP line,
                         ' was undone.
                         Assert.Equal({"2", "2"}, _sql.Rows("SELECT LinkID FROM TWO_BankTrxMatching_TEMP"))
                         Assert.Equal({"0|0"}, _sql.Rows("SELECT LinkID, ClrdAmt FROM TWO_BankTrxRec_WORK WHERE CMRECNUM = 1"))
                         Assert.Equal({"0|0"}, _sql.Rows("SELECT LinkID, ReconStat FROM TWO_BankTrxImports_WORK WHERE SEQNUMBR = 1"))
                         Assert.False(Line(frm.DragNDropListViewGP, "DEP0001").Checked)
                         ' The bank line of link 1 loses its link ID too, not only the GP line.
                         Assert.Equal("0", Line(frm.DragAndDropListViewBank, "DEP0001").SubItems("TrxLinkID").Text)
                         Assert.Equal(0D, frm.txtClearedTotalsDepGP.Value)
                         ' The selected bank line belongs to link 2 and stays checked.
                         Assert.True(Line(frm.DragAndDropListViewBank, "1001").Checked)
                     End Sub)
    End Sub

    <Fact>
    Public Sub UnmatchThenMatch_ALinkedPair_UnclearsAndClearsIt_AcrossTwoLinksIsRefused()
        OnMainWindow(Sub(frm)
                         Link(frm, {"DEP0001"}, {"DEP0001"})
                         Link(frm, {"CHK1001", "CHK1002"}, {"1001"})

                         SelectLines(frm, {"DEP0001"}, {"DEP0001"})
                         ' Unmatch unclears the pair but keeps its link ID 1.
                         frm.btnUnmatch.PerformClick()
                         Assert.False(Line(frm.DragNDropListViewGP, "DEP0001").Checked)
                         Assert.False(Line(frm.DragAndDropListViewBank, "DEP0001").Checked)
                         Assert.Equal(0D, frm.txtClearedTotalsDepGP.Value)
                         Assert.Equal(0D, frm.txtClearedTotalsDepBK.Value)
                         ' ISNULL, because unclearing may leave ClrdAmt null rather than 0.
                         Assert.Equal({"1|0"}, _sql.Rows("SELECT LinkID, ISNULL(ClrdAmt, 0) FROM TWO_BankTrxRec_WORK WHERE CMRECNUM = 1"))
                         Assert.Equal({"1|0"}, _sql.Rows("SELECT LinkID, ReconStat FROM TWO_BankTrxImports_WORK WHERE SEQNUMBR = 1"))

                         ' Match acts on the selection that is still held: the same pair.
                         frm.btnMatch.PerformClick()
                         Assert.True(Line(frm.DragNDropListViewGP, "DEP0001").Checked)
                         Assert.True(Line(frm.DragAndDropListViewBank, "DEP0001").Checked)
                         Assert.Equal(1000D, frm.txtClearedTotalsDepGP.Value)
                         Assert.Equal(1000D, frm.txtClearedTotalsDepBK.Value)
                         Assert.Equal({"1000"}, _sql.Rows("SELECT ClrdAmt FROM TWO_BankTrxRec_WORK WHERE CMRECNUM = 1"))
                         Assert.Equal({"1"}, _sql.Rows("SELECT ReconStat FROM TWO_BankTrxImports_WORK WHERE SEQNUMBR = 1"))

                         ' The deposit of link 1 with the bank line of link 2.
                         SelectLines(frm, {"DEP0001"}, {"1001"})
                         ' A GP line of link 1 and a bank line of link 2 are refused with
                         ' MatchingException.
                         Dim ex = Assert.Throws(Of MainWindow.MatchingException)(Sub() frm.MatchSelectedLink(False))
                         Assert.Equal(BNK.Messages.MatchError, ex.Message)
                         ' The refusal leaves both links cleared as they were.
                         Assert.True(Line(frm.DragNDropListViewGP, "DEP0001").Checked)
                         Assert.True(Line(frm.DragAndDropListViewBank, "1001").Checked)
                     End Sub)
    End Sub

    <Fact>
    Public Sub CheckOrMatch_ALinkWhoseTotalsDiffer_IsRefused()
        ' The adjustment form is cancelled, so link 1 stays 300 against 295 with no adjustment.
        _onEntry = Sub(f) f.pbCancel.PerformClick()
        OnMainWindow(Sub(frm)
                         Link(frm, {"DEP0002"}, {"DEP0002"})
                         Dim gp = Line(frm.DragNDropListViewGP, "DEP0002")
                         ' A link whose totals differ is made but not cleared.
                         Assert.False(gp.Checked)

                         ' The user clicks the line's box.
                         gp.Checked = True

                         ' The check is undone at once.
                         Assert.False(gp.Checked)
                         Assert.False(Line(frm.DragAndDropListViewBank, "DEP0002").Checked)
                         Assert.Contains("do not match", frm.StatusBarGP.Text)
                         ' ClrdAmt stays 0 on the ledger deposit 300.
                         Assert.Equal({"0"}, _sql.Rows("SELECT ClrdAmt FROM TWO_BankTrxRec_WORK WHERE CMRECNUM = 4"))
                         Assert.Equal({"0"}, _sql.Rows("SELECT ReconStat FROM TWO_BankTrxImports_WORK WHERE SEQNUMBR = 3"))

                         SelectLines(frm, {"DEP0002"}, {"DEP0002"})
                         ' With True as with False, Match refuses a link that does not balance.
                         Dim ex = Assert.Throws(Of MainWindow.MatchingException)(Sub() frm.MatchSelectedLink(True))
                         Assert.Equal(BNK.Messages.MatchError, ex.Message)
                         Assert.False(gp.Checked)
                         Assert.Equal({"0"}, _sql.Rows("SELECT ClrdAmt FROM TWO_BankTrxRec_WORK WHERE CMRECNUM = 4"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub Adjustment_AddedThenEdited()
        ' The first visit fills the form and opens the account lookup; a second handler is
        ' installed for when the form shows again.
        _onEntry = Sub(f)
                       ' "Int" maps to type 101, which the table above names Interest Income.
                       f.ddlTrxType.SelectedItem = "Int"
                       f.txtDocNumber.Text = "INT-NOV"
                       f.txtDescription.Text = "November interest"
                       ' An interest adjustment of 12.5 is stored as a deposit amount.
                       f.txtTrxamnt.Value = 12.5D
                       ' The account is chosen in the lookup; the form is saved once the lookup closes.
                       _onEntry = Sub(e)
                                      ' The lookup's second row by number is 000-4100 (index 7),
                                      ' after 000-1100.
                                      Assert.Equal("000-4100", e.txtAccountNumber.Text)
                                      e.pbSave.PerformClick()
                                  End Sub
                       ' Queued so the lookup opens after this handler returns; PlayEntry has
                       ' already cleared _onEntry, so the second handler set above stays for the
                       ' next visit.
                       f.BeginInvoke(New MethodInvoker(AddressOf f.pbAccountLookup.PerformClick))
                   End Sub
        OnMainWindow(Sub(frm)
                         ' The adjustment is added through the menu option directly, without a
                         ' right-click.
                         frm.RunPopUpOption(PopUp.Options.AdjustmentAdd)

                         ' The adjustment is stored cleared at its full 12.5, under the account
                         ' picked in the lookup.
                         Assert.Equal({"101|12.5|0|12.5|7"}, _sql.Rows("SELECT TRXTYPE, DepAmt, TRXAMNT, ClrdAmt, ACTINDX FROM TWO_BankTrxRec_WORK WHERE DOCNUMBR = 'INT-NOV'"))
                         Dim row = Line(frm.DragNDropListViewGP, "INT-NOV")
                         Assert.Equal("12.50", row.SubItems("TrxDepositAmount").Text)
                         Assert.Equal(12.5D, frm.txtClearedTotalsDepGP.Value)

                         ' The edit form opens with the saved description and account; only the
                         ' amount changes.
                         _onEntry = Sub(f)
                                        Assert.Equal({"November interest", "000-4100"}, {f.txtDescription.Text, f.txtAccountNumber.Text})
                                        f.txtTrxamnt.Value = 15D
                                        f.pbSave.PerformClick()
                                    End Sub
                         ' Only the adjustment may be selected, so Edit opens that line.
                         frm.DragNDropListViewGP.SelectedItems.Clear()
                         row.Selected = True
                         frm.RunPopUpOption(PopUp.Options.AdjustmentEdit)

                         ' The amount changes to 15; type and account are kept.
                         Assert.Equal({"101|15|7"}, _sql.Rows("SELECT TRXTYPE, DepAmt, ACTINDX FROM TWO_BankTrxRec_WORK WHERE DOCNUMBR = 'INT-NOV'"))
                         Assert.Equal("15.00", Line(frm.DragNDropListViewGP, "INT-NOV").SubItems("TrxDepositAmount").Text)
                         ' The cleared total follows the new amount.
                         Assert.Equal(15D, frm.txtClearedTotalsDepGP.Value)
                     End Sub)
    End Sub

    ''' <summary>Selects the lines (by document number) in both lists and links them through the pop-up menu.</summary>
    Private Shared Function Link(frm As frmBankRec, gpDocs As String(), bankDocs As String()) As Integer
        ' The pop-up option runs on whatever is selected in both lists, so selecting comes first.
        SelectLines(frm, gpDocs, bankDocs)
        frm.RunPopUpOption(PopUp.Options.Link)
        ' The link ID is read from the first bank line's column after linking.
        Return CInt(Line(frm.DragAndDropListViewBank, bankDocs(0)).SubItems("TrxLinkID").Text)
    End Function

    Private Shared Sub SelectLines(frm As frmBankRec, gpDocs As String(), bankDocs As String())
        ' Earlier selections are cleared, so only the given lines take part.
        frm.DragNDropListViewGP.SelectedItems.Clear()
        frm.DragAndDropListViewBank.SelectedItems.Clear()
        For Each d In gpDocs : Line(frm.DragNDropListViewGP, d).Selected = True : Next
        For Each d In bankDocs : Line(frm.DragAndDropListViewBank, d).Selected = True : Next
    End Sub

    Private Shared Function Line(list As ListView, docNumber As String) As ListViewItem
        ' Single throws when no line, or more than one, has the number; the text is trimmed before
        ' comparing.
        Return list.Items.Cast(Of ListViewItem)().Single(Function(i) i.SubItems("TrxDocNumber").Text.Trim() = docNumber)
    End Function

    ''' <summary>The main window with checkbook FIRSTBANK picked; the user is played on the adjustment form.</summary>
    Private Sub OnMainWindow(test As Action(Of frmBankRec))
        ' PlayEntry is handed to the driver; the test runs on the window with FIRSTBANK picked.
        MainWindowDriver.OnMainWindow(_sql, "FIRSTBANK", AddressOf PlayEntry, test)
    End Sub

    Private Sub PlayEntry()
        ' A visible pop-up menu takes the queued choice and closes; each choice is used once.
        Dim menu = Application.OpenForms.OfType(Of PopUp)().FirstOrDefault(Function(f) f.Visible)
        ' With no choice queued, the menu is left open.
        If menu IsNot Nothing AndAlso _popUpChoice.HasValue Then
            menu.SelectedOption = _popUpChoice.Value
            _popUpChoice = Nothing
            menu.Close()
        End If
        Dim lookup = Application.OpenForms.OfType(Of AccountLookup)().FirstOrDefault(Function(f) f.Visible)
        If lookup IsNot Nothing Then
            ' The user selects the lookup's second account (by number).
            lookup.DataGridView1.Rows(1).Selected = True
            lookup.pbSelect.PerformClick()
            ' Return, so the entry form is played on a later call, after the lookup has closed.
            Return
        End If
        Dim entry = Application.OpenForms.OfType(Of TransactionEntry)().FirstOrDefault(Function(f) f.Visible)
        If entry IsNot Nothing AndAlso _onEntry IsNot Nothing Then
            ' The handler is taken and cleared before it runs, so it can install the next one and
            ' is not replayed if the form shows again.
            Dim play = _onEntry
            _onEntry = Nothing
            play(entry)
        End If
    End Sub
End Class
