' Undoes matches between GP ledger rows and bank rows shown in two list views, both on screen and
' in the company database. The focused list's selection is reduced to its distinct non-zero link
' IDs. Every row in either list that carries one of those IDs is then unlinked, including
' unselected partner rows. Inside one transaction the method deletes the matching temp records for
' the active unreconciled reconciliation and resets the stored link, cleared and ranking fields.
' It resets each row's link text, check box and icon, and clears highlights once the transaction
' is marked complete.
Option Strict On
Option Explicit On
Option Infer On

Imports System
Imports System.Data.Linq.SqlClient
Imports EvtaNex.EzBankRec.BankFormatter
Imports EvtaNex.EzBankRec.Common
Imports EvtaNex.EzBankRec.ConfigProcessor
Imports EvtaNex.EzBankRec.DataModel

Partial Friend Class MainWindow

#Region "Private GP Banch Match Routines"

    ''' <summary>
    ''' Both list views are passed ByRef and edited in place. nCheckbookID scopes every database
    ''' lookup. The colored index lists and the status bar are only handed to ClearPriorHighlights
    ''' or left unused here. nColor is not read.
    ''' </summary>
    Friend Sub UnlinkRecords(ByRef nGPListView As DragNDrop.DragAndDropListView,
                             ByRef nBankListView As DragNDrop.DragAndDropListView,
                             ByVal nCheckbookID As String,
                             ByVal nColoredListGP As List(Of Integer),
                             ByVal nColoredListBank As List(Of Integer), ByVal nColor As Drawing.Color,
                             ByVal nStatusBar As StatusBar)

        ' Any failure, whether bad input, a non-numeric cell that CInt cannot convert, or a
        ' database error, is rethrown to the caller. Nothing is swallowed.
        Try

            Dim SelectedGPItems As ListView.SelectedListViewItemCollection = nGPListView.SelectedItems
            Dim SelectedBankItems As ListView.SelectedListViewItemCollection = nBankListView.SelectedItems

            ' The caller gets an ArgumentException only when neither list has a selection. A
            ' selection on just one side is enough to continue.
            If SelectedGPItems.Count = 0 AndAlso SelectedBankItems.Count = 0 Then Throw New ArgumentException("You must make a selection from at least one side to continue.", "UnlinkRecords")

            ' The checkbook ID is checked after the selection, so an empty selection is reported
            ' first even when the ID is also missing.
            If String.IsNullOrEmpty(nCheckbookID) Then Throw New ArgumentException("The Checkbook ID cannot be null or empty.", "nCheckbookID")

            'Get the selected items in the listview control then narrow down in the query selection to get the proper items
            'then finally get the link id associated with that item.
            Dim SelectedItemID = (From i In nGPListView.SelectedItems.Cast(Of Object)
                       Let LIVI = CType(i, ListViewItem)
                       Where CInt(LIVI.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text) <> 0
                       Select New With {.ItemIndex = LIVI.Index,
                                        .LinkID = CInt(LIVI.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text),
                                        .SequenceNumber = CInt(LIVI.SubItems(ColumnHeaderNames.TrxCMRecNum.ToString).Text)}).ToList

            SelectedItemID.Clear()

            ' Focus decides which selection drives the unlink. If the GP list is not focused, the
            ' bank list's selection is read, with its sequence taken from the bank sequence column
            ' instead of the CM rec number column. Rows with link ID 0 are never linked, so they
            ' are filtered out.
            If nGPListView.Focused Then

                'Get the selected items in the listview control then narrow down in the query selection to get the proper items
                'then finally get the link id associated with that item.
                SelectedItemID = (From i In nGPListView.SelectedItems.Cast(Of Object)
                       Let LIVI = CType(i, ListViewItem)
                       Where CInt(LIVI.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text) <> 0
                       Select New With {.ItemIndex = LIVI.Index,
                                        .LinkID = CInt(LIVI.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text),
                                        .SequenceNumber = CInt(LIVI.SubItems(ColumnHeaderNames.TrxCMRecNum.ToString).Text)}).ToList
            Else

                'Get the selected items in the listview control then narrow down in the query selection to get the proper items
                'then finally get the link id associated with that item.
                SelectedItemID = (From i In nBankListView.SelectedItems.Cast(Of Object)
                       Let LIVI = CType(i, ListViewItem)
                       Where CInt(LIVI.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text) <> 0
                       Select New With {.ItemIndex = LIVI.Index,
                                        .LinkID = CInt(LIVI.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text),
                                        .SequenceNumber = CInt(LIVI.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text)}).ToList
            End If

            'Now using the projection of the selected items I determine the distinct linked sequences to process.  This
            'is important to insure that the selection process only uses one of the many that are from a 
            'many to many selction or from a set of matches.
            Dim ItemsToProcess = (From _g In SelectedItemID Select _g.LinkID).Distinct

            ' Example: selected rows with link IDs 5, 5 and 0 give one ID to process, 5. Selected
            ' rows that are all 0 end up here with this exception.
            If ItemsToProcess.Count = 0 Then Throw New ArgumentException("There are no items linked in either set of selections.", "UnlinkRecords")

            Try

                ' A clone of the shared ConnCls is used and disposed here, so the shared
                ' connection object is never opened or closed by this method.
                Using CurrentConnection = CType(ConnCls.Clone, TWO.Connection.Connection)

                    Using db As New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(CurrentConnection.SecuredConnectionString))

                        CurrentConnection.dbConnect(db)

                        Dim GPReconNUM As Decimal = 0

                        ' All deletes and updates below run in one ambient transaction. They
                        ' commit only if Complete is reached before the scope is disposed.
                        Using ts As New Transactions.TransactionScope

                            Try

                                ' SingleOrDefault yields 0 when the checkbook has no unreconciled
                                ' reconciliation. It throws if more than one is returned.
                                GPReconNUM = (From r In db.getActiveReconciliation(nCheckbookID, ReconciledState.Unreconciled) Select r.RECONUM).SingleOrDefault

                                'Here I build the list of link id's to work with and these are retrieved
                                'from the selected items in the GP Listview.
                                Dim GPSelected = (From i In nGPListView.Items.Cast(Of Object)
                                                  Let LIVI = CType(i, ListViewItem)
                                                  Join _l In ItemsToProcess
                                                      On CInt(LIVI.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text) _
                                                      Equals _l
                                                  Select New With {.ItemIndex = LIVI.Index,
                                                                   .LinkID = CInt(LIVI.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text),
                                                                   .SequenceNumber = CDec(LIVI.SubItems(ColumnHeaderNames.TrxCMRecNum.ToString).Text),
                                                                   .TrxType = LIVI.SubItems(ColumnHeaderNames.TrxType.ToString).Text}).ToList

                                ' The names of the adjustment enum are compared against the
                                ' TrxType cell text, so a type matches only when its text equals
                                ' an enum name exactly.
                                Dim AdjustmentTypes() = [Enum].GetNames(GetType(GPListView.TrxAdjustmentTypesLV))

                                ' GPSelected is a join over all GP rows, not just the selected
                                ' ones. Every GP row sharing a processed link ID is reset, so a
                                ' many-to-many match is undone as a whole.
                                For Each value In GPSelected

                                    ' Temp matching rows are deleted only when they exist for this
                                    ' reconciliation and sequence. SubmitChanges runs per row
                                    ' inside the open transaction.
                                    If db.existsGPLinkRecordsByRecon(GPReconNUM, value.SequenceNumber) Then
                                        db.TWO_BankTrxMatching_TEMPs.DeleteAllOnSubmit(db.getGPLinkRecordsByRecon(GPReconNUM, value.SequenceNumber))
                                        db.SubmitChanges()
                                    End If

                                    nGPListView.Items(value.ItemIndex).SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text = "0"

                                    ' Adjustment-type rows keep their check mark and image and
                                    ' only lose their link ID. All other GP rows go back to
                                    ' unchecked and unreconciled.
                                    If Not AdjustmentTypes.Contains(nGPListView.Items(value.ItemIndex).SubItems(ColumnHeaderNames.TrxType.ToString).Text) Then
                                        nGPListView.Items(value.ItemIndex).Checked = False
                                        nGPListView.Items(value.ItemIndex).ImageIndex = EvtaNex.eImageIndex.UnReconed
                                    End If

                                    ' The final True argument is passed to both the existence
                                    ' check and the fetch, so they look up the same GP bank
                                    ' transaction. SingleOrDefault throws if that lookup returns
                                    ' more than one record.
                                    If db.existsBankTrxRecords(nCheckbookID, value.SequenceNumber, _
                                                               True) Then

                                        Dim BankGPRec = (From gp In db.getBankTrxRecords(nCheckbookID, value.SequenceNumber, True) Select gp).SingleOrDefault

                                        BankGPRec.LinkID = 0
                                        ' Only transaction types below 101 have their cleared
                                        ' amount, cleared date and ranking reset. Types 101 and up
                                        ' keep those values and lose just the link.
                                        If BankGPRec.TRXTYPE < 101 Then
                                            BankGPRec.ClrdAmt = 0
                                            ' 1/1/1900 is the date written here in place of a real
                                            ' cleared date.
                                            BankGPRec.clearedate = #1/1/1900#
                                            BankGPRec.RANKINGVALUE = 0
                                        End If
                                        db.SubmitChanges()

                                    End If

                                Next

                                'when selecting from the bank list view we should ignore all of the records regardless of the trxtype that is
                                'displayed in the listview.

                                Dim BankSelected = (From i In nBankListView.Items.Cast(Of Object)
                                                    Let LIVI = CType(i, ListViewItem)
                                                    Join _l In ItemsToProcess
                                                        On CInt(LIVI.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text) _
                                                        Equals _l
                                                    Select New With {.ItemIndex = LIVI.Index,
                                                                     .LinkID = CInt(LIVI.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text),
                                                                     .SequenceNumber = CInt(LIVI.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text)}).ToList

                                ' This is a second join, over all bank rows. It catches bank
                                ' partners of the processed link IDs even when the selection came
                                ' from the GP side.
                                For Each value In BankSelected

                                    ' Bank rows are matched to temp records by the bank sequence
                                    ' number under the same reconciliation number found above.
                                    If db.existsBankLinkRecordsByRecon(CInt(GPReconNUM), value.SequenceNumber) Then
                                        db.TWO_BankTrxMatching_TEMPs.DeleteAllOnSubmit(db.getBankLinkRecords(GPReconNUM, value.SequenceNumber))
                                        db.SubmitChanges()
                                    End If

                                    nBankListView.Items(value.ItemIndex).SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text = "0"

                                    ' Unlike the GP side, every bank row is unchecked and reset to
                                    ' the unreconciled image, whatever its type.
                                    nBankListView.Items(value.ItemIndex).Checked = False
                                    nBankListView.Items(value.ItemIndex).ImageIndex = EvtaNex.eImageIndex.UnReconed

                                    If db.existsBankTrxImportsWork(nCheckbookID, value.SequenceNumber) Then

                                        Dim BankLinkRec = (From bk In db.getBankTrxImportsWork(nCheckbookID, value.SequenceNumber) Select bk).SingleOrDefault

                                        ' The bank import work record has its link cleared, its
                                        ' status set to RowState.Unknown and its ranking zeroed,
                                        ' so it can be matched again.
                                        BankLinkRec.LinkID = Nothing
                                        BankLinkRec.ReconStat = CByte(RowState.Unknown)
                                        BankLinkRec.RANKINGVALUE = 0
                                        db.SubmitChanges()

                                    End If
                                Next

                                ' Complete only marks the scope. The commit happens when the Using
                                ' block disposes it. The list view edits above are already
                                ' applied, whether or not the commit succeeds.
                                ts.Complete()

                                ' ClearPriorHighlights receives the whole colored list and list
                                ' view, not the loop value. Each call works on the entire bank
                                ' list.
                                For Each value In BankSelected
                                    ClearPriorHighlights(nColoredListBank, nBankListView)
                                Next

                                For Each value In GPSelected
                                    ClearPriorHighlights(nColoredListGP, nGPListView)
                                Next

                            Catch ex As Exception
                                Throw ex
                            End Try

                        End Using

                        ' The data context's connection is closed explicitly after the transaction
                        ' scope has been disposed.
                        db.Connection.Close()

                    End Using

                End Using

            Catch ex As Exception
                Throw ex
            End Try

        Catch ex As Exception
            Throw ex
        End Try


    End Sub

#End Region

End Class
