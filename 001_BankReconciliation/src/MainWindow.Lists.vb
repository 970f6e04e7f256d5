' Helpers for the reconciliation window's two list views: multi-column sort state, counts and
' totals of checked or selected rows, and loading, clearing and adjusting rows. Sort state is an
' array of ColumnSort, one per column; ClearSortStates builds it, SetSortState advances it on a
' header click, SetIndicator turns it into status-bar text, and GPListView.SortListView applies
' it. Loading runs the record handlers first and the list-view builders second. Column headers are
' built only while the caller's items state is Destroyed. Each helper gets its own ConnCls.Clone
' result inside a Using block.
Option Explicit On
Option Strict On

Imports System.Text
Imports EvtaNex
Imports System.Linq
Imports EvtaNex.CustomControls
Imports Microsoft.VisualBasic.FileIO
Imports EzBankRec.BankReconciliation
Imports Configuration
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Partial Friend Class MainWindow

#Region "listView Functions"

    ''' <summary>
    ''' Builds a fresh sort-state array with one entry per list-view column. Each entry gets its
    ''' column index, no sort direction, sequence 0 and the trimmed header text. ReDim replaces the
    ''' array locally, so the caller's array is not changed; callers must use the returned array.
    ''' </summary>
    Friend Shared Function ClearSortStates(ByVal sender() As ColumnSort, ByVal listview As DragNDrop.DragAndDropListView) As ColumnSort()
        Try
            ReDim sender(listview.Columns.Count - 1)
            For i = 0 To sender.Length - 1
                sender(i) = New ColumnSort
                sender(i).ColumnNumber = i
                sender(i).CurrentSortState = SortOrder.None
                sender(i).SortSequence = 0
                sender(i).HeaderName = listview.Columns.Item(i).Text.Trim
            Next
            ' The returned array is a new array of the entries built above. Its index equals each
            ' entry's ColumnNumber, which SetSortState and ManageGPSortStates rely on.
            Return CType(sender.Clone, ColumnSort())
        Catch Ex As Exception
            Throw Ex
        End Try
    End Function


    '''<summary>
    '''Sets the Sort States & Sequences.
    '''</summary>
    '''<remarks>
    ''' Enables multicolumn sorting.
    '''</remarks>
    '''<param name="sender">original Dictionary of the listview header columns.  Holds sort order information.</param>
    '''<param name="e">The column heading click event.</param>
    Friend Sub SetSortState(ByRef sender() As ColumnSort, ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        ' Precondition: sender must hold an entry for every column, as built by ClearSortStates.
        ' The method indexes sender by e.Column, and Max fails on an empty array.
        Try
            ' A column still at sequence 0 is not yet in the sort. It gets the next sequence after
            ' the highest in use. Example: sequences {0, 1, 0} and a click on column 2 give column
            ' 2 sequence 2.
            If (From ary As ColumnSort In sender
                Where ary.ColumnNumber = e.Column AndAlso ary.SortSequence <> 0
                Select ary.ColumnNumber).Count = 0 Then
                sender(e.Column).SortSequence = CShort(sender.Max(Function(ary) ary.SortSequence) + 1)
            End If

            ' Direction cycles None to Ascending to Descending and back to Ascending. A column
            ' never returns to None here; only ClearSortStates resets it.
            If sender(e.Column).CurrentSortState = SortOrder.None Then
                sender(e.Column).CurrentSortState = SortOrder.Ascending
            ElseIf sender(e.Column).CurrentSortState = SortOrder.Ascending Then
                sender(e.Column).CurrentSortState = SortOrder.Descending
            Else
                sender(e.Column).CurrentSortState = SortOrder.Ascending
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string for an empty array. Otherwise it lists every sorted column in
    ''' sequence order, for example "Sorting by: [Date - Asc][Amount - Desc]".
    ''' </summary>
    Friend Function SetIndicator(ByVal columnSortState() As ColumnSort) As String
        If columnSortState.Length = 0 Then
            Return String.Empty
        End If
        ' Lookup below picks a value by its position in this dictionary, not by key. The entries
        ' must stay in the order of the SortOrder values: None, Ascending, Descending.
        Dim direction As New Dictionary(Of Int16, String) From {{CShort(SortOrder.None), "None"}, {CShort(SortOrder.Ascending), "Asc"}, {CShort(SortOrder.Descending), "Desc"}}

        Dim formatter As New StringBuilder
        formatter.Append("Sorting by: ")
        For Each itm In (From ary As ColumnSort In columnSortState
                         Where ary.SortSequence <> 0
                         Order By ary.SortSequence
                         Select ary)
            formatter.Append("[" & itm.HeaderName & " - " & direction.Values(CInt(itm.CurrentSortState)).Trim & "]")
        Next
        Return formatter.ToString
    End Function


    ''' <summary>
    ''' Counts checked rows whose deposit cell is non-zero and, separately, those whose payment cell
    ''' is non-zero. A row with both non-zero is counted in both, and a row with both zero in
    ''' neither. Cells are found by sub-item name, so each row needs sub-items keyed by these
    ''' ColumnHeaderNames names. CDec fails on text that is not a number.
    ''' </summary>
    Friend Function ClearedItemsCount(ByVal listview As DragNDrop.DragAndDropListView) As Dictionary(Of CMTrxType, Decimal)
        Try
            Dim DepositCount As Integer = (From s As ListViewItem In listview.CheckedItems.Cast(Of ListViewItem)() Select s
                                           Where CDec(s.SubItems(ColumnHeaderNames.TrxDepositAmount.ToString).Text) <> 0D).Count
            Dim PaymentCount As Integer = (From s As ListViewItem In listview.CheckedItems.Cast(Of ListViewItem)() Select s
                                           Where CDec(s.SubItems(ColumnHeaderNames.TrxPmtAmount.ToString).Text) <> 0D).Count
            ' Counts are returned as Decimal under the Deposit and Check keys, matching the shape
            ' of the total methods.
            Return New Dictionary(Of CMTrxType, Decimal) From {{CMTrxType.Deposit, DepositCount}, {CMTrxType.Check, PaymentCount}}
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same counting rule as ClearedItemsCount, applied to the highlighted rows instead of the
    ''' checked ones. With nothing selected, both counts are 0.
    ''' </summary>
    Friend Function SelectedItemsCount(ByVal listview As DragNDrop.DragAndDropListView) As Dictionary(Of CMTrxType, Decimal)
        Try
            Dim DepositCount As Integer = (From s As ListViewItem In listview.SelectedItems.Cast(Of ListViewItem)() Select s
                                           Where CDec(s.SubItems(ColumnHeaderNames.TrxDepositAmount.ToString).Text) <> 0D).Count
            Dim PaymentCount As Integer = (From s As ListViewItem In listview.SelectedItems.Cast(Of ListViewItem)() Select s
                                           Where CDec(s.SubItems(ColumnHeaderNames.TrxPmtAmount.ToString).Text) <> 0D).Count
            Return New Dictionary(Of CMTrxType, Decimal) From {{CMTrxType.Deposit, DepositCount}, {CMTrxType.Check, PaymentCount}}
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sums the deposit and payment cells of all selected rows. Zero cells add nothing, and an
    ''' empty selection gives 0 for both keys.
    ''' </summary>
    Friend Function SelectedItemsTotal(ByVal listview As DragNDrop.DragAndDropListView) As Dictionary(Of CMTrxType, Decimal)
        Try
            Dim DepositAmount = (From s As ListViewItem In listview.SelectedItems.Cast(Of ListViewItem)() Select CDec(s.SubItems(ColumnHeaderNames.TrxDepositAmount.ToString).Text)).Sum()
            Dim PaymentAmount = (From s As ListViewItem In listview.SelectedItems.Cast(Of ListViewItem)() Select CDec(s.SubItems(ColumnHeaderNames.TrxPmtAmount.ToString).Text)).Sum()
            Return New Dictionary(Of CMTrxType, Decimal) From {{CMTrxType.Deposit, DepositAmount}, {CMTrxType.Check, PaymentAmount}}
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Same sums as SelectedItemsTotal, taken over the checked (cleared) rows.
    ''' </summary>
    Friend Function ClearedItemsTotal(ByVal listview As DragNDrop.DragAndDropListView) As Dictionary(Of CMTrxType, Decimal)
        Try
            Dim DepositAmount = (From s As ListViewItem In listview.CheckedItems.Cast(Of ListViewItem)() Select CDec(s.SubItems(ColumnHeaderNames.TrxDepositAmount.ToString).Text)).Sum()
            Dim PaymentAmount = (From s As ListViewItem In listview.CheckedItems.Cast(Of ListViewItem)() Select CDec(s.SubItems(ColumnHeaderNames.TrxPmtAmount.ToString).Text)).Sum()
            Return New Dictionary(Of CMTrxType, Decimal) From {{CMTrxType.Deposit, DepositAmount}, {CMTrxType.Check, PaymentAmount}}
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

