Imports System.IO
Imports BankReconciliation
Imports DevComponents.AdvTree
Imports TestSupport

''' <summary>
''' Importing a bank statement on the main window as the user does it, against the SQL Server
''' stand-in: a delimited file (the canonical six columns, comma or tab) and an OFX file go into the
''' checkbook's bank import work table, its history and the bank list; the import history lists the
''' imports, reloads one into the bank lines and deletes one.
''' </summary>
Public Class ImportTests
    Implements IClassFixture(Of SqlServerFixture)

    ''' <summary>
    ''' Canonical column order of the delimited files; the tab test swaps its commas for tabs, so
    ''' both delimiters share one header.
    ''' </summary>
    Private Const Header As String = "Type,DocumentNumber,TrxDate,DepositAmount,PaymentAmount,Description"
    ''' <summary>
    ''' xUnit hands the same fixture instance to every test of the class, so the constructor below
    ''' must reset the tables each test touches.
    ''' </summary>
    Private ReadOnly _sql As SqlServerFixture
    ''' <summary>
    ''' Paths of the temporary files made by NewFile, deleted when OnMainWindow finishes, whether
    ''' the test passes or fails.
    ''' </summary>
    Private ReadOnly _files As New List(Of String)

    Public Sub New(sql As SqlServerFixture)
        _sql = sql
        ' The company list is written to the fixture's system database; the other statements run
        ' against its default database.
        _sql.RunSql("DELETE FROM SY01500; INSERT INTO SY01500 (CMPANYID, CMPNYNAM, INTERID) VALUES (1, 'Fabrikam, Inc.', 'TWO')", SqlServerFixture.SystemDatabase)
        ' One checkbook and its reconciliation 7, with Recond 0; the OFX test expects this number
        ' on every history line it writes.
        _sql.RunSql("DELETE FROM CM00100; DELETE FROM CM20500; DELETE FROM TWO_BankTrxImports_WORK; DELETE FROM TWO_BankTrxImports_HIST;
            INSERT INTO CM00100 (CHEKBKID, DSCRIPTN) VALUES ('FIRSTBANK', 'First Bank operating');
            INSERT INTO CM20500 (CHEKBKID, RECONUM, Recond, StmntDate, StmntBal, CUTOFDAT) VALUES ('FIRSTBANK', 7, 0, '2026-11-30', 16000, '2026-11-30')")
    End Sub

    <Fact>
    Public Sub CommaFile_ThreeLinesLandInTheWorkTableHistoryAndBankList()
        ' The quoted last field keeps its inner comma and loses its quotes, as the description
        ' assertion below expects.
        Dim csv = NewFile(".csv", Header,
                          "DEP,D1001,11/05/2026,1500.00,0,Customer deposit",
                          "CHK,1002,11/06/2026,0,250.00,""Acme Supplies, Inc.""",
                          "INC,INT1126,11/30/2026,1.25,0,Interest paid")
        OnMainWindow(Sub(frm)
                         ' As these tests use it, the second argument is 2 for the comma file, 3
                         ' for the OFX file and 1 for the tab files.
                         frm.ImportFile(csv, 2)
                         Assert.Equal("Imported " & Path.GetFileName(csv) & ".", frm.StatusBarBank.Text)

                         Assert.Equal({"D1001", "1002", "INT1126"}, Cells(frm.DragAndDropListViewBank, "TrxDocNumber"))
                         Assert.Equal({"DEP", "CHK", "INC"}, Cells(frm.DragAndDropListViewBank, "TrxType"))
                         Assert.Equal({"Customer deposit", "Acme Supplies, Inc.", "Interest paid"}, Cells(frm.DragAndDropListViewBank, "TrxDescription"))
                         ' Amounts are shown with a thousands separator and two decimals, so
                         ' 1500.00 reads "1,500.00".
                         Assert.Equal({"1,500.00", "0.00", "1.25"}, Cells(frm.DragAndDropListViewBank, "TrxDepositAmount"))
                         Assert.Equal({"0.00", "250.00", "0.00"}, Cells(frm.DragAndDropListViewBank, "TrxPmtAmount"))
                         frm.DragAndDropListViewBank.Items(0).Selected = True
                         frm.DragAndDropListViewBank.Items(2).Selected = True
                         ' Items 0 and 2 are the two deposits: their count is 2 and their total
                         ' 1500 + 1.25 = 1501.25; the check's 250 is a payment and stays out.
                         Assert.Equal(2D, frm.txtSelectedItemCountDepBK.Value)
                         Assert.Equal(1501.25D, frm.txtSelectedItemTotalsDepBK.Value)
                     End Sub)
        ' SEQNUMBR runs from 1 in file order, dates are stored without time, and each row is
        ' compared as its pipe-joined values.
        Assert.Equal({"1|DEP|2026-11-05|1500|0", "2|CHK|2026-11-06|0|250", "3|INC|2026-11-30|1.25|0"},
                     _sql.Rows("SELECT SEQNUMBR, TRXTYPESTRING, TRXDATE, DepAmt, TRXAMNT FROM TWO_BankTrxImports_WORK ORDER BY SEQNUMBR"))
        ' The history holds the same lines under the same Import ID.
        Assert.Equal(_sql.Rows("SELECT Import_ID, SEQNUMBR, DOCNUMBR FROM TWO_BankTrxImports_WORK ORDER BY SEQNUMBR"),
                     _sql.Rows("SELECT Import_ID, SEQNUMBR, DOCNUMBR FROM TWO_BankTrxImports_HIST ORDER BY SEQNUMBR"))
    End Sub

    <Fact>
    Public Sub OfxFile_CheckDepositAndFeeTakeTheirMappedTypes()
        ' The CHECK line has a time and zone after its date, the other two a bare date; all three
        ' must still read as plain dates.
        Dim ofx = NewFile(".ofx", "OFXHEADER:100", "DATA:OFXSGML", "VERSION:102", "",
                          "<OFX><BANKMSGSRSV1><STMTTRNRS><STMTRS><CURDEF>USD<BANKTRANLIST><DTSTART>20261101<DTEND>20261130",
                          "<STMTTRN><TRNTYPE>CHECK<DTPOSTED>20261106120000.000[-5:EST]<TRNAMT>-250.00<FITID>20261106001<CHECKNUM>1002<NAME>ACME SUPPLIES</STMTTRN>",
                          "<STMTTRN><TRNTYPE>DEP<DTPOSTED>20261105<TRNAMT>1500.00<FITID>20261105001<NAME>DEPOSIT</STMTTRN>",
                          "<STMTTRN><TRNTYPE>FEE<DTPOSTED>20261130<TRNAMT>-12.50<FITID>20261130001<MEMO>MONTHLY FEE &amp; CHARGES</STMTTRN>",
                          "</BANKTRANLIST></STMTRS></STMTTRNRS></BANKMSGSRSV1></OFX>")
        OnMainWindow(Sub(frm)
                         ' Choice 3 is the OFX format.
                         frm.ImportFile(ofx, 3)
                         Assert.Equal("Imported " & Path.GetFileName(ofx) & ".", frm.StatusBarBank.Text)

                         ' OFX types are mapped: CHECK to CHK, DEP to DEP, FEE to DEC.
                         Assert.Equal({"CHK", "DEP", "DEC"}, Cells(frm.DragAndDropListViewBank, "TrxType"))
                         ' The document number is CHECKNUM when the line has one, otherwise FITID.
                         Assert.Equal({"1002", "20261105001", "20261130001"}, Cells(frm.DragAndDropListViewBank, "TrxDocNumber"))
                         ' The description comes from NAME, or from MEMO when NAME is absent, with
                         ' the escaped ampersand turned back into "&".
                         Assert.Equal({"ACME SUPPLIES", "DEPOSIT", "MONTHLY FEE & CHARGES"}, Cells(frm.DragAndDropListViewBank, "TrxDescription"))
                         ' The CHECK line's date with a time and zone still shows as the date
                         ' alone, 11/06/2026.
                         Assert.Equal({"11/06/2026", "11/05/2026", "11/30/2026"}, Cells(frm.DragAndDropListViewBank, "TrxDate"))
                     End Sub)
        ' Negative TRNAMT becomes a positive payment in TRXAMNT (-250.00 gives 250, -12.50 gives
        ' 12.5); positive amounts go to DepAmt.
        Assert.Equal({"1|CHK|0|250", "2|DEP|1500|0", "3|DEC|0|12.5"},
                     _sql.Rows("SELECT SEQNUMBR, TRXTYPESTRING, DepAmt, TRXAMNT FROM TWO_BankTrxImports_WORK ORDER BY SEQNUMBR"))
        ' Its history lines carry the open reconciliation's number.
        Assert.Equal({"7", "7", "7"}, _sql.Rows("SELECT RECONUM FROM TWO_BankTrxImports_HIST"))
    End Sub

    <Fact>
    Public Sub TabFile_BadDateAndAmountTakeTheDefaults_AnExistingImportIsAppendedReplacedOrKept()
        ' The first line's date is not valid when read month first, and "n/a" is no amount; the
        ' second line has a time on its date and an empty deposit.
        Dim tab = NewFile(".txt", Header.Replace(","c, vbTab),
                          String.Join(vbTab, "CHK", "1003", "31/11/2026", "0", "n/a", "Bad date and amount"),
                          String.Join(vbTab, "WDL", "ATM7", "11/20/2026 10:15", "", "40.00", "Cash"))
        ' Ledger check 301 for 40 lets the end of the test link, clear and then watch the reset of
        ' a GP line.
        _sql.RunSql("DELETE FROM CM20200; DELETE FROM TWO_BankTrxRec_WORK; DELETE FROM TWO_BankTrxMatching_TEMP;
            INSERT INTO CM20200 (CMRECNUM, CHEKBKID, CMTrxNum, CMTrxType, TRXDATE, TRXAMNT, paidtorcvdfrom, DSCRIPTN) VALUES (301, 'FIRSTBANK', '0991', 3, '2026-11-20', 40, 'Supplier', 'Check')")
        OnMainWindow(Sub(frm)
                         ' A file of its header alone imports nothing, without an error.
                         Dim headerOnly = NewFile(".txt", Header.Replace(","c, vbTab))
                         ' A file of its header alone must still report success and leave the work
                         ' table empty, so the next import asks no question.
                         frm.ImportFile(headerOnly, 1)
                         Assert.Equal("Imported " & Path.GetFileName(headerOnly) & ".", frm.StatusBarBank.Text)

                         frm.ImportFile(tab, 1)
                         ' The bad date falls back to 1900-01-01 and the bad amount to 0; the time
                         ' is dropped and the empty deposit reads as 0.
                         Assert.Equal({"1|CHK|1900-01-01|0|0", "2|WDL|2026-11-20|0|40"},
                                      _sql.Rows("SELECT SEQNUMBR, TRXTYPESTRING, TRXDATE, DepAmt, TRXAMNT FROM TWO_BankTrxImports_WORK ORDER BY SEQNUMBR"))

                         ' The checkbook has lines now: the user is asked to delete, cancel or append.
                         Answer("Append")
                         frm.ImportFile(tab, 1)
                         Assert.Equal({"1", "2", "3", "4"}, _sql.Rows("SELECT SEQNUMBR FROM TWO_BankTrxImports_WORK ORDER BY SEQNUMBR"))
                         Assert.Equal(4, frm.DragAndDropListViewBank.Items.Count)

                         Answer("Cancel")
                         ' Cancel writes nothing: the four rows stay and only the status bar
                         ' changes.
                         frm.ImportFile(tab, 1)
                         Assert.Equal("Operation cancelled at user request", frm.StatusBarBank.Text)
                         Assert.Equal(4, _sql.Rows("SELECT SEQNUMBR FROM TWO_BankTrxImports_WORK").Length)

                         Answer("Delete")
                         ' Delete clears the work table first, so numbering starts over at 1.
                         frm.ImportFile(tab, 1)
                         Assert.Equal({"1", "2"}, _sql.Rows("SELECT SEQNUMBR FROM TWO_BankTrxImports_WORK ORDER BY SEQNUMBR"))

                         ' Ledger check 301 is linked and cleared to bank line 2 (link 1); Load shows it checked.
                         _sql.RunSql("UPDATE TWO_BankTrxRec_WORK SET LinkID = 1, ClrdAmt = 40, RANKINGVALUE = 1; UPDATE TWO_BankTrxImports_WORK SET LinkID = 1, ReconStat = 1 WHERE SEQNUMBR = 2;
                             INSERT INTO TWO_BankTrxMatching_TEMP (LinkID, RECONUM, RCRDTYPE, GPSequenceNumber, BankSequenceNumber) VALUES (1, 7, 0, 301, 2)")
                         ' Loading the reconciliation reads the link just written into the
                         ' database.
                         frm.btnLoadReconciliation.PerformClick()
                         ' Item 0 is the only ledger line, check 301.
                         Assert.True(frm.DragNDropListViewGP.Items(0).Checked)
                         ' A comma file read as tab-delimited fails after the lines are deleted: the bank list shows none,
                         ' and the GP list shows the check's link reset at once.
                         Answer("Delete")
                         ' Read with the tab choice, each comma line is one field, so the reading
                         ' fails; the Delete already done is not undone.
                         frm.ImportFile(NewFile(".csv", Header, "DEP,D1001,11/05/2026,1500.00,0,Customer deposit"), 1)
                         ' The exception's message goes to the status bar rather than out of
                         ' ImportFile.
                         Assert.Equal("Index was outside the bounds of the array.", frm.StatusBarBank.Text)
                         Assert.Empty(_sql.Rows("SELECT SEQNUMBR FROM TWO_BankTrxImports_WORK"))
                         Assert.Equal(0, frm.DragAndDropListViewBank.Items.Count)
                         Assert.False(frm.DragNDropListViewGP.Items(0).Checked)
                         ' The ledger row's LinkID and ClrdAmt are both back to 0 in the database,
                         ' as well as in the list.
                         Assert.Equal({"301|0|0"}, _sql.Rows("SELECT CMRECNUM, LinkID, ClrdAmt FROM TWO_BankTrxRec_WORK"))
                     End Sub)
    End Sub

    <Fact>
    Public Sub History_ListsTheImports_ReloadsOneAndDeletesAnother()
        ' Two imports in the history: the first with two lines, the second with one; Reload and
        ' Delete in WorkHistory act on them.
        _sql.RunSql("INSERT INTO TWO_BankTrxImports_HIST (Import_ID, CHEKBKID, SEQNUMBR, RECONUM, TRXTYPESTRING, DOCNUMBR, TRXDATE, DepAmt, TRXAMNT, DSCRIPTN, RANKINGVALUE, LinkID) VALUES
              ('1001202610000', 'FIRSTBANK', 1, 0, 'DEP', 'D0901', '2026-10-02', 800, 0, 'October deposit', 0, 0),
              ('1001202610000', 'FIRSTBANK', 2, 0, 'CHK', '0977', '2026-10-20', 0, 95, 'October check', 0, 0),
              ('1101202610000', 'FIRSTBANK', 1, 0, 'CHK', '0990', '2026-11-03', 0, 120, 'November check', 0, 0)")
        ' The current bank lines: line 3 is linked to two ledger deposits (link 1, cleared), line 2 has a bank-only link 3;
        ' ledger check 303 has a one-sided link 2.
        _sql.RunSql("DELETE FROM CM20200; DELETE FROM TWO_BankTrxRec_WORK; DELETE FROM TWO_BankTrxMatching_TEMP;
            INSERT INTO CM20200 (CMRECNUM, CHEKBKID, CMTrxNum, CMTrxType, TRXDATE, TRXAMNT, paidtorcvdfrom, DSCRIPTN) VALUES
              (301, 'FIRSTBANK', 'D1101', 1, '2026-11-02', 300, 'Customer', 'Deposit'), (302, 'FIRSTBANK', 'D1102', 1, '2026-11-02', 200, 'Customer', 'Deposit'),
              (303, 'FIRSTBANK', '0991', 3, '2026-11-04', 40, 'Supplier', 'Check');
            INSERT INTO TWO_BankTrxRec_WORK (Import_ID, RECONUM, CMRECNUM, SEQNUMBR, CHEKBKID, TRXTYPE, DOCNUMBR, TRXDATE, DepAmt, TRXAMNT, DSCRIPTN, ClrdAmt, clearedate, RANKINGVALUE, LinkID, ACTINDX) VALUES
              ('', 7, 301, 301, 'FIRSTBANK', 1, 'D1101', '2026-11-02', 300, 0, 'Deposit', 300, '1900-01-01', 1, 1, 0),
              ('', 7, 302, 302, 'FIRSTBANK', 1, 'D1102', '2026-11-02', 200, 0, 'Deposit', 200, '1900-01-01', 1, 1, 0),
              ('', 7, 303, 303, 'FIRSTBANK', 3, '0991', '2026-11-04', 0, 40, 'Check', 0, '1900-01-01', 0, 2, 0);
            INSERT INTO TWO_BankTrxImports_WORK (Import_ID, CHEKBKID, SEQNUMBR, TRXTYPESTRING, DOCNUMBR, TRXDATE, DepAmt, TRXAMNT, DSCRIPTN, LinkID, ReconStat, RANKINGVALUE) VALUES
              ('CUR', 'FIRSTBANK', 1, 'CHK', '0990', '2026-11-03', 0, 120, 'Check', 0, 0, 0), ('CUR', 'FIRSTBANK', 2, 'CHK', '0977', '2026-11-03', 0, 95, 'Check', 3, 0, 0),
              ('CUR', 'FIRSTBANK', 3, 'DEP', 'D1101', '2026-11-02', 500, 0, 'Deposit', 1, 1, 1), ('CUR', 'FIRSTBANK', 4, 'DEC', 'FEE', '2026-11-30', 0, 9, 'Fee', 0, 0, 0);
            INSERT INTO TWO_BankTrxMatching_TEMP (LinkID, RECONUM, RCRDTYPE, GPSequenceNumber, BankSequenceNumber) VALUES
              (1, 7, 0, 301, 3), (1, 7, 0, 302, 3), (2, 7, 1, 303, 0), (3, 7, 2, 0, 2)")
        ' Shared by the checks before and after History.
        Const ledgerLinks As String = "SELECT CMRECNUM, LinkID, ClrdAmt FROM TWO_BankTrxRec_WORK ORDER BY CMRECNUM"
        OnMainWindow(Sub(frm)
                         ' The links are intact when the lists are filled.
                         Assert.Equal({"301|1|300", "302|1|200", "303|2|0"}, _sql.Rows(ledgerLinks))
                         ' In these rows RCRDTYPE 0 pairs a ledger line with a bank line, 1 has
                         ' only a ledger sequence and 2 only a bank sequence; link 1 has two rows,
                         ' one per deposit.
                         Assert.Equal({"1", "1", "2", "3"}, _sql.Rows("SELECT LinkID FROM TWO_BankTrxMatching_TEMP ORDER BY LinkID"))
                         ' The user works the History dialog that the button shows, then closes it.
                         Dim failure As Exception = Nothing
                         ' The click blocks until History closes, so the dialog's work is queued
                         ' on the UI thread ahead of it and runs once the dialog pumps messages.
                         frm.BeginInvoke(New MethodInvoker(Sub()
                                                               Dim history = Application.OpenForms("ImportHistory")
                                                               Try
                                                                   ' A failure is kept rather than thrown, so History
                                                                   ' always closes in Finally and the click can return.
                                                                   WorkHistory(history)
                                                               Catch ex As Exception
                                                                   failure = ex
                                                               Finally
                                                                   ' Closing the dialog ends its modal loop; without it
                                                                   ' PerformClick below would never return.
                                                                   history.Close()
                                                               End Try
                                                           End Sub))
                         frm.btnImportHistory.PerformClick()
                         ' A failed assertion inside the dialog is rethrown here, on the test's
                         ' own path.
                         If failure IsNot Nothing Then Throw failure

                         ' Once History is closed both lists are filled again, and no other window stays open.
                         Assert.Equal({"D0901", "0977"}, Cells(frm.DragAndDropListViewBank, "TrxDocNumber"))
                         ' Only the main window may remain visible: the dialog and every message
                         ' box it raised are gone.
                         Assert.Equal({frm}, Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible))
                         ' The Reload removed lines 3 and 4 and replaced line 2: their match rows go, link 1's ledger lines are reset; the one-sided link stays.
                         Assert.Equal({"301|0|0", "302|0|0", "303|2|0"}, _sql.Rows(ledgerLinks))
                         ' Only the match row of link 2, which joins a ledger line to no bank
                         ' line, survives.
                         Assert.Equal({"2"}, _sql.Rows("SELECT LinkID FROM TWO_BankTrxMatching_TEMP"))
                     End Sub)
    End Sub

    Private Sub WorkHistory(history As Form)
        ' The tree is looked up by name among the dialog's top-level controls.
        Dim tree = CType(history.Controls("AdvTreeImports"), AdvTree)
        ' The root node groups the imports; each child is one import.
        Dim importNodes = tree.Nodes(0).Nodes.Cast(Of Node)().ToList()
        ' Each import's text is its Import ID and the dates of its lines: 10/02 and 10/20 for the
        ' first, 11/03 twice for the one-line second.
        Assert.Equal({"1001202610000    10/02/2026    10/20/2026", "1101202610000    11/03/2026    11/03/2026"}, importNodes.Select(Function(n) n.Text))

        ' Selecting an import lists its lines.
        tree.SelectedNode = importNodes(0)
        ' Selecting the node filled it with its two history lines.
        Assert.Equal(2, importNodes(0).Nodes.Count)
        ' StartsWith, because more columns follow the description.
        Assert.StartsWith("FIRSTBANK    DEP    D0901    October deposit", importNodes(0).Nodes(0).Text)

        ' The current lines are removed.
        Answer("Yes", "OK")
        ' "Yes" confirms removing the current bank lines and "OK" closes the message that follows.
        ClickButton(history, "btnReloadImport")
        ' The work table now holds only the first import's two lines, numbered 1 and 2.
        Assert.Equal({"1|D0901", "2|0977"}, _sql.Rows("SELECT SEQNUMBR, DOCNUMBR FROM TWO_BankTrxImports_WORK ORDER BY SEQNUMBR"))

        ' The second import, 1101202610000.
        tree.SelectedNode = tree.Nodes(0).Nodes(1)
        ClickButton(history, "btnDeleteImport")
        ' The tree is rebuilt from the history with one import left; Tag holds the Import ID.
        Assert.Equal({"1001202610000"}, tree.Nodes(0).Nodes.Cast(Of Node)().Select(Function(n) CStr(n.Tag)))
        ' Only the deleted import's history row is gone; both rows of the other import stay.
        Assert.Equal({"1001202610000", "1001202610000"}, _sql.Rows("SELECT Import_ID FROM TWO_BankTrxImports_HIST"))
        ' The rebuilt tree has no import selected: Reload asks for one.
        Assert.Null(tree.SelectedNode)
        ClickButton(history, "btnReloadImport")
        ' With no node selected, Reload stops at this message.
        Assert.Equal("You must select an Import ID from below.", history.Controls("StatusBarImports").Text)

        ' The root is no import: nothing is deleted.
        tree.SelectedNode = tree.Nodes(0)
        ' The root has no Import ID, so Delete stops at the same message.
        ClickButton(history, "btnDeleteImport")
        Assert.Equal("You must select an Import ID from below.", history.Controls("StatusBarImports").Text)
    End Sub

    Private Function NewFile(extension As String, ParamArray lines As String()) As String
        ' A GUID in "N" form (32 hex digits) gives each file its own name in the temp folder; the
        ' extension is kept as given.
        Dim name = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
        ' Each argument is one line of the file, so an empty argument writes an empty line.
        File.WriteAllLines(name, lines)
        ' Recorded so OnMainWindow deletes it, including the files made inside a test's callback.
        _files.Add(name)
        Return name
    End Function

    Private Shared Sub ClickButton(form As Form, name As String)
        ' Find searches every nested container; indexing throws if no control has the name, and
        ' CType throws if it is not a Button.
        CType(form.Controls.Find(name, True)(0), Button).PerformClick()
    End Sub

    ''' <summary>The buttons the user presses, in turn, on the next questions or message boxes the program shows.</summary>
    Private ReadOnly _answers As New Queue(Of String)

    Private Sub Answer(ParamArray buttons As String())
        ' Answers queue in order: a call answers one question, so "Yes", "OK" answers a question
        ' and then its message box.
        Array.ForEach(buttons, AddressOf _answers.Enqueue)
    End Sub

    ''' <summary>The main window with checkbook FIRSTBANK and its open reconciliation picked; the user answers the program's questions.</summary>
    Private Sub OnMainWindow(test As Action(Of frmBankRec))
        Try
            ' PlayAnswer is handed to the driver; the test runs on the window with FIRSTBANK
            ' picked.
            MainWindowDriver.OnMainWindow(_sql, "FIRSTBANK", AddressOf PlayAnswer, test)
        Finally
            ' Files are deleted even when the test fails.
            For Each f In _files
                File.Delete(f)
            Next
        End Try
    End Sub

    Private Sub PlayAnswer()
        ' With no answer queued, nothing is clicked and the open form stays for the test.
        If _answers.Count = 0 Then Return
        ' Only visible modal forms are asked: message boxes and questions the program shows.
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList()
            ' The "&" of a keyboard mnemonic is removed, so "&Yes" matches "Yes"; only the head of
            ' the queue is compared.
            Dim b = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(x) x.Text.Replace("&", "") = _answers.Peek())
            If b IsNot Nothing Then
                ' The answer is taken only when a button matched; otherwise it stays queued for a
                ' later form.
                _answers.Dequeue()
                b.PerformClick()
                ' One click per call, so a second form opened by the click waits for the next
                ' call.
                Return
            End If
        Next
    End Sub

    Private Shared Function AllControls(parent As Control) As IEnumerable(Of Control)
        ' Flattens the control tree depth first, each control before its children, so buttons
        ' inside panels are found too.
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function
End Class
