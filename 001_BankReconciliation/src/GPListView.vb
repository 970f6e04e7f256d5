' Builds and maintains a WinForms list view of bank transaction records read from the company
' database, with one row per record and columns for flag, type, date, document, description,
' payee, deposit and payment amounts, sequence number, CM record number and link ID.
' ConstructGPListview sets up the columns and view properties. PopulateGPListview then fills rows
' from a query filtered by cleared state and by a restriction text, and sizes the columns from
' saved settings. Cells are found by subitem names taken from ColumnHeaderNames, and the type
' column holds TrxTypesGPLV names, which the selection lookups and adjustment detection compare
' against. addAdjustment, updateAdjustment and deleteAdjustment change single rows in place, and
' every database access works on a clone of ConnCls that is opened and closed within the call.
Option Explicit On
Imports System.Linq
Imports System.Data.Linq.SqlClient

Imports EvtaNex
Imports EvtaNex.Common

Imports System.Windows.Forms
Imports System.Drawing

Imports System.Collections.Generic


''' <summary>
''' Holds the shared Connection in ConnCls and disposes it in Dispose. The list view is passed to
''' each method and never stored in a field, so one instance can serve any DragAndDropListView.
''' </summary>
Friend Class GPListView
    Implements IDisposable

    ''' <summary>
    ''' Indexes into _customFmts: each member's ordinal picks the format string at that position, so
    ''' the enum order and the array order must stay aligned. For example, CustomFormats.Currency is
    ''' 1 and selects "#,##0.00", which shows 1234.5 as "1,234.50".
    ''' </summary>
    Private Enum CustomFormats
        Number
        Currency
        [Date]
        [Decimal]
    End Enum

    ''' <summary>
    ''' Member names serve as the column keys and as the Name of each subitem, so lookups such as
    ''' SubItems(ColumnHeaderNames.TrxDate.ToString) depend on these exact names. The declaration
    ''' order is not the display order: CreateGPListviewColumns adds CMRecnum after SeqNumber.
    ''' </summary>
    Friend Enum ColumnHeaderNames
        TrxFlag
        TrxType
        TrxCMRecNum
        TrxDate
        TrxDocNumber
        TrxDescription
        TrxPaidToRcvdFrom
        TrxDepositAmount
        TrxPmtAmount
        TrxMarked
        TrxSeqNumber   'New 2.1.0.110 column
        TrxLinkID      'New 2.2.0.114 column
    End Enum

    ''' <summary>
    ''' The member names are what the type column displays, what the restriction text is matched
    ''' against in PopulateGPListview, and what createListOfAdjustmentTypes returns. Values 1 to 7
    ''' are the ordinary types and 101 to 104 are the adjustments. Record TRXTYPE values are turned
    ''' into names with Enum.GetName, so a value with no member here leaves the type cell empty.
    ''' </summary>
    Friend Enum TrxTypesGPLV
        Dep = 1
        Rec = 2
        Chk = 3
        Wdl = 4
        Inc = 5
        Dec = 6
        Xfer = 7
        Int = 101
        Svc = 104
        OInc = 102
        ODec = 103
    End Enum

    ''' <summary>
    ''' Repeats the adjustment members of TrxTypesGPLV with the same values; adjustment detection in
    ''' this class reads TrxTypesGPLV names.
    ''' </summary>
    Friend Enum TrxAdjustmentTypesLV
        Int = 101
        Svc = 104
        OInc = 102
        ODec = 103
    End Enum

    ''' <summary>
    ''' Format strings indexed by CustomFormats: whole numbers with group separators, two-decimal
    ''' amounts, month/day/year dates, and five-decimal values used for the CM record number.
    ''' </summary>
    Private _customFmts As String() = New String() {"#,##0", "#,##0.00", "MM/dd/yyyy", "#,##0.00000"}

    ''' <summary>
    ''' Template connection. Each database operation clones it and connects only the clone. Dispose
    ''' disposes whichever Connection is current, including one assigned through ConnCls.
    ''' </summary>
    Private _connection As New Connection

    Property ConnCls() As Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As Connection)
            _connection = value
        End Set
    End Property

    ''' <summary>
    ''' Construct the Item Properties of the GP Listview
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Friend Sub ConstructGPListview(ByVal sender As DragNDrop.DragAndDropListView)
        ' ListView.Clear removes both items and columns, so the layout is rebuilt from scratch on
        ' each call and rows must be populated again afterwards.
        If sender.Columns.Count > 0 Then
            sender.Clear()
        End If
        ' Columns must exist before rows are added, since each row's subitems line up with the
        ' columns by position.
        CreateGPListviewColumns(sender)
        SetGPListviewProperties(sender)
    End Sub

    ''' <summary>
    ''' Create the Columns for the GP Listview
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub CreateGPListviewColumns(ByVal sender As DragNDrop.DragAndDropListView)

        ' Each column is added with the enum name as key and a caption as text. This order, 11
        ' columns from Flag to LinkID, is the order in which PopulateGPListview, addAdjustment and
        ' updateAdjustment add subitems, and SortListView assigns one sorter per position in the
        ' same order.
        sender.Columns.Add(ColumnHeaderNames.TrxFlag.ToString, "Flag")
        sender.Columns.Add(ColumnHeaderNames.TrxType.ToString(), "Trx Type")
        sender.Columns.Add(ColumnHeaderNames.TrxDate.ToString(), "Date")
        sender.Columns.Add(ColumnHeaderNames.TrxDocNumber.ToString(), "Document #")
        sender.Columns.Add(ColumnHeaderNames.TrxDescription.ToString(), "Description")
        sender.Columns.Add(ColumnHeaderNames.TrxPaidToRcvdFrom.ToString(), "PaidToRcvd From")
        sender.Columns.Add(ColumnHeaderNames.TrxDepositAmount.ToString(), "Deposit Amount")
        sender.Columns.Add(ColumnHeaderNames.TrxPmtAmount.ToString(), "Payment Amount")
        sender.Columns.Add(ColumnHeaderNames.TrxSeqNumber.ToString(), "SeqNumber")
        sender.Columns.Add(ColumnHeaderNames.TrxCMRecNum.ToString(), "CMRecnum")
        sender.Columns.Add(ColumnHeaderNames.TrxLinkID.ToString(), "LinkID")

        ' Only the data-bearing columns get an explicit alignment; Flag and Trx Type keep the
        ' default.
        sender.Columns(ColumnHeaderNames.TrxDate.ToString()).TextAlign = HorizontalAlignment.Left
        sender.Columns(ColumnHeaderNames.TrxDocNumber.ToString()).TextAlign = HorizontalAlignment.Left
        sender.Columns(ColumnHeaderNames.TrxDescription.ToString()).TextAlign = HorizontalAlignment.Left
        sender.Columns(ColumnHeaderNames.TrxPaidToRcvdFrom.ToString()).TextAlign = HorizontalAlignment.Left
        sender.Columns(ColumnHeaderNames.TrxDepositAmount.ToString()).TextAlign = HorizontalAlignment.Right
        sender.Columns(ColumnHeaderNames.TrxPmtAmount.ToString()).TextAlign = HorizontalAlignment.Right
        sender.Columns(ColumnHeaderNames.TrxSeqNumber.ToString()).TextAlign = HorizontalAlignment.Right
        sender.Columns(ColumnHeaderNames.TrxCMRecNum.ToString()).TextAlign = HorizontalAlignment.Right
        sender.Columns(ColumnHeaderNames.TrxLinkID.ToString()).TextAlign = HorizontalAlignment.Right

    End Sub

    ''' <summary>
    ''' Manage column widths
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <remarks></remarks>
    Friend Sub SetColumnWidths(ByVal sender As DragNDrop.DragAndDropListView, columnSettings As EzBankRec.BAL.ColumnSettings)
        ' colSizes is read with the one-based index idx, so entry 1 belongs to the first column
        ' and the collection must hold at least Columns.Count + 1 entries.
        Dim colSizes = columnSettings.GPColumnSizes
        Dim dataWidth As Integer = 0, headerWidth As Integer = 0

        ' For each column, the natural data width and the header width are measured first. One of
        ' three rules from the saved size then applies: -1 takes the larger of the two, 0 hides
        ' the column, and any other value is used as a fixed pixel width. For example, with a
        ' setting of -1, a data width of 80 and a header width of 95, the column ends at 95.
        For i = 0 To sender.Columns.Count - 1
            Dim idx = i + 1
            dataWidth = 0
            headerWidth = 0

            ' Setting Width to -1 sizes the column to its longest item. Reading it back gives
            ' that width in pixels.
            sender.Columns(idx - 1).Width = -1

            dataWidth = sender.Columns(idx - 1).Width

            ' Width -2 sizes the column to fit its header text, and reading it back gives that
            ' width to compare with dataWidth.
            sender.Columns(idx - 1).Width = -2

            headerWidth = sender.Columns(idx - 1).Width
            If colSizes(idx) = -1 Then
                If dataWidth > headerWidth Then
                    sender.Columns(idx - 1).Width = dataWidth
                Else
                    sender.Columns(idx - 1).Width = headerWidth
                End If
            ElseIf colSizes(idx) = 0 Then
                ' A width of 0 hides the column but keeps it and its subitems, so lookups by key
                ' still find the cells.
                sender.Columns(idx - 1).Width = 0
            Else
                sender.Columns(idx - 1).Width = colSizes(idx)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Set up Properties for the GP Listview
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub SetGPListviewProperties(ByVal sender As DragNDrop.DragAndDropListView)
        ' Checkboxes let PopulateGPListview show cleared records as checked. AllowDrop is off,
        ' while row reordering and column reordering stay on.
        sender.CheckBoxes = True
        sender.AllowDrop = False
        sender.AllowReorder = True
        sender.AllowColumnReorder = True
        sender.FullRowSelect = True
        sender.LineColor = Color.Coral
        sender.View = View.Details
        ' With HideSelection off, selected rows stay visible when focus leaves the list, and the
        ' adjustment methods act on that current selection.
        sender.HideSelection = False
        sender.OwnerDraw = False
        ' Built-in sorting stays off; ordering is left to SortListView and RowComparer.
        sender.Sorting = SortOrder.None
        ' ColumnHeaderAutoResizeStyle.None leaves the widths alone here; SetColumnWidths sets them
        ' once rows exist.
        sender.AutoResizeColumns(ColumnHeaderAutoResizeStyle.None)
    End Sub

    ''' <summary>
    ''' Removes rows only and keeps columns and properties. PopulateGPListview appends without
    ''' clearing, so calling this first avoids duplicate rows.
    ''' </summary>
    Friend Sub ClearListviewData(ByVal sender As DragNDrop.DragAndDropListView)
        sender.Items.Clear()
    End Sub

    ''' <summary>
    ''' Populate the GP Listview
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub PopulateGPListview(ByVal nCheckBookID As String _
                                  , sender As DragNDrop.DragAndDropListView _
                                  , ByVal filter As FilterTypes _
                                  , ByVal restriction As String _
                                  , processSettings As EzBankRec.BAL.ProcessSettings)


        Try

            ' The list is hidden and layout suspended while rows are added one by one. Both
            ' are restored below, and also in the Catch block when populating fails.
            sender.Hide()
            sender.SuspendLayout()

            ' A clone of ConnCls supplies the connection string for a fresh data context, and both
            ' are disposed at the end of the Using blocks.
            Using newConn As Connection = DirectCast(ConnCls.Clone, Connection)
                Using ctxCompData As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(newConn.SecuredConnectionString))
                    newConn.dbConnect(ctxCompData)

                    ' chkWdl lists the types whose TRXAMNT is shown as a payment, and depRec the
                    ' types whose DepAmt is shown as a deposit. A type in neither list shows 0.00
                    ' in that column, except transfers, which show both amounts.
                    Dim chkWdl As New List(Of CMTrxType)
                    chkWdl.Add(CMTrxType.Check)
                    chkWdl.Add(CMTrxType.DecAdjustment)
                    chkWdl.Add(CMTrxType.ReconOtherDecAdjustment)
                    chkWdl.Add(CMTrxType.Withdrawal)
                    chkWdl.Add(CMTrxType.ReconServiceAdjustment)
                    Dim depRec As New List(Of CMTrxType)
                    depRec.Add(CMTrxType.Deposit)
                    depRec.Add(CMTrxType.IncAdjustment)
                    depRec.Add(CMTrxType.Reciept)
                    depRec.Add(CMTrxType.ReconInterestAdjustment)
                    depRec.Add(CMTrxType.ReconOtherIncAdjustment)

                    ' When the checkbook has no records, no rows are added but the columns are
                    ' still sized below, and any existing rows stay as they were.
                    If ctxCompData.existsBankTrxRecords(nCheckBookID) Then

                        ' Keeps only the TrxTypesGPLV entries whose name equals the trimmed
                        ' restriction; for example, restriction "Chk" gives {3, "Chk"}. A
                        ' restriction that matches no name yields an empty dictionary, so the
                        ' type-filtered branches below then select nothing.
                        Dim q = From tt As KeyValuePair(Of Short, String) In createListOfTrxTypes Where tt.Value.Trim = restriction.Trim

                        Dim trxTypes As Dictionary(Of Short, String) = q.ToDictionary(Function(k) k.Key, Function(k) k.Value)

                        Dim tblTrxRec As IEnumerable(Of TWO_BankTrxRec_WORK) = Nothing

                        ' filter chooses the cleared state and restriction chooses the type. Under
                        ' every filter, the Unlinked restriction selects records with LinkID 0
                        ' without checking the cleared amount.
                        Select Case filter
                            Case FilterTypes.All
                                '  Specified Restriction Types
                                If restriction = RestrictionTypesGP.None.ToString.Trim Then
                                    '  Do Nothing as we just want all of them.
                                    tblTrxRec = From z In ctxCompData.getBankTrxRecords(nCheckBookID)
                                ElseIf restriction = EvtaNex.[Shared].Common.GetEnumDescription(EzBankRec.Descriptor.RestrictionGPTypes.Unlinked) Then
                                    tblTrxRec = From z In ctxCompData.getBankTrxRecords(nCheckBookID) Where z.LinkID = 0

                                Else
                                    tblTrxRec = From z In ctxCompData.getBankTrxRecords(nCheckBookID)
                                                Where trxTypes.ContainsKey(z.TRXTYPE)
                                End If


                            Case FilterTypes.Marked
                                If restriction = RestrictionTypesGP.None.ToString.Trim Then

                                    ' Marked means fully cleared: ClrdAmt equals TRXAMNT plus
                                    ' DepAmt. For example, a check with TRXAMNT 150, DepAmt 0 and
                                    ' ClrdAmt 150 qualifies, while one with ClrdAmt 100 does not.
                                    tblTrxRec = From z In ctxCompData.getBankTrxRecords(nCheckBookID)
                                                Where z.ClrdAmt = z.TRXAMNT + z.DepAmt


                                ElseIf restriction = EvtaNex.[Shared].Common.GetEnumDescription(EzBankRec.Descriptor.RestrictionGPTypes.Unlinked) Then
                                    tblTrxRec = From z In ctxCompData.getBankTrxRecords(nCheckBookID) Where z.LinkID = 0
                                Else
                                    tblTrxRec = From z In ctxCompData.getBankTrxRecords(nCheckBookID)
                                                Where z.ClrdAmt = z.TRXAMNT + z.DepAmt _
                                                And trxTypes.ContainsKey(z.TRXTYPE)

                                End If

                            ' Any other filter value takes the complement of Marked: records whose
                            ' cleared amount differs from TRXAMNT plus DepAmt.
                            Case Else
                                If restriction = RestrictionTypesGP.None.ToString.Trim Then
                                    tblTrxRec = From z In ctxCompData.getBankTrxRecords(nCheckBookID)
                                                Where z.ClrdAmt <> z.TRXAMNT + z.DepAmt

                                ElseIf restriction = EvtaNex.[Shared].Common.GetEnumDescription(EzBankRec.Descriptor.RestrictionGPTypes.Unlinked) Then
                                    tblTrxRec = From z In ctxCompData.getBankTrxRecords(nCheckBookID) Where z.LinkID = 0
                                Else
                                    tblTrxRec = From z In ctxCompData.getBankTrxRecords(nCheckBookID)
                                                Where z.ClrdAmt <> z.TRXAMNT + z.DepAmt _
                                                And trxTypes.ContainsKey(z.TRXTYPE)
                                End If

                        End Select

                        ' Each record becomes one row whose subitems are added in column order.
                        ' The subitem names let later code find cells by key rather than by
                        ' position.
                        For Each dr As TWO_BankTrxRec_WORK In tblTrxRec
                            Dim PaidToRcvdFrom As String = String.Empty
                            ' The payee text costs one extra lookup per record, keyed by CMRECNUM,
                            ' and stays empty when no matching record exists.
                            If CBool(ctxCompData.existsCM20200(dr.CMRECNUM)) Then
                                PaidToRcvdFrom = ctxCompData.getCM20200PaidToRcvdFrom(dr.CMRECNUM)
                            End If

                            ' Item text and image both start at 1. A record with any nonzero
                            ' cleared amount is checked and given the Reconed image; otherwise a
                            ' nonzero ranking value becomes the image index. In every case, the
                            ' Flag column text mirrors the image index as a number.
                            Dim itm As New ListViewItem(CStr(1), 1)
                            itm.UseItemStyleForSubItems = False

                            If dr.ClrdAmt <> 0 Then
                                itm.Checked = True
                                itm.ImageIndex = EvtaNex.eImageIndex.Reconed
                                itm.Text = CStr(EvtaNex.eImageIndex.Reconed)
                            ElseIf dr.RANKINGVALUE <> 0 Then
                                itm.ImageIndex = CInt(dr.RANKINGVALUE)
                                itm.Text = CInt(dr.RANKINGVALUE).ToString
                            End If
                            ' The type cell shows the TrxTypesGPLV name, which is the text that
                            ' getSelectedItemsSeqNumbers and isIndexAdjustmentType compare against
                            ' the adjustment names.
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxType.ToString, .Text = [Enum].GetName(GetType(TrxTypesGPLV), dr.TRXTYPE)})
                            ' The date text uses MM/dd/yyyy, and RowComparer converts this text
                            ' back into a DateTime.
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDate.ToString, .Text = dr.TRXDATE.ToString(_customFmts(CInt(CustomFormats.Date)))})
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDocNumber.ToString, .Text = dr.DOCNUMBR.Trim})
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDescription.ToString, .Text = dr.DSCRIPTN.Trim})
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPaidToRcvdFrom.ToString, .Text = PaidToRcvdFrom.Trim})

                            ' CType maps TRXTYPE onto CMTrxType for the list test. A transfer
                            ' falls through to the Xfer test, so it also shows its DepAmt here.
                            If depRec.Contains(CType(dr.TRXTYPE, CMTrxType)) Then
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDepositAmount.ToString, .Text = dr.DepAmt.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            ElseIf dr.TRXTYPE = TrxTypesGPLV.Xfer Then
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDepositAmount.ToString, .Text = dr.DepAmt.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            Else
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDepositAmount.ToString, .Text = "0.00"})
                            End If

                            If chkWdl.Contains(CType(dr.TRXTYPE, CMTrxType)) Then
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPmtAmount.ToString, .Text = dr.TRXAMNT.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            ElseIf dr.TRXTYPE = TrxTypesGPLV.Xfer Then
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPmtAmount.ToString, .Text = dr.TRXAMNT.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            Else
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPmtAmount.ToString, .Text = "0.00"})
                            End If
                            ' New 2.1.0.110 Sequence Number
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxSeqNumber.ToString, .Text = dr.SEQNUMBR.ToString(_customFmts(CInt(CustomFormats.Number)))})
                            ' New 2.1.0.134
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxCMRecNum.ToString, .Text = dr.CMRECNUM.ToString(_customFmts(CInt(CustomFormats.Decimal)))})
                            ' New 2.2.0.114
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxLinkID.ToString, .Text = dr.LinkID.ToString(_customFmts(CInt(CustomFormats.Number)))})

                            ' Rows are appended in query order. The list's own sorting is off, so
                            ' this order holds until SortListView or a comparer reorders it.
                            sender.Items.Add(itm)
                        Next dr
                    End If

                    ' Make cosmetic changes after populating Items
                    SetColumnWidths(sender, processSettings.ColumnSettings)
                    ' Closes the context's connection explicitly before the Using blocks dispose
                    ' the context and the cloned connection.
                    ctxCompData.Connection.Close()
                End Using

                ' Layout resumes and the list reappears only after the query is done and the
                ' column widths are set.
                sender.ResumeLayout()
                sender.Show()
            End Using

        Catch ex As Exception
            ' On failure, visibility and layout are restored so the list is not left hidden, and
            ' the exception is rethrown to the caller.
            sender.ResumeLayout()
            sender.Show()
            Throw ex
        End Try


    End Sub

