Option Explicit On
Imports BankReconciliation.ReconcileOptions
Imports BankReconciliation.DragNDrop
Imports EvtaNex.CustomControls
Imports EvtaNex.EzBankRec.DataModel
Imports EvtaNex.Authentication
Imports EvtaNex
Partial Friend Class MainWindow
#Region "Matching"
	''' <summary>
	''' The listview items being selected in each listview must be the method
	'''     of matching
	''' </summary>
	''' <param name="e">ItemCheckedEventArgs</param>
	''' <remarks>Match records by selecting (clicking) with a left click.
	'''     The <see cref='CheckBoxMatchingCheckedChanged'/> event can also
	'''     be used to mark checkboxes in the Listview when used with the DragDrop
	'''     routine.
	''' </remarks>
	''' <history>
	''' 	2/7/2005	Created
	''' 	4/30/2009 1.0.3313.13 modified
	''' </history>
	''' 
	Friend Function ValidateMatch(ByVal sender As Object, ByVal e As EventArgs, _
												ByVal gplistview As DragAndDropListView, _
												ByVal bklistview As DragAndDropListView, _
												ByVal gpstatusbar As StatusBar, _
												ByVal bkstatusbar As StatusBar) As Boolean
		Try
			Const mydlmtr As String = ";"
			' Note: the key order is different due to the sorting routine
			Dim dic_LinkSums As New Dictionary(Of Integer, Dictionary(Of String, Decimal))
			Dim myGPLinkID As Integer = 0
			Dim myGPListItemIndex As Integer = 0
			Dim ItemCheckedEvent As ItemCheckedEventArgs = TryCast(e, ItemCheckedEventArgs)
			Dim ItemCheckEvent As ItemCheckEventArgs = TryCast(e, ItemCheckEventArgs)
			If IsNothing(e) Then
				Throw New Exception("Matching sender event argument is null")
			End If

			' e can be an ItemCheckedEventArgs, which carries the item, or an ItemCheckEventArgs,
			' which carries only an index into the sender's items.
			If Not IsNothing(ItemCheckedEvent) Then
				myGPLinkID = CInt(ItemCheckedEvent.Item.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text)
				myGPListItemIndex = ItemCheckedEvent.Item.Index
			Else
				myGPLinkID = CInt(sender.items(ItemCheckEvent.Index).SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text)
				myGPListItemIndex = ItemCheckEvent.Index
			End If
			' A link ID of 0 means the record is not linked to anything. Matching needs a link on
			' both sides.
			If myGPLinkID = 0 Then
				Throw New myException("The linkID was empty.  " & _
											"You cannot match records that are not linked")
			End If

			' ValidateMatchTotals fills dic_LinkSums with the gpDep, gpPmt, bkDep and bkPmt sums
			' for this link ID. Those sums are read back below only when the totals differ.
			If Not ValidateMatchTotals(gplistview, bklistview, myGPLinkID, myGPListItemIndex, dic_LinkSums, e) Then
				' Display the totals of the records checked for linking
				gpstatusbar.Text = String.Format("Sum of linked Records = " & _
																"Dep: {0:#,##.##;;0.00} " & _
																"Pmt:{1:#,##.##;;0.00} ", _
																dic_LinkSums(myGPLinkID).Select(Function(a) a).Where(Function(aSum) aSum.Key = "gpDep").Sum(Function(aSum) aSum.Value), _
																dic_LinkSums(myGPLinkID).Select(Function(a) a).Where(Function(aSum) aSum.Key = "gpPmt").Sum(Function(aSum) aSum.Value))
				' With the third format section, a zero total shows as 0.00. As an example, 1234.5
				' shows as 1,234.5.
				bkstatusbar.Text = String.Format("Sum of linked Records = " & _
																"Dep: {0:#,##.##;;0.00} " & _
																"Pmt:{1:#,##.##;;0.00} ", _
																dic_LinkSums(myGPLinkID).Select(Function(a) a).Where(Function(aSum) aSum.Key = "bkDep").Sum(Function(aSum) aSum.Value), _
																dic_LinkSums(myGPLinkID).Select(Function(a) a).Where(Function(aSum) aSum.Key = "bkPmt").Sum(Function(aSum) aSum.Value))

				' The status bars are filled before the throw, so the user still sees both sums
				' after marking is refused.
				Throw New MatchingException("The totals of the linked records do not match." & _
																"  Marking disallowed.")
			End If
			' The function never returns False. A failed check always ends in an exception
			' instead.
			Return True
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Routine to update the checkmark when the marking is done.  This
	'''     routine is to be invoked after the sequence number and the 
	'''     CMRecordNumbers are cross-matched
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <param name="gplistview"></param>
	''' <param name="gpstatusbar"></param>
	''' <returns></returns>
	''' <remarks></remarks>
	''' <history>
	''' 	3/13/2011	Modified the routine to clear records.
	'''                           The 50000 changes are in the GPWindow.
	'''                           All records are marked the same, regardless.
	''' </history>
	Friend Function UpdatedClearedAmounts(ByVal sender As Object, ByVal e As ItemCheckedEventArgs, _
																				ByVal checkbookid As String, _
																				ByVal gplistview As DragAndDropListView, _
																				ByVal bklistview As DragAndDropListView, _
																				ByVal gpstatusbar As StatusBar, _
																				ByVal bkstatusbar As System.Windows.Forms.StatusBar) As Boolean
		Try
			Const myDlmtr As String = ";"
			Dim mylinkID As Integer = CInt(e.Item.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text)
			' A record has to be linked before it can be cleared, because the link ID selects the
			' rows to update in both lists.
			If mylinkID = 0 Then
				Throw New myException("The linkID for the marked record was empty.  You must link a record to clear it")
			End If
			' Each listview item needs to be either cleared or unmarked.
			' Get the ListviewItem of the current transaction so both
			'      the GPListview and the BankListview (if they are
			'      linked) can be updated.
			Dim lvi_GPListItemChanged = (From item As ListViewItem _
																																In gplistview.Items _
																																Where item.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text = mylinkID.ToString _
																																Select item.Index, _
																																			LinkID = CInt(item.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text), _
																																			SequenceNumber = CInt(item.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text), _
																																			CMRecordNumber = CDec(item.SubItems(ColumnHeaderNames.TrxCMRecNum.ToString).Text), _
																																			DepAmount = CDec(item.SubItems(ColumnHeaderNames.TrxDepositAmount.ToString).Text), _
																																			PmtAmount = CDec(item.SubItems(ColumnHeaderNames.TrxPmtAmount.ToString).Text), _
																																			Marked = item.Checked).ToList
			Dim lvi_BKListItemChanged = (From item As ListViewItem _
																																In bklistview.Items _
																																Where item.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text = mylinkID.ToString _
																																Select item.Index, _
																																			LinkID = CInt(item.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text), _
																																			SequenceNumber = CInt(item.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text), _
																																			CMRecordNumber = CInt(item.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text), _
																																			DepAmount = CDec(item.SubItems(ColumnHeaderNames.TrxDepositAmount.ToString).Text), _
																																			PmtAmount = CDec(item.SubItems(ColumnHeaderNames.TrxPmtAmount.ToString).Text), _
																																			Marked = item.Checked).ToList
			' If the linkIDs don't match, then the item is alone.  If they do match
			' then it is marked with the linkID.
			' Mark the listview in the DB and the listItem
			Dim bln_isGPListviewFocused As Boolean = False
			' The source list is found by name, and that decides which list is treated as focused
			' when the marks are set.
			If e.Item.ListView.Name = gplistview.Name.Trim Then
				bln_isGPListviewFocused = True
			Else
				bln_isGPListviewFocused = False
			End If
			Try
				' A cloned connection is used for this work and is disposed when the Using block
				' ends.
				Using cloneConn As Connection = DirectCast(ConnCls.Clone(), Connection)
					Using GPDB As New CompanyDataDataContext(Security.ConvertToUnsecureString(cloneConn.SecuredConnectionString))
						cloneConn.dbConnect(GPDB)
						' Every GP row that carries the link ID is updated, not just the row that
						' was clicked. The cleared amount is deposit plus payment, for example 0 +
						' 75.25 = 75.25.
						For Each item In lvi_GPListItemChanged
							' Update the application record.  If the item was cleared,
							' update the database and mark the listview item.
							UpdateTableClearedAmounts(GPDB, checkbookid, item.SequenceNumber, item.CMRecordNumber, item.DepAmount + item.PmtAmount, True, e.Item.Checked)
							' Mark the listviews.  Duplicates will not
							' be marked
							If (From trx In GPDB.getBankTrxRecords(checkbookid.Trim, item.CMRecordNumber, True) Select trx).SingleOrDefault.TRXTYPE < 101 Then
								' This runs only when the stored transaction has TRXTYPE below
								' 101. Other rows are updated in the table, but their check mark
								' and icon are left alone.
								MarkListviewStatus(bln_isGPListviewFocused, gplistview, item.Index, e.Item.Checked)
							End If
						Next
						For Each item In lvi_BKListItemChanged
							' The bank branch looks up records by sequence number only, so the
							' CMRecordNumber passed here has no effect.
							UpdateTableClearedAmounts(GPDB, checkbookid, item.SequenceNumber, item.CMRecordNumber, item.DepAmount + item.PmtAmount, False, e.Item.Checked)
							' The bank list counts as focused only when the event came from it,
							' which is the reverse of the GP list.
							MarkListviewStatus(Not bln_isGPListviewFocused, bklistview, item.Index, e.Item.Checked)
						Next
						GPDB.Connection.Close()
					End Using
				End Using
				' Auto-scroll happens only for a one-to-one match. The bank list follows only when
				' the GP list actually scrolled.
				If lvi_GPListItemChanged.Count = 1 AndAlso lvi_BKListItemChanged.Count = 1 Then
					If AutoScroll(gplistview) = True Then
						AutoScroll(bklistview)
					End If
				End If
				Return True
			Catch ex As Exception
				Throw ex
			End Try
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Mark the listviews after the recon operation has been completed.  The
	''' checkbox for each reconciled record is checked for the record and all
	''' that are duplicates.
	''' 
	''' </summary>
	''' <param name="isFocusedListview">True on the GP listview.  The checkbox
	'''     state is set to true on the focused listview.  On the other, the
	'''     state is set to true only if the item line is not focused 
	'''     (highlighted) on that listview</param>
	''' <param name="listview">The Listview where the marking is to take place</param>
	''' <param name="itemindex">The listitem index for the listitem that is to be
	'''     marked for reconciliation.  This allows the situation where the record
	'''     is duplicated on both listviews to mark the duplicates.</param>
	''' <param name="checkedstatus">Boolean value that is set to ensure that the
	'''     state of the item is maintained.  Use Listviewitem.Checked to get
	'''     the current state of the listitem.  This approach avoids the situation
	'''     where the marking or unmarking is done on incorrect (not yet updated)
	'''     data.</param>
	''' <remarks>The search for duplicates will be done in the system tables
	''' </remarks>
	''' <history>
	'''     2/20/2006   Created
	''' </history>
	Friend Sub MarkListviewStatus(ByVal isFocusedListview As Boolean, _
										 ByVal listview As DragAndDropListView, _
										 ByVal itemindex As Integer, _
										 ByVal checkedstatus As Boolean)
		Try
			If Not isFocusedListview Then
				listview.Items(itemindex).Checked = checkedstatus
			Else
				' On the list that raised the event, the focused item already shows the user's new
				' check state. Only its icon and text are refreshed here.
				If Not listview.FocusedItem.Index = itemindex Then
					listview.Items(itemindex).Checked = checkedstatus
				End If
			End If
			' The icon and the item text always hold the same status value, so sorting on the text
			' follows the icon.
			If checkedstatus Then
				listview.Items(itemindex).ImageIndex = EvtaNex.eImageIndex.Reconed
				' text is used when sorting
				listview.Items(itemindex).Text = CStr(EvtaNex.eImageIndex.Reconed)
			Else
				listview.Items(itemindex).ImageIndex = EvtaNex.eImageIndex.UnReconed
				listview.Items(itemindex).Text = CStr(EvtaNex.eImageIndex.UnReconed)
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Update the GP or the EzBankRec table depending on which routine was
	''' invoked.
	''' </summary>
	''' <param name="db"></param>
	''' <param name="checkbookid"></param>
	''' <param name="sequencenumber"></param>
	''' <param name="cmrecnum"></param>
	''' <param name="updateGPTable">True when the GP Bank Transaction Work table 
	'''     is to be updated</param>
	''' <history>
	'''     2/17/2006   Added - backed off on the routine
	'''                               implementatin to effect a rollback if
	'''                               the GP transaction is commited but the
	'''                               EzBR update fails.
	'''           3/11/2009   Check if gp
	''' </history>
	Friend Sub UpdateTableClearedAmounts(ByVal db As CompanyDataDataContext, _
												ByVal checkbookid As String, _
												ByVal sequencenumber As Integer, _
									  ByVal cmrecnum As Decimal, _
												ByVal clearedAmount As Decimal, _
												ByVal updateGPTable As Boolean, _
												ByVal isChecked As Boolean)
		Try
			If updateGPTable Then
				Dim gprec As New TWO_BankTrxRec_WORK
				' If no matching record exists, nothing is written and no new record is inserted.
				If db.existsBankTrxRecords(checkbookid, cmrecnum, True) Then
					gprec = db.getBankTrxRecords(checkbookid, cmrecnum, True).SingleOrDefault
					If isChecked Then
						gprec.ClrdAmt = clearedAmount
						' Now.Date drops the time, so the clear date is stored as midnight of
						' today.
						gprec.clearedate = Now.Date
						gprec.RANKINGVALUE = CInt(EvtaNex.eImageIndex.Reconed)
					Else
						' Unclear the amount only if it has not been posted
						If gprec.TRXTYPE < 101 Then
							gprec.ClrdAmt = 0
							gprec.clearedate = #1/1/1900#
						End If
						' The ranking is reset even for posted records. Those records keep their
						' cleared amount and date.
						gprec.RANKINGVALUE = 0
					End If
					' Each call commits on its own, so when a later record in the loop fails, the
					' records already processed stay saved in the database.
					db.SubmitChanges()
				End If
			Else
				Dim bkrec As New TWO_BankTrxImports_WORK
				If db.existsBankTrxImportsWork(checkbookid, sequencenumber) Then
					bkrec = db.getBankTrxImportsWork(checkbookid, sequencenumber).SingleOrDefault
					If isChecked Then
						' ReconStat is 1 when the record is marked and 0 when it is unmarked.
						bkrec.ReconStat = CByte(RowState.Cleared)
						bkrec.RANKINGVALUE = CInt(EvtaNex.eImageIndex.Reconed)
					Else
						bkrec.ReconStat = CByte(RowState.Unknown)
						bkrec.RANKINGVALUE = 0
					End If
					db.SubmitChanges()
				End If
			End If

		Catch ex As Exception
			Throw ex
		End Try
	End Sub
#End Region

End Class
