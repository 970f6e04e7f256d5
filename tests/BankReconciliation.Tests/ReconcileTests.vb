Imports System.IO
Imports BankReconciliation
Imports TestSupport
Imports TWO.EzBankRec.DataModel.Models

''' <summary>
''' Reconcile and delete a reconciliation against the SQL Server stand-in, with the data of
''' reconcile.sql: checkbook FIRST balances (its report exports), SECOND is another checkbook.
''' </summary>
Public Class ReconcileTests
    Implements IClassFixture(Of SqlServerFixture), IDisposable

    Private ReadOnly _sql As SqlServerFixture
    ''' <summary>
    ''' A fresh temporary folder for each test instance; nothing here creates it, so it exists only
    ''' if the program wrote a report into it, and Dispose deletes it.
    ''' </summary>
    Private ReadOnly _folder As String = Path.Combine(Path.GetTempPath(), "recon-" & Guid.NewGuid().ToString("N"))

    ''' <summary>
    ''' xUnit builds a new instance for each test while the SqlServerFixture is shared by the class,
    ''' so every test first resets the database it will read.
    ''' </summary>
    Public Sub New(sql As SqlServerFixture)
        _sql = sql
        ' Emptying the checkbook, reconciliation, work, history, import and matching tables first
        ' means the counts asserted later come from reconcile.sql alone.
        _sql.RunSql("DELETE FROM CM00100; DELETE FROM CM20500; DELETE FROM CM20200; DELETE FROM CM20501; DELETE FROM TWO_BankTrxRec_WORK; DELETE FROM TWO_BankTrxRec_HIST; DELETE FROM TWO_BankTrxImports_WORK; DELETE FROM TWO_BankTrxImports_HIST; DELETE FROM TWO_BankTrxMatching_TEMP; DELETE FROM TWO04905")
        ' One company row with INTERID TWO, so the company the driver's login play selects is this
        ' one.
        _sql.RunSql("DELETE FROM SY01500; INSERT INTO SY01500 (CMPANYID, CMPNYNAM, INTERID) VALUES (1, 'Fabrikam, Inc.', 'TWO')", SqlServerFixture.SystemDatabase)
        Dim seed = File.ReadAllText(Path.Combine(_sql.RepoRoot, "tests", "BankReconciliation.Tests", "reconcile.sql"))
        ' The @DEST@ placeholder in the seed becomes a file pattern inside _folder, with its @ID
        ' and @YYYYMMDD tokens kept as they are.
        _sql.RunSql(seed.Replace("@DEST@", Path.Combine(_folder, "@ID [@YYYYMMDD].pdf")))
    End Sub

    <Fact>
    Public Sub Reconcile_OnTheMainWindow_PanelBalances_PostsToTheErpMovesWorkToHistoryAndExportsTheReport()
        ' With no checkbook and no play, the driver stops its timer once Show returns, so the test
        ' picks the checkbook itself.
        OnMainWindow(Sub(frm)
                         frm.ddlCheckbookID.SelectedItem = "FIRST"
                         ' Ledger side of FIRST: 1000 - 300 + 500 - 20 = 1180.
                         Assert.Equal({1000D, -300D, 500D, -20D, 1180D}, {frm.txtReconPriorBalance.Value, frm.txtReconClearedGPPayments.Value, frm.txtReconClearedGPDeposits.Value, frm.txtReconClearedGPAdjustments.Value, frm.txtReconGPAdjustedBalance.Value})
                         ' Bank side: 1000 - 320 + 500 = 1180, the same as the ledger side, so
                         ' both differences are 0 and posting is allowed.
                         Assert.Equal({-320D, 500D, 0D, 1180D, 0D, 0D}, {frm.txtReconBKClearedPayments.Value, frm.txtReconBKClearedDeposits.Value, frm.txtReconBKUnclearedItems.Value, frm.txtReconBKAdjustedBalance.Value, frm.txtAdjustedBankDifference.Value, frm.txtAdjBalancesDifference.Value})

                         frm.btnReconcile.PerformClick()
                         Assert.Equal("Checkbook FIRST: the reconciliation was posted.", frm.StatusBarGP.Text)
                         ' The checkbook is read again: its account and the reconciliation just posted.
                         Assert.Equal({"000-1100-00", "2024-01-31"}, {frm.txtAccountNumber.Text, frm.dtLastReconcileDate.Value.ToString("yyyy-MM-dd")})
                         ' After posting, the prior balance is the 1180 that was just reconciled.
                         Assert.Equal(1180D, frm.txtReconPriorBalance.Value)
                     End Sub)

        ' Rows 101 and 102 are cleared and marked with reconciliation 5, while 103 stays at 0|0|0;
        ' Rows prints 500.00000 as 500.
        Assert.Equal({"101|500|5|1", "102|300|5|1", "103|0|0|0"}, _sql.Rows("SELECT CMRECNUM, ClrdAmt, RECONUM, Recond FROM CM20200 WHERE CHEKBKID = 'FIRST' ORDER BY CMRECNUM"))
        ' The 20 adjustment becomes a single link row of type 104 with note index 41.
        Assert.Equal({"1|104|20|7|41"}, _sql.Rows("SELECT DSTSQNUM, CMTrxType, TRXAMNT, DSTINDX, NOTEINDX FROM CM20501 WHERE CHEKBKID = 'FIRST' AND RECONUM = 5"))
        ' The system database's company row reads 42 afterward, one above the 41 given to the
        ' adjustment.
        Assert.Equal({"42"}, _sql.Rows("SELECT NOTEINDX FROM DYNAMICS..SY01500 WHERE INTERID = 'TWO'"))
        Assert.Equal({"1|1|500|1|300|75|20"}, _sql.Rows("SELECT Recond, ClrdDep, ClrdDepAmt, ClrdPay, ClrePayAmt, OUTPAYTOT, DECADJTOT FROM CM20500 WHERE CHEKBKID = 'FIRST'"))
        Assert.Equal({"1180|2024-01-31"}, _sql.Rows("SELECT Last_Reconciled_Balance, CONVERT(char(10), Last_Reconciled_Date, 120) FROM CM00100 WHERE CHEKBKID = 'FIRST'"))
        ' Three history rows for reconciliation 5, one of them with CMRECNUM 0.
        Assert.Equal({"0|5", "101|5", "102|5"}, _sql.Rows("SELECT CMRECNUM, RECONUM FROM TWO_BankTrxRec_HIST WHERE CHEKBKID = 'FIRST' ORDER BY CMRECNUM"))
        Assert.Equal({"1|5", "2|5", "3|5"}, _sql.Rows("SELECT SEQNUMBR, RECONUM FROM TWO_BankTrxImports_HIST WHERE CHEKBKID = 'FIRST' ORDER BY SEQNUMBR"))
        ' FIRST's work, import and matching rows are all gone, while SECOND's 1|1|1 is untouched,
        ' so posting touches only the chosen checkbook.
        Assert.Equal("0|0|0", Counts("FIRST", 5))
        Assert.Equal("1|1|1", Counts("SECOND", 6))

        ' Single fails unless exactly one file was written into _folder.
        Dim report = File.ReadAllText(Directory.GetFiles(_folder).Single())
        Assert.Contains("Report: DepositsOverShort", report)
        Assert.Contains("Format: PortableDocFormat", report)
        Assert.Contains("Parameter: CheckBookID | Checkbook ID | StringField | FIRST", report)
        Assert.Contains("Parameter: ReconNumber | Reconciliation number | NumberField | 5", report)
        ' The report logs on with the fixture's server and the company database TWO.
        Assert.Contains("logon server=" & _sql.DataSource & " database=TWO user=sa", report)
    End Sub

    <Fact>
    Public Sub Reconcile_EndingBalanceCorrectedInItsField_PostsWithoutLoad()
        ' The ledger's service charge is before a cutoff that is before the statement date, and the
        ' bank's is on the statement date: the bank side counts up to the statement date.
        _sql.RunSql("UPDATE CM20500 SET StmntBal = 1200, CUTOFDAT = '2024-01-25' WHERE CHEKBKID = 'FIRST'; UPDATE TWO_BankTrxRec_WORK SET TRXDATE = '2024-01-24' WHERE TRXTYPE = 104")
        ' A refusal's message box is closed, so the test fails on the status bar.
        MainWindowDriver.OnMainWindow(_sql, "FIRST", Sub() Application.OpenForms.OfType(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Text.StartsWith("ezBank Rec -"))?.Close(),
                     Sub(frm)
                         ' 1200 is the StmntBal set above, 20 over the adjusted balance of 1180.
                         Assert.Equal(1200D, frm.BankEndingBalance.Value)

                         ' Typing 1180 into the field makes the bank side balance without
                         ' reloading the checkbook.
                         frm.BankEndingBalance.Text = "1,180.00"
                         frm.btnReconcile.PerformClick()
                         Assert.Equal("Checkbook FIRST: the reconciliation was posted.", frm.StatusBarGP.Text)
                     End Sub)

        ' The posted balance is the typed 1180, not the 1200 stored in CM20500.
        Assert.Equal({"1180"}, _sql.Rows("SELECT Last_Reconciled_Balance FROM CM00100 WHERE CHEKBKID = 'FIRST'"))
    End Sub

    <Fact>
    Public Sub DeleteReconciliation_OnTheMainWindow_ClearsOnlyThatCheckbook()
        OnMainWindow(Sub(frm)
                         frm.ddlCheckbookID.SelectedItem = "SECOND"
                         frm.btnDeleteReconciliation.PerformClick()
                         Assert.Equal("Checkbook SECOND: the reconciliation was deleted.", frm.StatusBarGP.Text)
                         ' Deleting empties the list on the window.
                         Assert.Equal(0, frm.DragNDropListViewGP.Items.Count)
                         Assert.Equal("0|0|0", Counts("SECOND", 6))
                         ' The checkbook's CM20500 row is removed.
                         Assert.Empty(_sql.Rows("SELECT RECONUM FROM CM20500 WHERE CHEKBKID = 'SECOND'"))

                         ' Load then starts the checkbook's next reconciliation.
                         frm.btnLoadReconciliation.PerformClick()
                         ' Loading writes a new CM20500 row for SECOND with Recond 0.
                         Assert.Equal({"0"}, _sql.Rows("SELECT Recond FROM CM20500 WHERE CHEKBKID = 'SECOND'"))
                         Assert.Equal("000-1200-00", frm.ReconciliationInfo.CheckbookAccountNumber)
                     End Sub)

        ' FIRST still has its seeded 4 work, 3 import and 3 matching rows.
        Assert.Equal("4|3|3", Counts("FIRST", 5))
        Assert.Equal({"5|0"}, _sql.Rows("SELECT RECONUM, Recond FROM CM20500 WHERE CHEKBKID = 'FIRST'"))
    End Sub

    ''' <summary>Each of the three balance rules refuses with the code's message and changes nothing.</summary>
    <Theory>
    <InlineData("UPDATE TWO_BankTrxRec_WORK SET ClrdAmt = 0 WHERE CHEKBKID = 'FIRST' AND TRXTYPE = 104")>
    <InlineData("UPDATE TWO_BankTrxImports_WORK SET ReconStat = 0 WHERE CHEKBKID = 'FIRST' AND SEQNUMBR = 3")>
    <InlineData("UPDATE CM20500 SET StmntBal = 1200 WHERE CHEKBKID = 'FIRST'")>
    Public Sub Reconcile_Unbalanced_IsRefusedAndPostsNothing(unbalance As String)
        ' Each case breaks one balance: it clears the 104 adjustment's cleared amount, un-marks
        ' import 3, or sets a 1200 statement balance. It runs before Snapshot, so the snapshot
        ' holds the state that the refusal must leave unchanged.
        _sql.RunSql(unbalance)
        Dim before = Snapshot()

        ' Calls ReconcileWindow directly, without the main window; ThrowsAny accepts any exception
        ' type.
        Dim refused = Assert.ThrowsAny(Of Exception)(Sub() Window().Reconcile("FIRST", New Reconciliation With {.CheckbookAccountNumber = "1234567"}))

        Assert.StartsWith("Sorry, you cannot push the reconcile into Great Plains until the GP Adjusted Balance", refused.Message)
        Assert.Equal(before, Snapshot())
        ' No report was exported, since the folder was never created.
        Assert.False(Directory.Exists(_folder))
    End Sub

    Private Sub OnMainWindow(test As Action(Of frmBankRec))
        MainWindowDriver.OnMainWindow(_sql, Nothing, Nothing, test)
    End Sub

    ''' <summary>
    ''' Joins the rows of three queries with "/" into one text, so a single Equal compares cleared
    ''' amounts, statuses and the row count of every table involved.
    ''' </summary>
    Private Function Snapshot() As String
        Return String.Join("/", _sql.Rows("SELECT CMRECNUM, ClrdAmt, Recond FROM CM20200 ORDER BY CMRECNUM").Concat(
               _sql.Rows("SELECT CHEKBKID, Recond, ClrdDepAmt FROM CM20500 ORDER BY CHEKBKID")).Concat(
               _sql.Rows("SELECT (SELECT COUNT(*) FROM CM20501), (SELECT COUNT(*) FROM TWO_BankTrxRec_WORK), (SELECT COUNT(*) FROM TWO_BankTrxRec_HIST), (SELECT COUNT(*) FROM TWO_BankTrxImports_WORK), (SELECT COUNT(*) FROM TWO_BankTrxImports_HIST), (SELECT COUNT(*) FROM TWO_BankTrxMatching_TEMP)")))
    End Function

    ''' <summary>The checkbook's work rows, import rows and its reconciliation's link rows.</summary>
    Private Function Counts(checkbookID As String, reconum As Integer) As String
        ' @p0 is used twice with one value; the query of three counts returns one row, such as
        ' "4|3|3".
        Return _sql.Rows("SELECT (SELECT COUNT(*) FROM TWO_BankTrxRec_WORK WHERE CHEKBKID = @p0), (SELECT COUNT(*) FROM TWO_BankTrxImports_WORK WHERE CHEKBKID = @p0), (SELECT COUNT(*) FROM TWO_BankTrxMatching_TEMP WHERE RECONUM = @p1)", checkbookID, reconum).Single()
    End Function

    Private Function Window() As ReconcileWindow
        ' A new window object with its own connection from the fixture.
        Return New ReconcileWindow With {.ConnCls = _sql.Connect()}
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Deletes recursively, because the report file may be inside.
        If Directory.Exists(_folder) Then Directory.Delete(_folder, True)
    End Sub
End Class