#Region "Column and ListView Sorting"

    ''' <summary>
    ''' Provides a custom comparer to sort our listview columns
    ''' </summary>
    ''' <remarks></remarks>
    Public Class RowComparer
        Implements IComparer

        ''' <summary>
        ''' Multiplier applied to every comparison result: 1 keeps ascending order and -1 reverses
        ''' it. SortOrder.None leaves the default of 1.
        ''' </summary>
        Private sortOrderModifier As Integer = 1

        Public Sub New(ByVal sortOrder As SortOrder)
            If sortOrder = SortOrder.Descending Then
                sortOrderModifier = -1
            ElseIf sortOrder = SortOrder.Ascending Then
                sortOrderModifier = 1
            End If

        End Sub

        ''' <summary>
        ''' Orders rows by the date cell, then by document number as a tie-breaker. The date text is
        ''' converted back to DateTime, so that cell must stay parseable. Document numbers compare
        ''' as text: on the same date, "900" sorts after "1000", and a descending order flips that
        ''' result.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim itemX As ListViewItem = DirectCast(x, ListViewItem)
            Dim itemY As ListViewItem = DirectCast(y, ListViewItem)

            Dim retVal As Integer
            retVal = DateTime.Compare(CType(itemX.SubItems(ColumnHeaderNames.TrxDate.ToString).Text, DateTime), CType(itemY.SubItems(ColumnHeaderNames.TrxDate.ToString).Text, DateTime))

            If retVal = 0 Then
                retVal = String.Compare(itemX.SubItems(ColumnHeaderNames.TrxDocNumber.ToString).Text, itemY.SubItems(ColumnHeaderNames.TrxDocNumber.ToString).Text)
            End If

            Return retVal * sortOrderModifier
        End Function
    End Class

    ''' <summary>
    ''' Applies the hierarchy of the column sorting
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="columnsSortStates"></param>
    ''' <param name="listview"></param>
    ''' <remarks></remarks>
    Friend Sub SortListView(ByRef sender As dravonix.ListViewSortManager, ByVal columnsSortStates() As ColumnSort, ByVal listview As DragNDrop.DragAndDropListView)
        ' Selects the columns with a nonzero SortSequence, ordered by SortSequence. The later
        ' Order By takes precedence, so ColumnNumber only settles ties. For example, states
        ' {column 3 sequence 2, column 2 sequence 1, column 5 sequence 0} give [2, 3].
        Dim _values() As Int32 = (From cs In columnsSortStates Order By cs.ColumnNumber Where cs.SortSequence <> 0 Order By cs.SortSequence Select cs.ColumnNumber).ToArray

        ' Built with the same query as _values, so each sort order sits at the same position as
        ' its column number.
        Dim _sortOrders() As SortOrder = (From cs In columnsSortStates Order By cs.ColumnNumber Where cs.SortSequence <> 0 Order By cs.SortSequence Select cs.CurrentSortState).ToArray

        ' Sorter types are given per column position in display order. With 11 sort states,
        ' CMRecnum gets a Double sorter and LinkID an Int32 sorter. With any other count, only 10
        ' sorters are passed, and the tenth is Int32.
        If columnsSortStates.Count = 11 Then

            ' sender is ByRef, so the caller's variable receives the new sort manager built here.
            sender = New dravonix.ListViewSortManager(listview, New Type() {GetType(dravonix.ListViewInt32Sort), GetType(dravonix.ListViewTextSort), GetType(dravonix.ListViewDateSort),
                                                        GetType(dravonix.ListViewTextSort), GetType(dravonix.ListViewTextSort), GetType(dravonix.ListViewTextSort),
                                                        GetType(dravonix.ListViewCurrencySort), GetType(dravonix.ListViewCurrencySort), GetType(dravonix.ListViewDoubleSort), GetType(dravonix.ListViewDoubleSort), GetType(dravonix.ListViewInt32Sort)},
                                                        _values, _sortOrders)
        Else
            sender = New dravonix.ListViewSortManager(listview, New Type() {GetType(dravonix.ListViewInt32Sort), GetType(dravonix.ListViewTextSort), GetType(dravonix.ListViewDateSort),
                                                        GetType(dravonix.ListViewTextSort), GetType(dravonix.ListViewTextSort), GetType(dravonix.ListViewTextSort),
                                                        GetType(dravonix.ListViewCurrencySort), GetType(dravonix.ListViewCurrencySort), GetType(dravonix.ListViewDoubleSort), GetType(dravonix.ListViewInt32Sort)},
                                                        _values, _sortOrders)
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Return Dictionary of Selected Items Key = ListViewItem.index,
    ''' Value = Decimal.CMRecNum 
    ''' </summary>
    ''' <param name="nListView"></param>
    ''' <remarks>New Implementation for V-2.1.0.110</remarks>
    Friend Function getSelectedItemsSeqNumbers(ByVal nListView As DragNDrop.DragAndDropListView) As Dictionary(Of Integer, Decimal)
        Try
            ' Maps each selected row's index to its CM record number, converted with CDec from the
            ' five-decimal cell text. With nothing selected, the result holds the single entry
            ' with key 0 and value 0 rather than being empty.
            If nListView.SelectedItems.Count > 0 Then
                Dim lstSeqNum As Dictionary(Of Integer, Decimal)
                lstSeqNum = (From itm As ListViewItem In nListView.SelectedItems
                            Select Index = itm.Index, Text = itm.SubItems(ColumnHeaderNames.TrxCMRecNum.ToString).Text).ToDictionary(Function(k) k.Index, Function(k) CDec(k.Text))

                Return lstSeqNum
            Else
                Return New Dictionary(Of Integer, Decimal) From {{0, 0}}
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Return Dictionary of Selected Items Key = ListViewItem.index,
    ''' Value = Decimal.CMRecNum 
    ''' </summary>
    ''' <param name="nListView"></param>
    ''' <param name="nAdjustmentsOnly">BOOL - If true, returns only selected list view items that are adjustments</param>
    ''' <remarks>New Implementation for V-2.1.0.110</remarks>
    Friend Function getSelectedItemsSeqNumbers(nListView As DragNDrop.DragAndDropListView, ByVal nAdjustmentsOnly As Boolean) As Dictionary(Of Integer, Decimal)

        Try
            ' Works like the overload above, but keeps only rows whose type cell holds an
            ' adjustment name. If rows are selected but none is an adjustment, the result is an
            ' empty dictionary, not the 0/0 entry returned when nothing is selected.
            Dim nAdjList As List(Of String) = createListOfAdjustmentTypes()

            If nListView.SelectedItems.Count > 0 Then
                Dim lstSeqNum As Dictionary(Of Integer, Decimal)
                lstSeqNum = (From itm As ListViewItem In nListView.SelectedItems
                            Where nAdjList.Contains(itm.SubItems(ColumnHeaderNames.TrxType.ToString).Text.Trim)
                Select Index = itm.Index, Text = itm.SubItems(ColumnHeaderNames.TrxCMRecNum.ToString).Text).ToDictionary(Function(k) k.Index, Function(k) CDec(k.Text))

                Return lstSeqNum
            Else
                Return New Dictionary(Of Integer, Decimal) From {{0, 0}}
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Test to determine if trxType in BankTrxRec matches Adjustment Type Constants
    ''' </summary>
    ''' <param name="nListviewItem"></param>
    ''' <returns>Boolean - True if Trx.Type is Adjustment type False if type is Deposit, Withdrawal, etc</returns>
    ''' <remarks>Adjustment Types range from 100-199.</remarks>
    Friend Function isIndexAdjustmentType(ByVal nListviewItem As ListViewItem) As Boolean

        Try
            ' Tests the trimmed text of the type cell, so the result is true only for rows showing
            ' one of the adjustment names. The name list is rebuilt on every call.
            Dim nAdjList As List(Of String) = createListOfAdjustmentTypes()
            Return nAdjList.Contains(nListviewItem.SubItems(ColumnHeaderNames.TrxType.ToString).Text.Trim)

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Create List of Adjustment Transaction Types
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Adjustment Types range from 100-199. These include Interest, Service Charges
    ''' and Other Income/Expense</remarks>
    Friend Function createListOfAdjustmentTypes() As List(Of String)
        Try
            ' Enum values come back boxed. The >= comparison with
            ' CMTrxType.ReconInterestAdjustment is late-bound, and ToString on each boxed value
            ' yields its member name, for example "Int" for 101.
            Dim values = [Enum].GetValues(GetType(TrxTypesGPLV))

            Dim lstTemp As List(Of Object) = (From z In values Where z >= CMTrxType.ReconInterestAdjustment Select z).ToList

            Dim lstAdj As New List(Of String)
            For Each item In lstTemp
                lstAdj.Add(item.ToString)
            Next

            Return lstAdj

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Create Dictionary of All Transaction Types
    ''' </summary>
    ''' <returns>Dictionary(Of Short, String) Key = Short.TrxValue, Value = String.TrxDescription</returns>
    ''' <remarks></remarks>
    Friend Function createListOfTrxTypes() As Dictionary(Of Short, String)
        Try

            ' Enum.GetValues returns the members sorted by value, so the dictionary holds 1 to 7
            ' and then 101 to 104. The values in TrxTypesGPLV are distinct, so Add never meets a
            ' duplicate key.
            Dim values = [Enum].GetValues(GetType(TrxTypesGPLV))

            Dim TrxTypes As New Dictionary(Of Short, String)
            For Each v In values
                TrxTypes.Add(CShort(v), [Enum].GetName(GetType(TrxTypesGPLV), v))
            Next


            Return TrxTypes

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Add an adjustment to the BankRec - Either from GP or added by User ad hoc
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="nCheckbookID"></param>
    ''' <param name="nSequenceNumber"></param>
    ''' <returns></returns>
    ''' <remarks>Created to enable importing of GP adjustments - either charges or ad hoc in nature.</remarks>
    Friend Function addAdjustment(sender As DragNDrop.DragAndDropListView _
                                  , ByVal nCheckbookID As String _
                                  , ByVal nSequenceNumber As Decimal) As Boolean

        Try
            ' MaxIndex stays -1 when nothing is selected. Otherwise it is the highest selected
            ' index, so the new row goes after the last selected row in list order.
            Dim MaxIndex As Integer = -1
            ' Get the index of the last selected item
            If sender.SelectedItems.Count > 0 Then
                MaxIndex = (From itm As ListViewItem In sender.SelectedItems Select Index = itm.Index).Max
            End If

            ' Now get last item
            Dim itmLast As New ListViewItem
            ' With no selection, itmLast is a detached new item whose Index is -1, so the insert
            ' below goes to position 0. For example, selected rows 2 and 5 give MaxIndex 5 and an
            ' insert at position 6.
            If MaxIndex >= 0 Then
                itmLast = sender.Items(MaxIndex)
            End If

            ' Now we have the last item, add the adjustment after it. 
            Try
                ' As in PopulateGPListview, a clone of ConnCls backs a short-lived data context
                ' for this lookup.
                Using newConn As Connection = DirectCast(ConnCls.Clone, Connection)
                    Using ctxCompData As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(newConn.SecuredConnectionString))
                        newConn.dbConnect(ctxCompData)
                        ' The record is looked up by checkbook ID and the passed number, and a row
                        ' is built only when it exists. Otherwise nothing is inserted, yet the
                        ' method still returns True.
                        If ctxCompData.existsBankTrxRecords(nCheckbookID.Trim, nSequenceNumber, True) Then
                            ' SingleOrDefault raises an exception if the query yields more than
                            ' one record, and that exception reaches the caller through the Catch
                            ' blocks.
                            Dim adj As TWO_BankTrxRec_WORK = (From z In ctxCompData.getBankTrxRecords(nCheckbookID.Trim, nSequenceNumber, True)).SingleOrDefault

                            Dim chkWdl As New List(Of CMTrxType)
                            chkWdl.Add(CMTrxType.Check)
                            chkWdl.Add(CMTrxType.DecAdjustment)
                            chkWdl.Add(CMTrxType.ReconOtherDecAdjustment)
                            chkWdl.Add(CMTrxType.Withdrawal)
                            chkWdl.Add(CMTrxType.ReconServiceAdjustment)
                            Dim depRec As New List(Of CMTrxType)
                            depRec.Add(CMTrxType.Deposit)
                            depRec.Add(CMTrxType.IncAdjustment)
                            depRec.Add(CMTrxType.Reciept)
                            depRec.Add(CMTrxType.ReconInterestAdjustment)
                            depRec.Add(CMTrxType.ReconOtherIncAdjustment)


                            ' Unlike rows from PopulateGPListview, an inserted adjustment is
                            ' always shown checked with the Reconed image. Its payee cell reads
                            ' "Adjustment Entry" instead of a looked-up name.
                            Dim itm As New ListViewItem(CStr(1), 1)
                            itm.UseItemStyleForSubItems = False
                            itm.Checked = True
                            itm.ImageIndex = EvtaNex.eImageIndex.Reconed
                            itm.Text = CStr(EvtaNex.eImageIndex.Reconed)

                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxType.ToString, .Text = [Enum].GetName(GetType(TrxTypesGPLV), adj.TRXTYPE)})
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDate.ToString, .Text = adj.TRXDATE.ToString(_customFmts(CInt(CustomFormats.Date)))})
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDocNumber.ToString, .Text = adj.DOCNUMBR.Trim})
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDescription.ToString, .Text = adj.DSCRIPTN.Trim})
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPaidToRcvdFrom.ToString, .Text = "Adjustment Entry"})

                            If depRec.Contains(CType(adj.TRXTYPE, CMTrxType)) Then
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDepositAmount.ToString, .Text = adj.DepAmt.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            ElseIf adj.TRXTYPE = TrxTypesGPLV.Xfer Then
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDepositAmount.ToString, .Text = adj.DepAmt.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            Else
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDepositAmount.ToString, .Text = "0.00"})
                            End If

                            If chkWdl.Contains(CType(adj.TRXTYPE, CMTrxType)) Then
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPmtAmount.ToString, .Text = adj.TRXAMNT.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            ElseIf adj.TRXTYPE = TrxTypesGPLV.Xfer Then
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPmtAmount.ToString, .Text = adj.TRXAMNT.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            Else
                                itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPmtAmount.ToString, .Text = "0.00"})

                            End If
                            ' New 2.1.0.110 Sequence Number
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxSeqNumber.ToString, .Text = adj.SEQNUMBR.ToString(_customFmts(CInt(CustomFormats.Number)))})
                            ' New 2.1.0.134
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxCMRecNum.ToString, .Text = adj.CMRECNUM.ToString(_customFmts(CInt(CustomFormats.Decimal)))})
                            ' New 2.2.0.114
                            itm.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxLinkID.ToString, .Text = adj.LinkID.ToString(_customFmts(CInt(CustomFormats.Number)))})


                            ' Insert places the row directly after itmLast. The subitems were
                            ' built in the same column order as in PopulateGPListview, so the row
                            ' lines up with the columns.
                            sender.Items.Insert(itmLast.Index + 1, itm)


                        End If

                        ctxCompData.Connection.Close()

                    End Using
                End Using

                ' True is returned whether or not a row was inserted; failures surface only as
                ' exceptions.
                Return True
            Catch ex As Exception
                Throw ex
            End Try

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Delete the Adjustment selected by the user
    ''' </summary>
    ''' <returns>True - Successful and False - UnSuccessful</returns>
    ''' <remarks></remarks>
    Friend Function deleteAdjustment(sender As DragNDrop.DragAndDropListView) As Boolean

        Try
            ' At most one selected row is accepted, and more raise an exception. With none
            ' selected, SelectedItems(0) raises instead, so the method returns True only after
            ' removing exactly one row.
            If sender.SelectedItems.Count > 1 Then
                Throw New Exception("The count for selected items cannot exceed 1")
            End If

            Dim itm As ListViewItem = sender.SelectedItems(0)
            ' Looks the selected row up again through Items by its index before removing it.
            Dim item As ListViewItem = sender.Items(itm.Index)
            Dim ItemIndex As Integer = itm.Index

            sender.Items.Remove(item)

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Update Ad Hoc Adjustment
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="nCheckbookID"></param>
    ''' <param name="nCMRecNum">ListViewItem's CmRecNum</param>
    ''' <returns>Boolean</returns>
    ''' <remarks>In the interim steps, users can Update their ad hoc adjusting entries. This method provides that capability</remarks>
    Friend Function updateAdjustment(sender As DragNDrop.DragAndDropListView _
                                     , ByVal nCheckbookID As String _
                                     , nCMRecNum As Decimal) As Boolean

        Try
            ' Same single-selection rule as deleteAdjustment: more than one selected row raises an
            ' exception, and with none selected the call fails at SelectedItems(0).
            If sender.SelectedItems.Count > 1 Then
                Throw New Exception("The count for selected items cannot exceed 1")
            End If

            Dim itm As ListViewItem = sender.SelectedItems(0)
            Dim item As ListViewItem = sender.Items(itm.Index)
            ' The row's position is kept so that the rebuilt row can replace it in place.
            Dim ItemIndex As Integer = itm.Index

            Try
                Using newConn As Connection = DirectCast(ConnCls.Clone, Connection)
                    Using ctxCompData As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(newConn.SecuredConnectionString))
                        newConn.dbConnect(ctxCompData)

                        ' The record is fetched fresh by checkbook ID and nCMRecNum. When it is
                        ' not found, the row is left unchanged but True is still returned.
                        If ctxCompData.existsBankTrxRecords(nCheckbookID.Trim, nCMRecNum, True) Then
                            Dim adj As TWO_BankTrxRec_WORK = (From z In ctxCompData.getBankTrxRecords(nCheckbookID.Trim, nCMRecNum, True)).SingleOrDefault

                            Dim chkWdl As New List(Of CMTrxType)
                            chkWdl.Add(CMTrxType.Check)
                            chkWdl.Add(CMTrxType.DecAdjustment)
                            chkWdl.Add(CMTrxType.ReconOtherDecAdjustment)
                            chkWdl.Add(CMTrxType.Withdrawal)
                            chkWdl.Add(CMTrxType.ReconServiceAdjustment)
                            Dim depRec As New List(Of CMTrxType)
                            depRec.Add(CMTrxType.Deposit)
                            depRec.Add(CMTrxType.IncAdjustment)
                            depRec.Add(CMTrxType.Reciept)
                            depRec.Add(CMTrxType.ReconInterestAdjustment)
                            depRec.Add(CMTrxType.ReconOtherIncAdjustment)


                            ' Built the same way as in addAdjustment, except the document number
                            ' and description are not trimmed here, so padded values keep their
                            ' spaces in the cells.
                            Dim itmAdj As New ListViewItem(CStr(1), 1)
                            itmAdj.UseItemStyleForSubItems = False
                            itmAdj.Checked = True
                            itmAdj.ImageIndex = EvtaNex.eImageIndex.Reconed
                            itmAdj.Text = CStr(EvtaNex.eImageIndex.Reconed)

                            itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxType.ToString, .Text = [Enum].GetName(GetType(TrxTypesGPLV), adj.TRXTYPE)})
                            itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDate.ToString, .Text = adj.TRXDATE.ToString(_customFmts(CInt(CustomFormats.Date)))})
                            itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDocNumber.ToString, .Text = adj.DOCNUMBR})
                            itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDescription.ToString, .Text = adj.DSCRIPTN})
                            itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPaidToRcvdFrom.ToString, .Text = "Adjustment Entry"})

                            If depRec.Contains(CType(adj.TRXTYPE, CMTrxType)) Then
                                itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDepositAmount.ToString, .Text = adj.DepAmt.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            ElseIf adj.TRXTYPE = TrxTypesGPLV.Xfer Then
                                itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDepositAmount.ToString, .Text = adj.DepAmt.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            Else
                                itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDepositAmount.ToString, .Text = "0.00"})
                            End If

                            If chkWdl.Contains(CType(adj.TRXTYPE, CMTrxType)) Then
                                itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPmtAmount.ToString, .Text = adj.TRXAMNT.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            ElseIf adj.TRXTYPE = TrxTypesGPLV.Xfer Then
                                itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPmtAmount.ToString, .Text = adj.TRXAMNT.ToString(_customFmts(CInt(CustomFormats.Currency)))})
                            Else
                                itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPmtAmount.ToString, .Text = "0.00"})
                            End If

                            ' New 2.1.0.110 Sequence Number
                            itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxSeqNumber.ToString, .Text = adj.SEQNUMBR.ToString(_customFmts(CInt(CustomFormats.Number)))})
                            ' New 2.1.0.134
                            itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxCMRecNum.ToString, .Text = adj.CMRECNUM.ToString(_customFmts(CInt(CustomFormats.Decimal)))})
                            ' New 2.2.0.114
                            itmAdj.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxLinkID.ToString, .Text = adj.LinkID.ToString(_customFmts(CInt(CustomFormats.Number)))})

                            ' Assigning through the Items indexer replaces the row at ItemIndex
                            ' with the rebuilt one, so the list keeps its length and order.
                            sender.Items(ItemIndex) = itmAdj

                        End If


                        ctxCompData.Connection.Close()

                    End Using
                End Using

                Return True
            Catch ex As Exception
                Throw ex
            End Try


        Catch ex As Exception
            Throw ex
        End Try

    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' Guards Dispose so that ConnCls is disposed at most once.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only the Connection is released, and only on the path from Dispose(). The flag is set
        ' either way, so later calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                ConnCls.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' No finalizer is declared in this class, so SuppressFinalize matters only for a derived
        ' class that adds one.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
