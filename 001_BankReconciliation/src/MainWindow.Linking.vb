' Links selected GP list entries with selected bank list entries for a checkbook reconciliation,
' and also sorts the bank list by clicked columns, deletes a checkbook's reconciliation records
' and opens the adjustment entry dialog. LinkRecords checks the selections and a date gap, then
' passes the selected rows to a business-layer Linking object and listens to its alert and
' auto-adjust events until linking ends. It finishes by highlighting the linked rows. The
' auto-adjust event leads to AutoAdjust, which shows a TransactionEntry dialog near the selection
' and raises an adjustment event when the dialog changed data. Each database operation here works
' on a clone of the window's ConnCls rather than on the shared connection.
Imports System.Collections.Generic
Imports EzBankRec.BankReconciliation.Configuration
Imports EzBankRec.BankFormatter
Imports EzBankRec.Common.Helpers
Imports EvtaNex
Imports EvtaNex.Logging
Imports EzBankRec.DataModel
Imports sProgress = ProgressForm.ProgressForm
Imports EzBankRec.ConfigProcessor
Imports EzBankRec.DataModel.EventArgz

Partial Class MainWindow

    ''' <summary>
    ''' Removes every reconciliation record held for the checkbook through a work handler. Any
    ''' result other than Success is turned into an exception carrying the handler's own error text,
    ''' so callers only need to catch.
    ''' </summary>
    Friend Sub DeleteBankReconciliation(ByVal nCheckbookID As String)
        Try
            Using BT As New BankTrxRecWorkHandler With {.ConnCls = DirectCast(Me.ConnCls.Clone(), Connection)}
                BT.Action = BankTrxRecWorkHandler.Actions.DeleteRecord

                If BT.DeleteAllRecords(nCheckbookID) <> WorkResult.Success Then
                    Throw New myException(BT.ErrorMessage)
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Sorting is single-column by default, and holding Ctrl while clicking a header adds that
    ''' column to a multi-column sort. The sort is done by a GPListView helper, and the status bar
    ''' shows the resulting indicator text.
    ''' </summary>
    Friend Sub ManageBankSortStates(ByRef sender As Object, ByVal e As ColumnClickEventArgs, ByRef columnSortState As ColumnSort(), ByRef listview As DragNDrop.DragAndDropListView, ByRef sortmanager As dravonix.ListViewSortManager, ByVal statusbar As StatusBar)
        Try
            Dim myHeaderText As String = String.Empty

            If (Control.ModifierKeys And Keys.Control) > 0 Then
                SetSortState(columnSortState, e)
            Else
                ' Without Ctrl, any other column that still has a nonzero sort sequence means an
                ' earlier sort is active, so all states are cleared first. For example, if column
                ' 2 was sorted and column 4 is now clicked, column 2 is reset and column 4 alone
                ' drives the order.
                If (From s As ColumnSort In columnSortState Where s.ColumnNumber <> e.Column AndAlso s.SortSequence <> 0 Select s.ColumnNumber).Count >= 1 Then
                    columnSortState = ClearSortStates(columnSortState, listview)
                End If
                SetSortState(columnSortState, e)
            End If

            ' The status bar is updated before the rows are reordered, from the same sort-state
            ' array the helper then uses.
            statusbar.Text = SetIndicator(columnSortState)
            Using GPLv As New GPListView With {.ConnCls = DirectCast(Me.ConnCls.Clone(), Connection)}
                GPLv.SortListView(sortmanager, columnSortState, listview)
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Friend Sub FilterListView(ByVal sender As Object, ByVal e As EventArgs, ByVal listview As DragNDrop.DragAndDropListView, ByVal listviewitemsstate As ListviewItemsState)

    End Sub

    ''' <summary>
    ''' A link may join rows from both lists or from only one of them. The checks below run before
    ''' any database work, so a failed check or a user cancel leaves nothing written.
    ''' </summary>
    Friend Sub LinkRecords(ByRef nGPListView As DragNDrop.DragAndDropListView,
                           ByRef nBankListView As DragNDrop.DragAndDropListView,
                           ByVal nCheckbookID As String, ByVal nColoredListGP As List(Of Integer),
                           ByVal nColoredListBank As List(Of Integer), ByVal nColor As Color,
                           ByVal nStatusBar As StatusBar,
                           ByVal nAutoMatch As Boolean, ByRef nReconciliation As Reconciliation, ByVal accountformat As String)

        Try
            Dim LvGp As ListView.SelectedListViewItemCollection = nGPListView.SelectedItems
            Dim LvBk As ListView.SelectedListViewItemCollection = nBankListView.SelectedItems

            Dim defaultAutoAdjustValue As Boolean = True
            Dim autoMatchWhichListView As ListViewSelection = ListViewSelection.Both

            ' FormStatusBar must be set before linking starts, because Linking_OnMessageAlert
            ' writes alert text to it while linking runs.
            If nStatusBar IsNot Nothing Then
                FormStatusBar = nStatusBar
            Else
                Throw New ArgumentException(message:="nStatusBar")
            End If

            If String.IsNullOrEmpty(accountformat) Then
                Throw New ArgumentNullException(paramName:="accountFormat")
            End If

            If String.IsNullOrEmpty(nCheckbookID) Then
                Throw New ArgumentException(message:="The Checkbook ID cannot be null or empty.", paramName:="nCheckbookID")
            End If

            ' The auto-match side is Both when each list has a selection and GP when only GP does.
            ' It is Bank otherwise, which includes the case where neither list has a selection.
            If LvGp.Count = 0 Or LvBk.Count = 0 Then
                defaultAutoAdjustValue = False
            End If

            If LvGp.Count > 0 And LvBk.Count > 0 Then
                autoMatchWhichListView = ListViewSelection.Both
            ElseIf LvGp.Count > 0 Then
                autoMatchWhichListView = ListViewSelection.GP
            Else
                autoMatchWhichListView = ListViewSelection.Bank
            End If

            ' A TrxLinkID of 0 marks a row that is not yet linked, and any nonzero value rejects
            ' the whole request. The cell text goes through CInt, so a non-numeric cell raises a
            ' cast error instead of this message.
            If (From GP As ListViewItem In (From o As ListViewItem In LvGp
                                            Select o)
                Where CInt(GP.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text) <> 0
            Select GP.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text).Count > 0 Then
                Throw New ArgumentException(message:="You have attempted to re-link a record that has already been linked.", paramName:="nGPListView")
            End If

            If (From BK As ListViewItem In (From O As ListViewItem In LvBk
                                            Select O)
                Where CInt(BK.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text) <> 0
            Select BK.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text).Count > 0 Then
                Throw New ArgumentException(message:="You have attempted to re-link a record that has already been linked.", paramName:="nBankListView")
            End If

            'Load 'Max transaction date' form values
            Dim NumberOfDays As Integer = ProcessSettings.DepositDaysWarning

            '5.10 November 4, 2015 - Added a check to determine the Maximum number of days before giving a warning to the user 
            Dim LatestGPMember As Date
            Dim LatestBankMember As Date

            ' The date-gap warning only applies when both sides are selected, and it compares the
            ' latest date on each side. With NumberOfDays at 5 and a latest bank date of day D, a
            ' latest GP date of D+5 or later prompts the user, while D+4 passes silently.
            If LvBk.Count > 0 AndAlso LvGp.Count > 0 Then
                LatestBankMember = (From BK As ListViewItem In (From o As ListViewItem In LvBk
                                                              Select o)
                                  Select CDate(BK.SubItems(ColumnHeaderNames.TrxDate.ToString).Text)).Max

                LatestGPMember = (From GP As ListViewItem In (From O As ListViewItem In LvGp
                                                                Select O)
                                    Select CDate(GP.SubItems(ColumnHeaderNames.TrxDate.ToString).Text)).Max

                If LatestGPMember >= DateAdd(DateInterval.Day, NumberOfDays, LatestBankMember) Then
                    ' The three branches differ only in wording: plural when several GP rows are
                    ' selected and singular otherwise. Answering No throws, which abandons the
                    ' link before anything is saved.
                    If LvGp.Count > 1 And LvBk.Count > 1 Then
                        If MessageBox.Show("At least one of the dates of the GP transactions is equal to or exceeds " & NumberOfDays.ToString & " days over the largest date of the Bank transactions, are you sure you want to link this ?", "Error message", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.No Then
                            Throw New Exception("Linking cancelled by user")
                        End If
                    ElseIf LvGp.Count > 1 And LvBk.Count = 1 Then
                        If MessageBox.Show("At least one of the dates of the GP transactions is equal to or exceeds " & NumberOfDays.ToString & " days over the largest date of the Bank transactions, are you sure you want to link this ?", "Error message", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.No Then
                            Throw New Exception("Linking cancelled by user")
                        End If
                    Else
                        If MessageBox.Show("The date of the GP transaction is equal to or exceeds " & NumberOfDays.ToString & " days over the Bank transaction, are you sure you want to link this ?", "Error message", MessageBoxButtons.YesNo, MessageBoxIcon.Error) = Windows.Forms.DialogResult.No Then
                            Throw New Exception("Linking cancelled by user")
                        End If
                    End If
                End If

            End If

            Try

                Dim gpTotals As New Dictionary(Of String, Decimal)
                Dim bkTotals As New Dictionary(Of String, Decimal)

                ' The cloned connection is disposed when this block ends, and it outlives the
                ' Linking object that uses it.
                Using BLConnection As Connection = DirectCast(Me.ConnCls.Clone(), Connection)
                    ' The GP cutoff date becomes CutOffDate and the bank cutoff date becomes
                    ' StatementDate. Linking_OnAutoAdjust maps them back the same way when it
                    ' rebuilds a Reconciliation.
                    Dim reconInfo As New Models.Reconciliation With {.CheckBookID = nCheckbookID,
                                     .CutOffDate = nReconciliation.CutoffDateGP,
                                     .StatementDate = nReconciliation.CutoffDateBank,
                                     .ReconNumber = CInt(nReconciliation.Reconum),
                                     .AccountNumber = nReconciliation.CheckbookAccountNumber,
                                     .BankBalance = nReconciliation.BankEndingBalance}

                    Using linking As New EzBankRec.BAL.Linking(BLConnection, nCheckbookID, reconInfo, accountformat)
                        ' The handlers are attached only for this call, and the Finally block
                        ' detaches them whether linking succeeds or throws, so the form does not
                        ' stay subscribed to a disposed object.
                        AddHandler linking.OnMessageAlert, AddressOf Linking_OnMessageAlert
                        AddHandler linking.OnAutoAdjust, AddressOf Linking_OnAutoAdjust


                        Try
                            linking.LinkRecords(LvGp.Cast(Of ListViewItem), LvBk.Cast(Of ListViewItem), defaultAutoAdjustValue)

                            ' Auto-match runs only when the first totals check passes and the
                            ' caller asked for it. The totals are then checked again with the
                            ' third argument False, and the result of that second check is not
                            ' tested.
                            If linking.ValidateLinkTotals(nGPListView, nBankListView, True) Then
                                If nAutoMatch Then
                                    linking.AutoMatchLinkedItems(autoMatchWhichListView, LvGp.Cast(Of ListViewItem), LvBk.Cast(Of ListViewItem))
                                    linking.ValidateLinkTotals(nGPListView, nBankListView, False)
                                End If
                            End If

                            ' The totals dictionaries are copied out while the Linking object is
                            ' still alive.
                            gpTotals = linking.GPLinkTotals
                            bkTotals = linking.BKLinkTotals
                        Catch ex As Exception
                            Logger.WriteLineException(ex)
                            Throw
                        Finally
                            RemoveHandler linking.OnMessageAlert, AddressOf Linking_OnMessageAlert
                            RemoveHandler linking.OnAutoAdjust, AddressOf Linking_OnAutoAdjust
                        End Try

                    End Using

                    ' Highlighting starts from the first selected GP row, or from the first
                    ' selected bank row when no GP row is selected.
                    If LvGp.Count > 0 Then
                        HightlightLinkRecords(LvGp.Item(0), nGPListView, nBankListView, nColoredListGP, nColoredListBank, nCheckbookID, nColor, nStatusBar)
                    Else
                        HightlightLinkRecords(LvBk.Item(0), nGPListView, nBankListView, nColoredListGP, nColoredListBank, nCheckbookID, nColor, nStatusBar)
                    End If

                End Using

            Catch ex As MatchingException
                Throw
            Catch ex As Exception
                Throw ex
            End Try

        Catch ex As MatchingException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds a Reconciliation from the event's reconciliation info so that AutoAdjust gets the
    ''' same shape of data that LinkRecords received. Errors are logged and rethrown to the raising
    ''' Linking object.
    ''' </summary>
    Private Sub Linking_OnAutoAdjust(ByVal sender As Object, ByVal e As AutoAdjustEventArgs)

        Try
            ' The difference argument is the equality of the two totals converted to Decimal,
            ' which in Visual Basic gives -1 when they are equal and 0 when they are not.
            Me.AutoAdjust(e.CheckbookID, CDec(e.GPTotals = e.BKTotals), e.GPListView, e.BKListView, New Reconciliation With {.Reconum = e.ReconInfo.ReconNumber, .BankEndingBalance = e.ReconInfo.BankBalance, .CheckbookAccountNumber = e.ReconInfo.AccountNumber, .CutoffDateBank = e.ReconInfo.StatementDate, .CutoffDateGP = e.ReconInfo.CutOffDate}, accountFormat:=e.AccountFormat)
        Catch ex As Exception
            Logger.WriteLineException(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Relies on FormStatusBar having been assigned by LinkRecords before the Linking object raises
    ''' alerts.
    ''' </summary>
    Private Sub Linking_OnMessageAlert(ByVal sender As Object, ByVal e As MessageAlertEventArg)
        FormStatusBar.Text = e.Message
    End Sub

    ''' <summary>
    ''' Argument checks throw to the caller, but any failure inside the Try block returns False
    ''' instead of throwing. That includes reading the selected rows and showing the dialog.
    ''' </summary>
    Friend Function AutoAdjust(ByVal checkbookID As String, ByVal difference As Decimal, ByVal gplv As ListView, ByVal bklv As ListView, ByVal reconInfo As Reconciliation, ByVal accountFormat As String) As Boolean

        If String.IsNullOrEmpty(accountFormat) Then
            Throw New ArgumentNullException(paramName:="accountFormat")
        End If

        If String.IsNullOrEmpty(checkbookID) Then
            Throw New Exception(message:="You must first select a checkbook to enter adjustments.")
        End If

        Try
            ' The link ID and CM record number come from the first selected GP row, and the
            ' sequence number comes from the first selected bank row. An empty selection in either
            ' list raises an error here and leads to a False result.
            Dim gpLinkID As Integer = CInt(gplv.SelectedItems.Item(0).SubItems(GPListView.ColumnHeaderNames.TrxLinkID.ToString).Text)
            Dim gpSeqNumber As Decimal = CDec(gplv.SelectedItems.Item(0).SubItems(GPListView.ColumnHeaderNames.TrxCMRecNum.ToString).Text)
            Dim bkSeqNumber As Integer = CInt(bklv.SelectedItems.Item(0).SubItems(BankListView.ColumnHeaderNames.TrxSeqNumber.ToString).Text)

            ' The dialog opens with a zero amount and the GP link ID, and it is given the bank
            ' sequence number so the adjustment can be tied to both sides.
            Using f As New TransactionEntry(ConnCls, checkbookID, New Decimal, gpLinkID, True, reconInfo, accountFormat, bkSeqNumber)
                Dim formHeight As Integer = f.Size.Height
                Dim myframe As Point = gplv.Location

                'Locate the proper location to add the window at.
                If gplv.SelectedItems.Count > 0 Then
                    Dim i As Point = gplv.SelectedItems.Item(0).Position
                    Dim listViewSize As Integer = gplv.Size.Height

                    ' The dialog is placed relative to the selected GP row. For example, with a
                    ' form height of 200, a row Y of 100 and a list height of 250, the check
                    ' 100+200 > 240 holds, so Y becomes 100+(256-200)-16 = 140 plus the frame's Y.
                    ' A shorter form gets 256 added instead.
                    If i.Y + formHeight > listViewSize - 10 Then
                        i.Y += (256 - formHeight) - 16 + myframe.Y
                    Else
                        i.Y += 256 + myframe.Y
                    End If

                    i.X += 250 + myframe.X
                    f.StartPosition = FormStartPosition.Manual
                    f.Location = i
                End If

                f.ShowDialog()

                ' Only a dialog that reports changed data raises the adjustment event, which
                ' carries the CM record number read from the dialog.
                If f.DataChanged Then
                    Dim s As New AddAdjustmentEventArgs With {.CheckBookID = checkbookID, .IsExisting = True, .CMRecNumber = f.txtCmrecnum.Value}
                    frmBankRec.RaiseAdjustmentCalled(s)
                End If
            End Using

            Return True

        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one matching row for every GP and bank pair, so 2 GP rows and 3 bank rows give 6
    ''' rows, all sharing one link ID and record type 0.
    ''' </summary>
    <Obsolete("Using New model", True)>
    Private Function multiSidedLink(ByVal _gp As ListView.SelectedListViewItemCollection, ByVal _bk As ListView.SelectedListViewItemCollection, ByVal _linkid As Integer, ByVal _reconum As Decimal, ByVal nCheckbookID As String, ByVal db As CompanyDataDataContext) As Boolean

        Try
            For Each _gpListViewItem As ListViewItem In _gp
                For Each _bkListViewItem As ListViewItem In _bk

                    Dim NewTrx As New TWO_BankTrxMatching_TEMP
                    Dim _bkSeqNumber As Integer = CInt(_bkListViewItem.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text)
                    Dim _gpSeqNumber As Integer = CInt(_gpListViewItem.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text)
                    Dim _gpCMRecNumber As Decimal = CDec(_gpListViewItem.SubItems(ColumnHeaderNames.TrxCMRecNum.ToString).Text)

                    With NewTrx
                        .LinkID = _linkid
                        .RCRDTYPE = 0
                        .RECONUM = _reconum
                        .GPSequenceNumber = _gpCMRecNumber
                        .BankSequenceNumber = CDec(_bkSeqNumber)

                        db.TWO_BankTrxMatching_TEMPs.InsertOnSubmit(NewTrx)

                        ' Each pair also stamps the link ID onto the bank work record and onto the
                        ' GP record. When either record cannot be found, a DataException stops the
                        ' loop, and pairs submitted before that point stay saved.
                        If db.existsBankTrxImportsWork(nCheckbookID, _bkSeqNumber) Then
                            db.getBankTrxImportsWork(nCheckbookID, _bkSeqNumber).Select(Function(bkr) bkr).SingleOrDefault.LinkID = _linkid
                        Else
                            Throw New DataException("The Bank record could not be located for sequence #: " & _bkSeqNumber)
                        End If

                        If db.existsBankTrxRecords(nCheckbookID, _gpCMRecNumber, True) Then
                            db.getBankTrxRecords(nCheckbookID, _gpCMRecNumber, True).Select(Function(gpr) gpr).SingleOrDefault.LinkID = _linkid
                        Else
                            Throw New DataException("The GP record could not be located for sequence #: " & _gpCMRecNumber)
                        End If

                        db.SubmitChanges()

                    End With

                Next
            Next

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Writes one matching row per selected item and uses the enum value of the chosen list as the
    ''' record type. Only that side's sequence number is filled in, and the other side is stored as
    ''' 0.
    ''' </summary>
    <Obsolete("Using new Model", True)>
    Private Function singleSidedLink(ByVal nWhichListview As ListViewSelection, ByVal nListviewSelectedItems As ListView.SelectedListViewItemCollection, ByVal _linkid As Integer, ByVal _reconum As Decimal, ByVal nCheckbookID As String, ByVal db As CompanyDataDataContext) As Boolean

        Try
            For Each _listviewItem As ListViewItem In nListviewSelectedItems
                Dim _bkSeqNumber As Integer = CInt(_listviewItem.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text)
                Dim _gpSeqNumber As Decimal = CDec(_listviewItem.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text)

                Dim NewTrx As New TWO_BankTrxMatching_TEMP
                With NewTrx
                    .LinkID = _linkid
                    .RCRDTYPE = CShort(nWhichListview)
                    .RECONUM = _reconum
                    .GPSequenceNumber = CDec(IIf(nWhichListview = ListViewSelection.GP, _gpSeqNumber, 0))
                    .BankSequenceNumber = CDec(IIf(nWhichListview = ListViewSelection.Bank, _bkSeqNumber, 0))

                    db.TWO_BankTrxMatching_TEMPs.InsertOnSubmit(NewTrx)
                    db.SubmitChanges()

                    ' Only the record on the chosen side gets the link ID: the bank work record
                    ' for Bank, otherwise the GP record.
                    If nWhichListview = ListViewSelection.Bank Then
                        If db.existsBankTrxImportsWork(nCheckbookID, _bkSeqNumber) Then
                            db.getBankTrxImportsWork(nCheckbookID, _bkSeqNumber).Select(Function(bkr) bkr).SingleOrDefault.LinkID = _linkid
                        Else
                            Throw New DataException("The Bank record could not be located for sequence #: " & _bkSeqNumber)
                        End If
                    Else
                        If db.existsBankTrxRecords(nCheckbookID, _gpSeqNumber, True) Then
                            db.getBankTrxRecords(nCheckbookID, _gpSeqNumber, True).Select(Function(gpr) gpr).SingleOrDefault.LinkID = _linkid
                        Else
                            Throw New DataException("The GP record could not be located for sequence #: " & _bkSeqNumber)
                        End If
                    End If

                    db.SubmitChanges()


                End With
            Next

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

End Class
