' Highlights, in a GP list view and a bank list view, the rows that share a link with a clicked
' row, using link records from the checkbook's ongoing reconciliation. HightlightLinkRecords works
' from the link tables. It turns the clicked row's links into lookups of sequence numbers, maps
' them to list view items with CreateListOfLinkedItems, and colors them with ColorListSubItems and
' ColorFocusedSelections. It also writes the link ID into selected rows that still show 0.
' SetLinkRecordsHightLight starts instead from the TrxLinkID column already on the row and colors
' the items in each list that carry that ID. Both methods first clear earlier highlights in both
' lists, then pass the same two integer lists to the coloring calls.
Imports TWO.Data
Imports EvtaNex.Shared
Imports EvtaNex.EzBankRec.Controllers.BNK
Imports System.Data.Linq.SqlClient
Imports System.Data.SqlClient
Imports EvtaNex.EzBankRec.Controllers
Imports System.Runtime.InteropServices
Imports EvtaNex.EzBankRec.DataModel.Controllers
Imports EvtaNex.EzBankRec.Controllers.EzControllers

Partial Class MainWindow

    ''' <summary>
    ''' Highlights all receipts that are linked to each other.
    ''' </summary>
    Friend Sub HightlightLinkRecords(nRow As ListViewItem,
                                     ByRef nGPListView As BankReconciliation.DragNDrop.DragAndDropListView,
                                     ByRef nBankListView As BankReconciliation.DragNDrop.DragAndDropListView,
                                     nColoredListGP As List(Of Integer),
                                     nColoredListBank As List(Of Integer),
                                     nCheckbookID As String,
                                     nColor As System.Drawing.Color,
                                     nStatusBar As System.Windows.Forms.StatusBar)

        Try

            Dim matchingTempList As ILookup(Of Decimal, Decimal)
            Dim gpLinkID As Integer
            Dim clonedKeys As Dictionary(Of Integer, Integer)

            Dim useColor As Color = nColor
            ' The clicked row's own ListView decides the direction: a name equal to the GP list's
            ' trimmed name means GP, and any other name is treated as Bank.
            Dim gpListViewSelection As ListViewSelection = IIf(nRow.ListView.Name = nGPListView.Name.Trim(), ListViewSelection.GP, ListViewSelection.Bank)

            Dim recNum As Decimal
            Dim trxSeqNum As Integer

            ' The data context is built from the plain-text form of a cloned connection's secured
            ' connection string, and both objects are disposed when the Using block ends.
            Using tmpConn As TWO.Connection.Connection = DirectCast(ConnCls.Clone, TWO.Connection.Connection),
        dbConn As New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString( _
                                        tmpConn.SecuredConnectionString))

                Dim currentRecon As Decimal

                ' dbConnect is called only when the context's connection is not already open.
                If dbConn.Connection.State <> ConnectionState.Open Then tmpConn.dbConnect(dbConn)

                With Me
                    ' SingleOrDefault gives 0 when the checkbook has no ongoing reconciliation and
                    ' throws when it has more than one. Every later query is filtered by this
                    ' number.
                    currentRecon = dbConn.getActiveReconciliation(nCheckbookID, ReconciledState.Ongoing).Select(Function(r) r.RECONUM).SingleOrDefault
                    ' The sequence number cell must parse as an integer, or CInt throws and the
                    ' outer handler rethrows.
                    trxSeqNum = CInt(nRow.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text)

                    'This is a hack until we get all receipts in CMTransaction working with BankTransactions...
                    If gpListViewSelection = ListViewSelection.GP Then
                        ' GP rows find their link records by the CM record number column, while
                        ' bank rows use the sequence number for both values.
                        recNum = CType(nRow.SubItems(ColumnHeaderNames.TrxCMRecNum.ToString).Text, Decimal)
                    Else
                        recNum = trxSeqNum
                    End If

                    'The next two procedures are key to setting up
                    'the system for all other classes to work with 
                    'matching and linked records.
                    .ClearPriorHighlights(nColoredListGP, nGPListView)
                    ' Both lists are cleared whichever side was clicked, so highlights left from a
                    ' previous click on either list do not remain.
                    .ClearPriorHighlights(nColoredListBank, nBankListView)

                    If gpListViewSelection = ListViewSelection.GP Then
                        ' When the GP record has no link rows in this reconciliation, nothing is
                        ' colored and both views stay cleared.
                        If dbConn.existsGPLinkRecordsByRecon(currentRecon, recNum) Then
                            ' The lookup maps each GP sequence number to the bank sequence numbers
                            ' linked to it. For example, GP 12 linked to bank 40 and 41 gives key
                            ' 12 with values 40 and 41.
                            matchingTempList = dbConn.getGPLinkRecordsByRecon(currentRecon, recNum).Select(Function(ls) ls).ToLookup(Function(k) k.GPSequenceNumber, Function(k) k.BankSequenceNumber)
                            ' The link rows are expected to share one LinkID and one record type.
                            ' Distinct.SingleOrDefault throws if they carry two different values.
                            gpLinkID = dbConn.getGPLinkRecordsByRecon(currentRecon, recNum).Select(Function(ls) ls.LinkID).Distinct.SingleOrDefault
                            Dim gpRecordType As Short = dbConn.getGPLinkRecordsByRecon(currentRecon, recNum).Select(Function(ls) ls.RCRDTYPE).Distinct.SingleOrDefault

                            clonedKeys = New Dictionary(Of Integer, Integer)

                            'To tell whether it is a manual match or a gp matching
                            'record, we have to check if the RecordType is 0 or not. 
                            If gpRecordType = 0 Then
                                'Get the KeyPair values of the Header Items so they can
                                'be linked later. 
                                Try
                                    ' The bank side is colored from a GP click only for record
                                    ' type 0. A myException is shown in the status bar instead of
                                    ' stopping the method, and coloring then runs with the
                                    ' dictionary as it stands.
                                    clonedKeys = CreateListOfLinkedItems(matchingTempList, nBankListView)
                                Catch ex As myException
                                    nStatusBar.Text = ex.Message
                                Catch ex As Exception
                                    Throw ex
                                End Try

                                ColorListSubItems(clonedKeys, nBankListView, nColoredListBank, gpLinkID, useColor)
                                ColorFocusedSelections(nBankListView, clonedKeys, useColor)
                            End If

                            ' The lookup is rebuilt from every link row with this LinkID in the
                            ' current reconciliation, keyed and valued by GP sequence number, so
                            ' the whole GP group is colored and not only the clicked row. The
                            ' anonymous type lets Distinct drop repeated GP numbers.
                            matchingTempList = dbConn.getLinkRecords(gpLinkID).Where(Function(w) w.RECONUM = currentRecon).Select(Function(ls) New With {Key ls.GPSequenceNumber, Key .repeat = ls.GPSequenceNumber}).Distinct.ToLookup(Function(k) k.GPSequenceNumber, Function(k) k.GPSequenceNumber)

                            Try
                                clonedKeys = CreateListOfLinkedItems(matchingTempList, nGPListView)
                            Catch ex As myException
                                nStatusBar.Text = ex.Message
                            Catch ex As Exception
                                Throw ex
                            End Try

                            ColorListSubItems(clonedKeys, nGPListView, nColoredListGP, gpLinkID, useColor)
                            ColorFocusedSelections(nGPListView, clonedKeys, useColor)

                            'need to update the reconciled lvItem as 
                            'it is the only record that remains to have 
                            'a LinkID of 0. 

                            For Each gpLvItem As ListViewItem In nGPListView.SelectedItems
                                ' Selected GP rows whose link column still reads 0 get the link ID
                                ' written in. For example, 1234 is formatted as "1,234" under a
                                ' comma-grouping culture. This column is what
                                ' SetLinkRecordsHightLight reads later.
                                If ToInt(gpLvItem.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text) = 0 Then
                                    gpLvItem.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text = gpLinkID.ToString("#,##0")
                                End If
                            Next
                        End If

                    Else 'For Banks only
                        ' Bank links are looked up by sequence number, with the reconciliation
                        ' number narrowed to Integer.
                        If dbConn.existsBankLinkRecordsByRecon(CInt(currentRecon), trxSeqNum) Then
                            ' This lookup runs the opposite way to the GP branch: each bank
                            ' sequence number maps to its linked GP sequence numbers.
                            Dim headerListLookup As ILookup(Of Decimal, Decimal) = dbConn.getBankLinkRecords(currentRecon, trxSeqNum).Select(Function(ls) ls).ToLookup(Function(k) k.BankSequenceNumber, Function(k) k.GPSequenceNumber)

                            'To know for sure which one to match look for the TrxLinkID
                            'but knowing which direction we want to go. 
                            Dim linkID As Integer = dbConn.getBankLinkRecords(currentRecon, trxSeqNum).Select(Function(ls) ls.LinkID).Distinct.SingleOrDefault

                            ' RCRDTYPE is cast to ListViewSelection, and the GP side is colored
                            ' only when the link covers Both lists.
                            Dim recordType As ListViewSelection = CType(dbConn.getBankLinkRecords(currentRecon, trxSeqNum).Select(Function(ls) ls.RCRDTYPE).Distinct.SingleOrDefault, ListViewSelection)

                            Dim bankClonedKeys As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

                            Try
                                ' The GP items are resolved before the record type check, so a
                                ' myException is reported here even when the GP side will not be
                                ' colored.
                                bankClonedKeys = CreateListOfLinkedItems(headerListLookup, nGPListView)
                            Catch ex As myException
                                nStatusBar.Text = ex.Message
                            Catch ex As Exception
                                Throw ex
                            End Try

                            If recordType = ListViewSelection.Both Then
                                ColorListSubItems(bankClonedKeys, nGPListView, nColoredListGP, linkID, useColor)
                                ColorFocusedSelections(nGPListView, bankClonedKeys, useColor)
                            End If

                            ' Every bank sequence number that shares the LinkID in this
                            ' reconciliation is collected and deduplicated in the same way as the
                            ' GP branch.
                            headerListLookup = dbConn.getLinkRecords(linkID, currentRecon).Where(Function(ls) ls.RECONUM = currentRecon).Select(Function(ls) New With {Key ls.BankSequenceNumber, Key .repeat = ls.BankSequenceNumber}).Distinct.ToLookup(Function(k) k.BankSequenceNumber, Function(k) k.BankSequenceNumber)
                            ' This call has no handler of its own, so a myException here ends the
                            ' method through the outer rethrow.
                            bankClonedKeys = CreateListOfLinkedItems(headerListLookup, nBankListView)

                            ColorListSubItems(bankClonedKeys, nBankListView, nColoredListBank, linkID, useColor)
                            ColorFocusedSelections(nBankListView, bankClonedKeys, useColor)
                            ' The selected bank rows then receive the link ID, matching the GP
                            ' loop above.
                            BNK.ListviewExtensions.SetLinkIDofSelectedItems(linkID, nBankListView)
                        End If
                    End If

                    ' The connection is closed explicitly before the Using block disposes the
                    ' context.
                    dbConn.Connection.Close()
                End With
            End Using
        Catch ex As Exception
            ' Any exception, including one from the helper calls, is passed on to the caller.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Must be run on Form_Refresh and Load Event also
    ''' </summary>
    Friend Sub SetLinkRecordsHightLight(lvi As ListViewItem, _
                                        ByRef nGPListView As BankReconciliation.DragNDrop.DragAndDropListView, _
                                        ByRef nBankListView As BankReconciliation.DragNDrop.DragAndDropListView, _
                                        nColoredListGP As List(Of Integer), _
                                        nColoredListBank As List(Of Integer), _
                                        nCheckbookID As String, _
                                        nColor As System.Drawing.Color, _
                                        nStatusBar As System.Windows.Forms.StatusBar)

        Try
            ' The direction test is the same as in HightlightLinkRecords.
            Dim gpListViewSelection As ListViewSelection = IIf(lvi.ListView.Name = nGPListView.Name.Trim(), ListViewSelection.GP, ListViewSelection.Bank)

            Dim trxSeqNum As Decimal = CDec(lvi.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text)
            Dim recNumber As Integer = 0

            If gpListViewSelection = ListViewSelection.GP Then
                ' recNumber is an Integer, so both the decimal record number and the sequence
                ' number are converted implicitly, and any fraction is rounded.
                recNumber = CType(lvi.SubItems(ColumnHeaderNames.TrxCMRecNum.ToString).Text, Decimal)
            Else
                recNumber = trxSeqNum
            End If

            ' The link ID is read from the row's text and converted implicitly, so an empty or
            ' non-numeric cell throws.
            Dim LinkID As Integer = lvi.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text

            ClearPriorHighlights(nColoredListGP, nGPListView)
            ClearPriorHighlights(nColoredListBank, nBankListView)

            ' Highlights are cleared before the LinkID test, so clicking an unlinked row with
            ' LinkID 0 removes the existing highlights and exits without opening a connection.
            If LinkID = 0 Then Exit Sub

            Using tmpConn As TWO.Connection.Connection = DirectCast(ConnCls.Clone, TWO.Connection.Connection),
           dbConn As CompanyDataDataContext = New CompanyDataDataContext( _
           EvtaNex.Authentication.Security.ConvertToUnsecureString( _
                tmpConn.SecuredConnectionString))

                If dbConn.Connection.State <> ConnectionState.Open Then
                    tmpConn.dbConnect(dbConn)
                End If

                ' In this method the reconciliation number is held as an Integer.
                Dim currentRecon As Integer = dbConn.getActiveReconciliation(nCheckbookID, ReconciledState.Ongoing).Select(Function(r) r.RECONUM).SingleOrDefault()

                Using cn = EvtaNex.Sql.SqlHelper.CreateSqlConnection(tmpConn, True, False)
                    Dim trx = EzBankRec.DataModel.Controllers.BankRecTrxsWork.Get(tmpConn, cn, nCheckbookID, recNumber).SingleOrDefault
                    EzBankRec.DataModel.Controllers.BankRecTrxImportsWork.Get(tmpConn, cn, trxSeqNum)
                    Dim mt = EzBankRec.DataModel.Controllers.BankRecTrxMatchingTemp.Get(tmpConn, cn, currentRecon, recNumber)

                    If (trx IsNot Nothing AndAlso mt IsNot Nothing) Then
                        If (gpListViewSelection = ListViewSelection.GP) Then
                            mt.Select(Function(ls) ls).ToLookup(Function(k) k.GPSequenceNumber, Function(k) k.BankSequenceNumber)
                        Else
                            dbConn.getBankLinkRecords(currentRecon, trxSeqNum).Select(Function(ls) ls).ToLookup(Function(k) k.GPSequenceNumber, Function(k) k.BankSequenceNumber)
                        End If
                    End If
                End Using

                'This updates the Lvi Listview
                If dbConn.existsLinkRecords(LinkID) Then
                    ' Coloring depends on the LinkID shown in the list views. If the database
                    ' still has link rows for it, the GP items carrying that ID are fetched and
                    ' colored, and a list with no such items is skipped.
                    If BNK.ListviewExtensions.GetLinkedLVItems(LinkID, nGPListView).Count > 0 Then
                        BNK.ListviewExtensions.ColorListSubItems(BNK.ListviewExtensions.GetLinkedLVItems(LinkID, nGPListView), nColoredListGP, LinkID, nColor)
                        BNK.ListviewExtensions.ColorFocusedSelections(nGPListView, BNK.ListviewExtensions.GetLinkedLVItems(LinkID, nGPListView), nColor)
                    End If
                End If

                ' The bank list gets the same treatment on its own, so both sides of a link are
                ' highlighted whichever list was clicked.
                If dbConn.existsLinkRecords(LinkID) Then
                    If BNK.ListviewExtensions.GetLinkedLVItems(LinkID, nBankListView).Count > 0 Then
                        BNK.ListviewExtensions.ColorListSubItems(BNK.ListviewExtensions.GetLinkedLVItems(LinkID, nBankListView), nColoredListBank, LinkID, nColor)
                        BNK.ListviewExtensions.ColorFocusedSelections(nBankListView, BNK.ListviewExtensions.GetLinkedLVItems(LinkID, nBankListView), nColor)
                    End If
                End If

            End Using
        Catch ex As Exception
            ' Exceptions from the queries or the coloring helpers are rethrown to the caller.
            Throw ex
        End Try


    End Sub


End Class
