Imports System.IO
Imports BankReconciliation
Imports TestSupport

' The windows of the program's tests run one UI thread at a time (Mono's Windows Forms is not run from two at once).
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A checkbook on the main window as the user works it, against the SQL Server stand-in: the program
''' starts (Login, company), the user picks a checkbook, its reconciliation comes back (or Load starts
''' one), the GP list holds the ERP's transactions up to the cutoff and the bank list the imported lines
''' up to the statement date, with their totals; columns sort, the filters re-fill the lists, and the
''' process settings XML reaches the window.
''' </summary>
Public Class CheckbookTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' The shared database fixture; the constructor, which runs before each test, empties and
    ''' reseeds its tables.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture

    Public Sub New(sql As SqlServerFixture)
        _sql = sql
        ' One company row, whose INTERID is the company list that login reads from the system
        ' database.
        _sql.RunSql("DELETE FROM SY01500; INSERT INTO SY01500 (CMPANYID, CMPNYNAM, INTERID) VALUES (1, 'Fabrikam, Inc.', 'TWO')", SqlServerFixture.SystemDatabase)
        _sql.RunSql("DELETE FROM CM00100; DELETE FROM CM20200; DELETE FROM CM20500; DELETE FROM GL00105; DELETE FROM TWO_BankTrxImports_WORK; DELETE FROM TWO_BankTrxRec_WORK;
            INSERT INTO GL00105 (ACTINDX, ACTNUMST) VALUES (10, '000-1100-00');
            INSERT INTO CM00100 (CHEKBKID, DSCRIPTN, ACTINDX, Last_Reconciled_Date, Last_Reconciled_Balance) VALUES
              ('FIRSTBANK', 'First Bank operating', 10, '2026-10-31', 12500), ('NEWBANK', 'New account', 10, '1900-01-01', 0);
            INSERT INTO CM20200 (CMRECNUM, CHEKBKID, CMTrxNum, CMTrxType, TRXDATE, TRXAMNT, paidtorcvdfrom, DSCRIPTN) VALUES
              (101, 'FIRSTBANK', 'DEP0001', 1, '2026-11-03', 1500, 'Customer A', 'Deposit week 45'),
              (102, 'FIRSTBANK', 'CHK1001', 3, '2026-11-05', 250.75, 'Office Supply Co', 'Office supplies'),
              (103, 'FIRSTBANK', 'DEP0002', 1, '2026-11-12', 2200, 'Customer B', 'Deposit week 46'),
              (104, 'FIRSTBANK', 'CHK1002', 3, '2026-11-14', 980, 'Landlord LLC', 'Rent November'),
              (105, 'FIRSTBANK', 'CHK1003', 3, '2026-12-04', 310, 'Insurance Inc', 'Insurance December'),
              (106, 'FIRSTBANK', 'DEP0003', 1, '2026-12-07', 900, 'Customer D', 'Deposit week 50'),
              (201, 'NEWBANK', 'DEP9001', 1, '2026-11-10', 75, 'Customer E', 'Opening deposit');
            INSERT INTO CM20500 (CHEKBKID, RECONUM, Recond, StmntDate, StmntBal, CUTOFDAT) VALUES ('FIRSTBANK', 7, 0, '2026-11-30', 16000, '2026-11-30');
            INSERT INTO TWO_BankTrxImports_WORK (Import_ID, CHEKBKID, SEQNUMBR, TRXTYPESTRING, DOCNUMBR, TRXDATE, DepAmt, TRXAMNT, DSCRIPTN, LinkID, ReconStat, RANKINGVALUE) VALUES
              ('GENERIC', 'FIRSTBANK', 1, 'DEP', 'DEP0001', '2026-11-04', 1500, 0, 'DEPOSIT', 0, 1, 5),
              ('GENERIC', 'FIRSTBANK', 2, 'CHK', '1001', '2026-11-09', 0, 250.75, 'CHECK 1001', 0, 0, 0),
              ('GENERIC', 'FIRSTBANK', 3, 'DEP', 'DEP0002', '2026-11-13', 2200, 0, 'DEPOSIT', 0, 0, 0),
              ('GENERIC', 'FIRSTBANK', 4, 'CHK', '1002', '2026-11-18', 0, 980, 'CHECK 1002', 0, 0, 0),
              ('GENERIC', 'FIRSTBANK', 5, 'WDL', 'SVC', '2026-12-02', 0, 15, 'SERVICE CHARGE', 0, 0, 0)")
    End Sub

    <Fact>
    Public Sub PickCheckbook_ResumesItsReconciliation_FillsBothListsAndTotals()
        OnMainWindow(Sub(frm)
                         frm.ddlCheckbookID.SelectedItem = "FIRSTBANK"

                         ' The header comes from CM00100, its account number from GL00105 through
                         ' ACTINDX 10, and the dates, balance and number from the open CM20500
                         ' row.
                         Assert.Equal("First Bank operating", frm.CheckBookDesc.Text)
                         Assert.Equal("000-1100-00", frm.txtAccountNumber.Text)
                         Assert.Equal(#10/31/2026#, frm.dtLastReconcileDate.Value)
                         Assert.Equal(#11/30/2026#, frm.dtCutoffDate.Value.Date)
                         Assert.Equal(16000D, frm.BankEndingBalance.Value)
                         Assert.Equal(7D, frm.ReconciliationInfo.Reconum)
                         ' The ERP's lines up to the cutoff, the bank's up to the statement date.
                         Assert.Equal({"DEP0001", "CHK1001", "DEP0002", "CHK1002"}, Cells(frm.DragNDropListViewGP, "TrxDocNumber"))
                         ' Deposit amounts show formatted to two places, and checks show 0.00 in
                         ' the deposit column.
                         Assert.Equal({"1,500.00", "0.00", "2,200.00", "0.00"}, Cells(frm.DragNDropListViewGP, "TrxDepositAmount"))
                         Assert.Equal({"DEP0001", "1001", "DEP0002", "1002"}, Cells(frm.DragAndDropListViewBank, "TrxDocNumber"))
                         ' The marked bank deposit is cleared; nothing is cleared on the GP side yet.
                         Assert.Equal(1D, frm.txtClearedItemCountDepBK.Value)
                         Assert.Equal(1500D, frm.txtClearedTotalsDepBK.Value)
                         Assert.Equal(0D, frm.txtClearedTotalsDepGP.Value)
                         ' The difference is -1500, matching 0 cleared on the GP side less 1500 on
                         ' the bank side.
                         Assert.Equal(-1500D, frm.txtDepositsDifference.Value)

                         ' Items 1 and 3 are the two checks, CHK1001 and CHK1002: 250.75 + 980 =
                         ' 1230.75 over two selected payments.
                         frm.DragNDropListViewGP.Items(1).Selected = True
                         frm.DragNDropListViewGP.Items(3).Selected = True
                         Assert.Equal(2D, frm.txtSelectedItemCountPmtsGP.Value)
                         Assert.Equal(1230.75D, frm.txtSelectedItemTotalsPmtsGP.Value)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Load_StartsANewReconciliationFromTheHeader()
        OnMainWindow(Sub(frm)
                         ' NEWBANK has no open CM20500 row, so picking it fills no GP lines until
                         ' Load is clicked.
                         frm.ddlCheckbookID.SelectedItem = "NEWBANK"
                         Assert.Equal(0, frm.DragNDropListViewGP.Items.Count)

                         frm.dtStatementEndDate.Value = #11/30/2026#
                         frm.dtCutoffDate.Value = #11/30/2026#
                         frm.BankEndingBalance.Value = 75D
                         ' Load takes the statement date, cutoff and balance typed into the
                         ' header. The new row's Recond 0 and the non-zero Reconum show that an
                         ' open reconciliation was started.
                         frm.btnLoadReconciliation.PerformClick()

                         ' DEP9001 falls within the cutoff, so it is the only GP line.
                         Assert.Equal({"DEP9001"}, Cells(frm.DragNDropListViewGP, "TrxDocNumber"))
                         Assert.NotEqual(0D, frm.ReconciliationInfo.Reconum)
                         Assert.Equal({"75|2026-11-30"}, _sql.Rows("SELECT StmntBal, CUTOFDAT FROM CM20500 WHERE CHEKBKID = 'NEWBANK' AND Recond = 0"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub ColumnClick_SortsTheGPListByAmountAndTheBankListByDate()
        OnMainWindow(Sub(frm)
                         frm.ddlCheckbookID.SelectedItem = "FIRSTBANK"
                         Dim gp = frm.DragNDropListViewGP
                         Dim bank = frm.DragAndDropListViewBank

                         ' The handlers are called directly with a column index looked up by
                         ' column name, as a header click would pass it.
                         frm.DragNDropListViewGP_ColumnClick(gp, New ColumnClickEventArgs(gp.Columns("TrxPmtAmount").Index))
                         ' The two deposits have no payment amount, so their 0.00 values sort
                         ' first in ascending order.
                         Assert.Equal({"0.00", "0.00", "250.75", "980.00"}, Cells(gp, "TrxPmtAmount"))
                         Assert.Equal("Sorting by: [Payment Amount - Asc]", frm.StatusBarGP.Text)

                         ' A second click on the bank list's only sorted column turns it descending.
                         frm.DragAndDropListViewBank_ColumnClick(bank, New ColumnClickEventArgs(bank.Columns("TrxDate").Index))
                         ' The first click sorts the bank list ascending by date.
                         Assert.Equal({"11/04/2026", "11/09/2026", "11/13/2026", "11/18/2026"}, Cells(bank, "TrxDate"))
                         frm.DragAndDropListViewBank_ColumnClick(bank, New ColumnClickEventArgs(bank.Columns("TrxDate").Index))
                         Assert.Equal({"11/18/2026", "11/13/2026", "11/09/2026", "11/04/2026"}, Cells(bank, "TrxDate"))
                         Assert.Equal("Sorting by: [Date - Desc]", frm.StatusBarBank.Text)
                     End Sub)
    End Sub

    <Fact>
    Public Sub Filters_RefillTheBankAndGPLists()
        OnMainWindow(Sub(frm)
                         frm.ddlCheckbookID.SelectedItem = "FIRSTBANK"

                         ' Setting SelectedItem is enough to refill the list; no Load is clicked.
                         frm.DDLBankFilter.SelectedItem = "CHK"
                         Assert.Equal({"1001", "1002"}, Cells(frm.DragAndDropListViewBank, "TrxDocNumber"))
                         ' Every seeded bank line has LinkID 0, so Unlinked keeps all four lines
                         ' up to the statement date.
                         frm.DDLBankFilter.SelectedItem = "Unlinked"
                         Assert.Equal(4, frm.DragAndDropListViewBank.Items.Count)

                         ' DEP0003 is also a deposit but falls after the cutoff, so Dep leaves
                         ' two.
                         frm.DDLGPFilter.SelectedItem = "Dep"
                         Assert.Equal({"DEP0001", "DEP0002"}, Cells(frm.DragNDropListViewGP, "TrxDocNumber"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub ProcessSettingsXml_ColumnSizesReachTheLists()
        ' A copy of the shipped settings file is edited so that XML column 4 gets size 0 and
        ' column 5 gets size 140. A Replace that finds no match leaves the text as it was.
        Dim xml = Path.GetTempFileName()
        File.WriteAllText(xml, File.ReadAllText(frmBankRec.ProcessSettingsPath()) _
            .Replace("<Column Size=""-1"">4</Column>", "<Column Size=""0"">4</Column>") _
            .Replace("<Column Size=""-1"">5</Column>", "<Column Size=""140"">5</Column>"))
        Try
            OnMainWindow(Sub(frm)
                             ' The edited settings reach the window through OpenWindow before a
                             ' checkbook is picked, so the lists are filled with the new sizes.
                             frm.OpenWindow(frmBankRec.LoadProcessSettings(xml), "XXX-XXXX-XX")
                             frm.ddlCheckbookID.SelectedItem = "FIRSTBANK"
                             For Each list In {frm.DragNDropListViewGP, frm.DragAndDropListViewBank}
                                 ' Columns are zero-based here, so XML column 4 is Columns(3) and
                                 ' column 5 is Columns(4), in both lists.
                                 Assert.Equal(0, list.Columns(3).Width)
                                 Assert.Equal(140, list.Columns(4).Width)
                             Next
                         End Sub)
        Finally
            ' The temporary file is deleted even when an assertion inside the window fails.
            File.Delete(xml)
        End Try
    End Sub

    ''' <summary>
    ''' Every test runs its checks through the main-window driver against this fixture's database.
    ''' </summary>
    Private Sub OnMainWindow(test As Action(Of frmBankRec))
        MainWindowDriver.OnMainWindow(_sql, Nothing, Nothing, test)
    End Sub
End Class