#Region "GP Control Group"

    '''<summary>
    ''' This function calls upon the GP listview methods.
    ''' </summary>
    ''' 
    ''' <paramName="nCheckBookID">Checkbook ID that holds the ID of the Checkbook to be populated</paramName>
    ''' <paramName="sender">BankRecListview holds the bank listview</paramName>
    ''' <paramName="parentform">ParentForm holds the form that has to be worked with.  When property windows are opened they sometimes take focuse from the originating window.
    ''' In order to avoid losing the instance of the original window you have to pass the original form.</paramName>
    ''' <paramName="query">Reconcile list holds the NReconcile table.</paramName>
    Friend Sub PopulateGPListview(ByVal nCheckBookID As String, _
            ByVal sender As DragNDrop.DragAndDropListView, _
            ByRef parentForm As frmBankRec, _
            ByVal filter As FilterTypes, _
            ByVal restriction As String, _
            ByVal query As Reconciliation, _
            ByVal statusbar As System.Windows.Forms.StatusBar, _
            ByVal nReconInfo As Reconciliation, _
            Optional ByVal itemsState As ListviewItemsState = ListviewItemsState.Destroyed)
        ' Order matters here. The handler fills and validates the working table for the checkbook
        ' before the list view reads from it further down.
        Try
            Using bankTrxWork As New BankTrxRecWorkHandler With {.ConnCls = CType(ConnCls.Clone, Connection)}
                bankTrxWork.populateTable(nCheckBookID, query, parentForm)
                bankTrxWork.validateGPBankTrxRecords(nCheckBookID, parentForm, nReconInfo)

                ' Runs after validation so it sees the working records for this checkbook.
                CheckLinkRecords(nCheckBookID)

                Try
                    Using dbConnection As Connection = CType(ConnCls.Clone, Connection)
                        Using context As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(dbConnection.SecuredConnectionString))

                            dbConnection.dbConnect(context)
                            ' No records for the checkbook gives a status-bar message only. The
                            ' list view is still rebuilt below, empty.
                            If Not context.existsBankTrxRecords(nCheckBookID) Then
                                statusbar.Text = "There were no records found for the date range indicated in the reconciliation information."
                            End If
                            context.Connection.Close()

                        End Using
                    End Using
                Catch ex As Exception
                    Throw ex
                End Try
            End Using

            Using gpListview As New GPListView With {.ConnCls = CType(ConnCls.Clone, Connection)}
                ' Column headers are created only when the caller reports the list view as
                ' Destroyed. Existing rows are always cleared before loading, so repeated calls do
                ' not duplicate rows.
                If itemsState = ListviewItemsState.Destroyed Then
                    gpListview.ConstructGPListview(sender)
                End If
                gpListview.ClearListviewData(sender)

                gpListview.PopulateGPListview(nCheckBookID, sender, filter, restriction, ProcessSettings)
                itemsState = ListviewItemsState.Constructed

            End Using
        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes an existing G/P bank reconciliation record.
    ''' </summary>
    ''' <param name="nCheckbookID">Checkbook ID to be deleted.</param>
    ''' <remarks>Creates an instance of the BankTrxRecWorkHandler to delete a specific
    ''' Reconciliation record as indicated by the nCheckbookID parameter.
    ''' </remarks>
    Friend Sub DeleteGPReconciliation(ByVal nCheckbookID As String _
                                      , ByVal sender As frmBankRec)
        ' Removal happens in steps. First all working records for the checkbook are deleted; a
        ' failure throws with the handler's message and stops the rest. Then deleteAllBankTrxTable
        ' runs, and last the header record is removed.
        Try

            Using bankTrxWork As New BankTrxRecWorkHandler With {.ConnCls = CType(ConnCls.Clone, Connection)}
                bankTrxWork.Action = BankTrxRecWorkHandler.Actions.DeleteRecord

                If bankTrxWork.DeleteAllRecords(nCheckbookID) <> ReturnCode.Success Then
                    Throw New myException(bankTrxWork.ErrorMessage)
                End If
                deleteAllBankTrxTable(sender)

                ' The header record is looked up by checkbook ID with Recond 0. If the read does
                ' not succeed, nothing is deleted and no error is raised. A failed delete shows a
                ' message box and then throws.
                Using reconcileFile As New CM20500Handler With {.ConnCls = CType(ConnCls.Clone, Connection)}
                    reconcileFile.Action = CM20500Handler.Actions.ReadRecord
                    reconcileFile.CM20500FieldBuffer.CHEKBKID = nCheckbookID
                    reconcileFile.CM20500FieldBuffer.Recond = 0
                    If reconcileFile.ReadRecord() = ReturnCode.Success Then
                        reconcileFile.Action = CM20500Handler.Actions.DeleteRecord
                        If reconcileFile.DeleteRecord() <> ReturnCode.Success Then
                            MsgBox("failed")
                            Throw New myException(reconcileFile.ErrorMessage)
                        End If
                    End If
                End Using
            End Using

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

    '''<summary>
    '''Manages the Sorting on the GP side.
    '''</summary>
    '''<param name="sender">object being processed.</param>
    '''<param name="e">event.</param>
    '''<param name="columnSortState">Column Sort state.</param>
    '''<param name="listview">The GP listview.</param>
    '''<param name="sortmanager">Listview Sort Manager.</param>
    Friend Sub ManageGPSortStates(ByRef sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs _
                                  , ByRef columnSortState() As ColumnSort, ByRef listview As DragNDrop.DragAndDropListView _
                                  , ByRef sortmanager As dravonix.ListViewSortManager, ByVal statusbar As StatusBar)
        ' columnSortState is ByRef, so the array replaced by ClearSortStates below becomes the
        ' caller's array.
        Try
            Dim indicator As String = String.Empty

            ' Ctrl+click adds the column to the existing multi-column sort. Clicking a column
            ' already in the sort flips only its direction, keeping its sequence.
            If (Control.ModifierKeys And Keys.Control) > 0 Then 'Ctrl is pressed, preserve the sort sequence
                SetSortState(columnSortState, e)
            Else
                ' A plain click resets every column, because any array from ClearSortStates has an
                ' entry for the clicked column. SetSortState then sees None, so the clicked column
                ' becomes the only sort key, Ascending with sequence 1.
                If (From ary As ColumnSort In columnSortState Where ary.ColumnNumber = e.Column Select ary.ColumnNumber).Count >= 1 Then
                    columnSortState = ClearSortStates(columnSortState, listview)
                End If
                SetSortState(columnSortState, e)
            End If
            ' The status bar is updated before the sort runs, so the text reflects the new state
            ' even if sorting fails.
            statusbar.Text = SetIndicator(columnSortState)
            Using glist As New GPListView With {.ConnCls = CType(ConnCls.Clone, Connection)}
                glist.SortListView(sortmanager, columnSortState, listview)
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Resets all sort keys, re-sorts the list with no keys and reports this in the status bar.
    ''' </summary>
    Friend Sub ClearGPSorts(ByVal ListView As DragNDrop.DragAndDropListView, _
                            ByVal columnSortState() As ColumnSort, _
                            ByRef sortmanager As dravonix.ListViewSortManager, _
                            ByVal statusbar As StatusBar)
        Try
            ' columnSortState is passed ByVal, so reassigning it would not reach the caller.
            ' Copying the reset entries into the caller's existing array elements makes the reset
            ' visible to them. Only indices present in both arrays are copied.
            Dim cleared As ColumnSort() = ClearSortStates(columnSortState, ListView)
            If columnSortState IsNot Nothing Then
                For i = 0 To Math.Min(columnSortState.Length, cleared.Length) - 1
                    columnSortState(i) = cleared(i)
                Next
            End If
            ' From here the local name points to the full reset array, which is what the sort
            ' below uses.
            columnSortState = cleared

            Using glist As New GPListView With {.ConnCls = CType(ConnCls.Clone, Connection)}
                glist.SortListView(sortmanager, columnSortState, ListView)
                statusbar.Text = "The Sorting has been cleared."
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Applies an adjustment form's result to the list view. A deleted record removes its row, a
    ''' new record adds a row, and an existing record redraws its row. The row is identified by the
    ''' form's record number. Each branch throws if the list-view helper reports failure.
    ''' </summary>
    Friend Sub AdjustmentsAddEdit(ByVal nAdjustmentForm As TransactionEntry, _
                                  ByVal nListView As DragNDrop.DragAndDropListView, _
                                  ByVal nCheckbookID As String, _
                                  ByVal columnSortState() As ColumnSort, _
                                  ByRef sortmanager As dravonix.ListViewSortManager, _
                                  ByVal statusbar As StatusBar)
        Try
            If nAdjustmentForm.RecordDeleted Then
                Using GPListview As New GPListView With {.ConnCls = CType(ConnCls.Clone, Connection)}
                    If Not GPListview.deleteAdjustment(nListView) Then
                        Throw New ApplicationException("There was an error when attempting to remove the item from the listview.")
                    End If
                End Using
            ElseIf Not nAdjustmentForm.ExistingRecord Then
                Using GPListview As New GPListView With {.ConnCls = CType(ConnCls.Clone, Connection)}
                    ' Sorting is cleared before a new row is inserted, so the sort state and
                    ' status bar no longer claim an order. Updates and deletes leave the current
                    ' sort in place.
                    ClearGPSorts(nListView, columnSortState, sortmanager, statusbar)
                    If Not GPListview.addAdjustment(nListView, nCheckbookID _
                            , nAdjustmentForm.txtCmrecnum.Value) Then
                        Throw New Exception("There was an error when attempting to draw the adjustment listview item.  Redrawing the entire list view.")
                    End If
                End Using
            Else
                Using GPListview As New GPListView With {.ConnCls = CType(ConnCls.Clone, Connection)}
                    If Not GPListview.updateAdjustment(nListView, nCheckbookID _
                           , nAdjustmentForm.txtCmrecnum.Value) Then
                        Throw New Exception("There was an error when attempting to draw the adjustment listview item.  Redrawing the entire list view.")
                    End If
                End Using
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same add-or-update handling as AdjustmentsAddEdit, without the delete branch. A form flagged
    ''' as deleted is treated by its ExistingRecord flag alone.
    ''' </summary>
    Friend Sub autoAdjustment(ByVal nAdjustmentForm As TransactionEntry, _
                                  ByVal nListView As DragNDrop.DragAndDropListView, _
                                  ByVal nCheckbookID As String, _
                                  ByVal columnSortState() As ColumnSort, _
                                  ByRef sortmanager As dravonix.ListViewSortManager, _
                                  ByVal statusbar As StatusBar)
        Try
            If Not nAdjustmentForm.ExistingRecord Then
                Using GPListview As New GPListView With {.ConnCls = CType(ConnCls.Clone, Connection)}
                    ClearGPSorts(nListView, columnSortState, sortmanager, statusbar)
                    If Not GPListview.addAdjustment(nListView, nCheckbookID _
                            , nAdjustmentForm.txtCmrecnum.Value) Then
                        Throw New Exception("There was an error when attempting to draw the adjustment listview item.  Redrawing the entire list view.")
                    End If
                End Using
            Else
                Using GPListview As New GPListView With {.ConnCls = CType(ConnCls.Clone, Connection)}
                    If Not GPListview.updateAdjustment(nListView, nCheckbookID _
                           , nAdjustmentForm.txtCmrecnum.Value) Then
                        Throw New Exception("There was an error when attempting to draw the adjustment listview item.  Redrawing the entire list view.")
                    End If
                End Using
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the transaction-type list used for the filter choices. It is built by GPListView
    ''' while its cloned connection is open.
    ''' </summary>
    Friend Function populateGPFilterBy() As Dictionary(Of Short, String)
        Try
            Using GPData As New GPListView With {.ConnCls = CType(ConnCls.Clone, Connection)}
                Return GPData.createListOfTrxTypes()
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '''<summary>
    ''' This function calls upon the bank listview methods.
    ''' </summary>
    ''' 
    ''' <paramName="nCheckBookID">Checkbook ID that holds the ID of the Checkbook to be populated</paramName>
    ''' <paramName="parentForm">ParentForm holds the form that has to be worked with.  When property windows are opened they sometimes take focuse from the originating window.
    ''' In order to avoid losing the instance of the original window you have to pass the original form.</paramName>
    ''' <paramName="sender">BankRecListview holds the bank listview</paramName> 
    Friend Sub PopulateBankListview(ByVal nCheckBookID As String, _
            ByRef parentForm As frmBankRec, _
            ByVal sender As DragNDrop.DragAndDropListView, _
            ByVal filter As FilterTypes, reconcileInfo As Reconciliation, _
            Optional ByRef itemsState As ListviewItemsState = ListviewItemsState.Destroyed)
        ' itemsState is ByRef here, so setting it to Constructed below tells the caller that
        ' headers now exist. Later calls then skip ConstructBankListview and only clear and reload
        ' rows.
        Try
            Using BankData As New BankListView With {.ConnCls = CType(ConnCls.Clone, Connection)}
                If itemsState = ListviewItemsState.Destroyed Then
                    BankData.ConstructBankListview(sender)
                End If
                BankData.ClearListviewData(sender)
                ' Bank records are validated for the checkbook and reconciliation before they are
                ' loaded, so the list is filled from the validated data.
                BankData.validateBKBankTrxRecords(nCheckBookID, parentForm, reconcileInfo)
                BankData.PopulateBankListview(nCheckBookID, parentForm, _
                                              sender, filter, reconcileInfo, ProcessSettings)
                itemsState = ListviewItemsState.Constructed
            End Using

        Catch Ex As Exception
            Throw Ex
        End Try
    End Sub

#End Region


End Class
