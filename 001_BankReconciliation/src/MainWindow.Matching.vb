' Clears linked ledger (GP) and bank rows once their link's totals agree. MatchLinkedRecords reads
' the link IDs of the rows selected on each list. If neither side is flagged by IsMultiLinkIDs and
' the two sides match, it calls ValidateMatchTotals with checkedOnly False. When that passes, it
' detaches both lists' check handlers, marks and writes the cleared amounts row by row, and
' reattaches the handlers in a Finally block. AutoScroll moves focus and selection down past a
' checked row.
Imports System.Data.SqlClient
Imports EvtaNex.EzBankRec.Common
Imports System.Windows.Forms
Imports EvtaNex.EzBankRec.BankFormatter
Imports EvtaNex.EzBankRec.Configuration.Common
Imports System.Linq
Imports ProgressForm

Imports System.Collections.Generic
Imports BankReconciliation.BNK
Imports BankReconciliation.DragNDrop

Imports EvtaNex.EzBankRec.FileReader
Imports EvtaNex.Common


Partial Friend Class MainWindow

#Region "Sub Classes/Properties"

#Region "Methods"

#Region "  LV"
    ''' <summary>
    ''' Checks that the checked ledger rows and checked bank rows carrying the given link number
    ''' have equal net totals, and records the four column sums in results under that link number.
    ''' With checkedOnly False (Match) the link's rows count whether checked or not.
    ''' </summary>
    Friend Function ValidateMatchTotals(ByVal gplistview As DragAndDropListView, ByVal bklistview As DragAndDropListView, ByVal linkidnum As Integer, ByVal itemindex As Integer, ByRef results As Dictionary(Of Integer, Dictionary(Of String, Decimal)), ByVal e As System.EventArgs, Optional ByVal checkedOnly As Boolean = True) As Boolean
        Try
            Dim _linkIDnum As Integer = linkidnum
            ' Only checked rows (any rows when not checkedOnly) whose link ID text parses as an
            ' integer equal to the link number are taken. Other rows are skipped, but non-numeric
            ' sequence or amount text in a taken row throws.
            Dim _gpSelectedItems = From items In gplistview.Items.Cast(Of ListViewItem)() _
                                 Where (items.Checked.Equals(True) OrElse Not checkedOnly) AndAlso Integer.TryParse(items.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString()).Text, 0) AndAlso Integer.Parse(items.SubItems(ColumnHeaderNames.TrxLinkID.ToString()).Text).Equals(_linkIDnum) _
                                 Select items.Index, LinkID = CInt(items.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString()).Text), SequenceNumber = CInt(items.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString()).Text), DepAmount = CDec(items.SubItems(ColumnHeaderNames.TrxDepositAmount.ToString()).Text), PmtAmount = CDec(items.SubItems(ColumnHeaderNames.TrxPmtAmount.ToString()).Text)

            ' ToList runs the query once, so the sums below read a fixed list instead of scanning
            ' the ListView again, and any parse exception from a taken row is raised here.
            Dim gpList = _gpSelectedItems.ToList()
            Dim _bkSelectedItems = From items In bklistview.Items.Cast(Of ListViewItem)() _
                                 Where (items.Checked.Equals(True) OrElse Not checkedOnly) AndAlso Integer.TryParse(items.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString()).Text, 0) AndAlso Integer.Parse(items.SubItems(ColumnHeaderNames.TrxLinkID.ToString()).Text).Equals(_linkIDnum) _
                                 Select items.Index, LinkID = CInt(items.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString()).Text), SequenceNumber = CInt(items.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString()).Text), DepAmount = CDec(items.SubItems(ColumnHeaderNames.TrxDepositAmount.ToString()).Text), PmtAmount = CDec(items.SubItems(ColumnHeaderNames.TrxPmtAmount.ToString()).Text)

            Dim bkList = _bkSelectedItems.ToList()

            Dim results1 As Boolean = gpList.Sum(Function(f) f.DepAmount) = bkList.Sum(Function(f) f.DepAmount)
            Dim results2 As Boolean = gpList.Sum(Function(f) f.PmtAmount) = bkList.Sum(Function(f) f.PmtAmount)

            ' Net is deposits minus payments on each side.
            Dim gpNet As Decimal = Decimal.Subtract(gpList.Sum(Function(f) f.DepAmount), gpList.Sum(Function(f) f.PmtAmount))
            Dim bankNet As Decimal = Decimal.Subtract(bkList.Sum(Function(f) f.DepAmount), bkList.Sum(Function(f) f.PmtAmount))


            ' Convert.ToBoolean of a Decimal is True for any nonzero value, so any difference in
            ' the nets fails the check. Because both flags are overwritten here, only the nets
            ' decide the result. For example, GP deposit 100 and payment 0 against bank deposit
            ' 150 and payment 50 gives nets of 100 and 100, so it passes even though the deposit
            ' sums differ.
            If Convert.ToBoolean(gpNet - bankNet) Then
                results1 = False : results2 = False
            Else
                results1 = True : results2 = True
            End If

            ' Add throws if results already holds this link number, so each call needs a
            ' dictionary without that key; MatchLinkedRecords passes a new one. The sums are
            ' recorded whether or not the check passes.
            results.Add(_linkIDnum, New Dictionary(Of String, Decimal) From {{"gpDep", gpList.Sum(Function(_gp) _gp.DepAmount)},
                                                                             {"gpPmt", gpList.Sum(Function(_gp) _gp.PmtAmount)},
                                                                             {"bkDep", bkList.Sum(Function(_bk) _bk.DepAmount)},
                                                                             {"bkPmt", bkList.Sum(Function(_bk) _bk.PmtAmount)}})

            If Not results1 Or Not results2 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' When the focused row is checked, moves focus and selection to the next row. It returns True
    ''' whenever it does not throw.
    ''' </summary>
    Public Function AutoScroll(ByVal sender As ListView) As Boolean
        Try
            If (Not IsNothing(sender.FocusedItem)) Then
                If (sender.FocusedItem.Checked) Then
                    ' Skips the move when the focused row is the last one, so idx + 1 stays within
                    ' Items.
                    If ((sender.FocusedItem.Index + 1) <= (sender.Items.Count - 1)) Then
                        Dim idx As Integer = sender.FocusedItem.Index
                        sender.FocusedItem.Selected = False
                        sender.Items(idx + 1).Focused = True
                        sender.Items(idx + 1).Selected = True
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region

#Region "Match and clear"
    Public Sub MatchLinkedRecords(ByVal frm As frmBankRec, ByVal checkbookid As String)
        Try
            Dim gpList As DragAndDropListView = frm.DragNDropListViewGP
            Dim bankList As DragAndDropListView = frm.DragAndDropListViewBank
            Dim lnkidGP, lnkidBK As IEnumerable(Of Integer)

            lnkidGP = gpList.SelectedItems.Cast(Of ListViewItem).Select(Function(l) l).GetLinkIDs
            lnkidBK = bankList.SelectedItems.Cast(Of ListViewItem).Select(Function(l) l).GetLinkIDs

            ' A missing ID set on either side stops the match with a LinkingException.
            If lnkidGP Is Nothing OrElse lnkidBK Is Nothing Then
                Throw New LinkingException(Messages.LinkError)
            End If


            ' If either side is flagged multi-link or the IDs do not match, the method returns
            ' without matching and without an error.
            If Not lnkidGP.IsMultiLinkIDs AndAlso Not lnkidBK.IsMultiLinkIDs Then
                If lnkidGP.LinkIDsMatch(lnkidBK) Then

                    Dim resultsValidate As New Dictionary(Of Integer, Dictionary(Of String, Decimal))
                    Dim itemindex As Integer = gpList.GetAtLeastOnItemIndexFromListViews(bankList)

                    ' Take(1).SingleOrDefault gives a side's first link ID, or 0 when it has none;
                    ' the larger of the two is validated. Because checkedOnly is False, every row
                    ' carrying the link counts, whether checked or not.
                    If ValidateMatchTotals(gpList, bankList, Math.Max(lnkidGP.Take(1).SingleOrDefault(), lnkidBK.Take(1).SingleOrDefault()), itemindex, results:=resultsValidate, e:=New EventArgs, checkedOnly:=False) Then '<---valid, and do it...

                        ' Detaching the handlers keeps the marking and checking below from raising
                        ' ItemCheck and ItemChecked. Those events would otherwise run the form's
                        ' per-row validation and cleared-amount updates for each row.
                        gpList.RemoveLVCheckedHandler(frm)
                        gpList.RemoveLVCheckHandler(frm)

                        bankList.RemoveLVCheckedHandler(frm)
                        bankList.RemoveLVCheckHandler(frm)

                        Try
                            'now do the match here
                            For Each gpItem In gpList.Items.Cast(Of ListViewItem).Where(AddressOf IsGPItemValidSelected)

                                Dim gp As ListViewItem = gpItem
                                gp.MarkGPListViewItem
                                ' Each update gets its own ConnCls.Clone() connection. Both loops
                                ' use the GP side's first link ID, not the value that was
                                ' validated.
                                DataAccessHelper.UpdateGPClearedAmounts(ConnCls.Clone(), gp, lnkidGP.Take(1).SingleOrDefault(), checkbookid)
                            Next

                            For Each bklist In bankList.Items.Cast(Of ListViewItem).Where(AddressOf IsBKItemValidSelected)
                                Dim bk As ListViewItem = bklist
                                ' Bank rows are checked directly while their handlers are
                                ' detached, so no check event logic runs for them.
                                bk.Checked = True

                                DataAccessHelper.UpdateBKClearedAmounts(ConnCls.Clone(), bk, lnkidGP.Take(1).SingleOrDefault(), checkbookid)
                            Next

                        Catch ex As Exception
                            Throw ex
                        Finally
                            ' The handlers are reattached even when an update throws, so check
                            ' validation on both lists resumes.
                            gpList.AddLVCheckedHandler(frm)
                            gpList.AddLVCheckHandler(frm)
                            bankList.AddLVCheckedHandler(frm)
                            bankList.AddLVCheckHandler(frm)
                        End Try

                    Else
                        ' Link totals that differ are reported as a MatchingException carrying
                        ' Messages.MatchError.
                        Throw New MatchingException(Messages.MatchError)
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
#End Region

#End Region

End Class
