' Builds a details-mode list view of one checkbook's imported bank transactions and resets their
' ranking values before a reconciliation. ConstructBankListview clears the control, adds the
' columns in a fixed order and sets its display properties. PopulateBankListview then reads the
' work rows, adds one row per transaction with sub-items in that same column order, and sizes the
' columns from stored settings. PopulateBankListview and validateBKBankTrxRecords each run a
' SmallProgress on a background thread and share the ProgressSleep flag to decide whether to pause
' before closing it. Each database operation works on a clone of ConnCls, and Dispose releases
' ConnCls itself.
Imports EvtaNex
Imports EvtaNex.ECR.Common.clsWorkEnums
Imports EvtaNex.EzBankRec.DataModel.Models
Imports EvtaNex.EzBankRec.BankReconciliation.Configuration
Imports EvtaNex.EzBankRec.Common.Descriptor
Imports BankReconciliation.DragNDrop

Imports System.Threading
Imports System.Transactions


''' <summary>
''' Holds a checkbook's account and ID, a reconciliation number and its statement and cutoff dates
''' as plain settable properties with no logic attached.
''' </summary>
Public Class ReconInfo

    Public Property CheckbookAccountNumber As String
    Public Property CheckbookID As String
    Public Property Reconum As Decimal
    Public Property StatmentDate As Date
    Public Property CutoffDate As Date

End Class
''' <summary>
''' Its constructors pass the message, and optionally the parameter name, unchanged to
''' ArgumentException.
''' </summary>
Public Class AutoMatchingException
    Inherits ArgumentException

    Public Sub New(message As String, parm As String)
        MyBase.New(message, parm)
    End Sub
    Public Sub New(message As String)
        MyBase.new(message)
    End Sub
End Class
Friend Class BankListView

    Implements IDisposable

    ''' <summary>
    ''' The names serve as column keys and sub-item names; TrxMarked and TrxCrecnum are never added
    ''' as columns by CreateBankListviewColumns.
    ''' </summary>
    Friend Enum ColumnHeaderNames
        TrxFlag
        TrxType
        TrxDate
        TrxDocNumber
        TrxDescription
        TrxBogus
        TrxDepositAmount
        TrxPmtAmount
        TrxMarked
        TrxSeqNumber
        TrxCrecnum
        TrxLinkID
    End Enum

    ''' <summary>
    ''' Each member's position indexes _customFmts, so the two lists must stay in the same order.
    ''' </summary>
    Private Enum CustomFormats
        Number
        Currency
        [Date]
        [Decimal]
    End Enum

    Private Enum TrxTypesLV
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
    ''' Indexed by CustomFormats: Number, Currency, Date, Decimal in that order; for example,
    ''' Currency formats 1234.5 as "1,234.50".
    ''' </summary>
    Private ReadOnly _customFmts() As String = {"#,##0", "#,##0.00", "MM/dd/yyyy", "#,##0.00000"}
    ''' <summary>
    ''' Shared by both progress-running methods: it stays True when no work rows were read, so the
    ''' Finally block sleeps one second and the progress display is still seen before it quits.
    ''' </summary>
    Public Property ProgressSleep As Boolean = True
    Private disposedValue As Boolean
    ''' <summary>
    ''' Template connection that each operation clones, so every call gets its own connection to
    ''' dispose; Dispose(True) releases this instance.
    ''' </summary>
    Property ConnCls As Connection = New Connection


    ''' <summary>
    ''' ListView.Clear removes items and columns together, so a rebuild starts empty before the
    ''' columns are added again.
    ''' </summary>
    Friend Sub ConstructBankListview(sender As DragAndDropListView)

        'remove all columns
        If sender.Columns.Count > 0 Then sender.Clear()

        'Add columns
        CreateBankListviewColumns(sender)

        sender.SuspendLayout()

        'Set Listview properties
        SetBankListviewProperties(sender)

        sender.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Column order fixes where each sub-item shows, because PopulateBankListview appends sub-items
    ''' by position in this same order and SetColumnWidths looks up widths by 1-based position;
    ''' change all three together.
    ''' </summary>
    Friend Sub CreateBankListviewColumns(sender As DragAndDropListView)

        'create column headers
        sender.Columns.Add(ColumnHeaderNames.TrxFlag.ToString, "Flag")
        sender.Columns.Add(ColumnHeaderNames.TrxType.ToString, "Trx Type")
        sender.Columns.Add(ColumnHeaderNames.TrxDate.ToString, "Date")
        sender.Columns.Add(ColumnHeaderNames.TrxDocNumber.ToString, "Document #")
        sender.Columns.Add(ColumnHeaderNames.TrxDescription.ToString, "Description")
        sender.Columns.Add(ColumnHeaderNames.TrxBogus.ToString, "")
        sender.Columns.Add(ColumnHeaderNames.TrxDepositAmount.ToString, "Deposit Amount")
        sender.Columns.Add(ColumnHeaderNames.TrxPmtAmount.ToString, "Payment Amount")
        sender.Columns.Add(ColumnHeaderNames.TrxSeqNumber.ToString, "Seq Number")
        sender.Columns.Add(ColumnHeaderNames.TrxLinkID.ToString, "Link ID")

        sender.Columns(ColumnHeaderNames.TrxDate.ToString).TextAlign = HorizontalAlignment.Left
        sender.Columns(ColumnHeaderNames.TrxDocNumber.ToString).TextAlign = HorizontalAlignment.Left
        sender.Columns(ColumnHeaderNames.TrxDescription.ToString).TextAlign = HorizontalAlignment.Left

        sender.Columns(ColumnHeaderNames.TrxDepositAmount.ToString).TextAlign = HorizontalAlignment.Right
        sender.Columns(ColumnHeaderNames.TrxBogus.ToString).TextAlign = HorizontalAlignment.Right
        sender.Columns(ColumnHeaderNames.TrxPmtAmount.ToString).TextAlign = HorizontalAlignment.Right
        sender.Columns(ColumnHeaderNames.TrxSeqNumber.ToString).TextAlign = HorizontalAlignment.Right
        sender.Columns(ColumnHeaderNames.TrxLinkID.ToString).TextAlign = HorizontalAlignment.Right

    End Sub

    ''' <summary>
    ''' Widths come from columnSettings.BankColumnSizes keyed by 1-based column position, so every
    ''' column needs an entry or the lookup throws. A stored -1 takes the wider of the content fit
    ''' and the header fit, 0 hides the column, and any other value is used as the width.
    ''' </summary>
    Friend Sub SetColumnWidths(sender As DragAndDropListView, columnSettings As ColumnSettings)

        Dim tempdictionaryBankListView As Dictionary(Of Short, Short) = columnSettings.BankColumnSizes

        For columnIndex As Integer = 0 To sender.Columns.Count - 1
            Dim Order As Integer = columnIndex + 1
            Dim headerWidth As Integer = 0
            Dim dataWidth As Integer = 0

            ' Setting -1 makes the control fit the longest item text and -2 fit the header, and
            ' the resulting widths are read back as measurements.
            sender.Columns(columnIndex).Width = -1
            dataWidth = sender.Columns(columnIndex).Width

            sender.Columns(columnIndex).Width = -2
            headerWidth = sender.Columns(columnIndex).Width


            ' For example, a data width of 80 and a header width of 110 with a stored -1 gives
            ' 110.
            If tempdictionaryBankListView(Order) = -1 Then
                If dataWidth > headerWidth Then
                    sender.Columns(columnIndex).Width = dataWidth
                Else
                    sender.Columns(columnIndex).Width = headerWidth
                End If
            ElseIf tempdictionaryBankListView(Order) = 0 Then
                sender.Columns(columnIndex).Width = 0
            Else
                sender.Columns(columnIndex).Width = tempdictionaryBankListView(Order)
            End If

        Next

    End Sub
    ''' <summary>
    ''' Details view is needed for the columns to appear, check boxes carry the cleared state set in
    ''' PopulateBankListview, and Sorting None keeps rows in the order the query returns them.
    ''' </summary>
    Friend Sub SetBankListviewProperties(sender As DragAndDropListView)

        sender.CheckBoxes = True
        sender.AllowDrop = False
        sender.AllowReorder = True
        sender.AllowColumnReorder = True
        sender.FullRowSelect = True
        sender.LineColor = Color.Coral
        sender.View = View.Details
        sender.HideSelection = False
        sender.Sorting = SortOrder.None
        sender.StateImageList = Nothing
        sender.AutoResizeColumns(ColumnHeaderAutoResizeStyle.None)

    End Sub

    ''' <summary>
    ''' Removes rows only and keeps the columns, unlike the Clear call in ConstructBankListview.
    ''' </summary>
    Friend Sub ClearListviewData(sender As DragAndDropListView)

        sender.Items.Clear()

    End Sub

    Friend Sub PopulateBankListview(nCheckBookID As String,
                       nParentForm As frmBankRec,
                       sender As DragAndDropListView,
                       filter As FilterTypes,
                       reconInfo As Reconciliation,
                       processSettings As ProcessSettings)

        ' Checked before the progress thread starts, so an invalid call leaves no progress display
        ' running.
        If String.IsNullOrEmpty(nCheckBookID) Then
            Throw New ArgumentException("Checkbook cannot be null or empty", "nCheckBookID")
        End If

        Dim nProgress As New ProgressHelper
        Dim nSmallProgress As New SmallProgress(nParentForm, sender)

        ' As a background thread it cannot keep the process alive; the Finally block stops it with
        ' Quit.
        Dim newNProgress As New Thread(AddressOf nSmallProgress.Progress) With {.IsBackground = True}

        newNProgress.Start()
        Me.ProgressSleep = True

        Try

            ' The list stays hidden with layout suspended while rows are added; both are undone
            ' after the data context closes, or in the Catch before the exception is rethrown.
            sender.SuspendLayout()
            sender.Hide()

            Using newCompany As Connection = DirectCast(ConnCls.Clone, Connection)
                Using DB As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(newCompany.SecuredConnectionString))
                    newCompany.dbConnect(DB)


                    Dim credit As New List(Of CMTrxType) From {CMTrxType.Check, CMTrxType.DecAdjustment, CMTrxType.ReconOtherDecAdjustment, CMTrxType.Withdrawal, CMTrxType.ReconServiceAdjustment}
                    Dim deposit As New List(Of CMTrxType) From {CMTrxType.Deposit, CMTrxType.IncAdjustment, CMTrxType.Reciept, CMTrxType.ReconInterestAdjustment, CMTrxType.ReconOtherIncAdjustment}

                    If DB.existsBankTrxImportsWork(nCheckBookID) Then

                        Me.ProgressSleep = False
                        Dim bankList As IEnumerable(Of TWO_BankTrxImports_WORK) = Nothing
                        ' The bank filter text comes from the default frmBankRec instance's
                        ' drop-down, not from nParentForm.
                        Dim bankFilter As String = My.Forms.frmBankRec.DDLBankFilter.SelectedItem.ToString

                        ' FilterTypes.All applies no ReconStat condition, Marked keeps ReconStat 1
                        ' and every other value keeps ReconStat 0. Within each case the drop-down
                        ' adds no further condition, LinkID = 0, or a transaction-type match, and
                        ' every branch also drops rows dated after the bank cutoff date.
                        Select Case filter
                            Case FilterTypes.All
                                If bankFilter = EvtaNex.[Shared].Common.GetEnumDescription(RestrictionBankTypes.All) Then
                                    bankList = From c In DB.getBankTrxImportsWork(nCheckBookID) Where c.TRXDATE <= reconInfo.CutoffDateBank
                                ElseIf bankFilter = EvtaNex.[Shared].Common.GetEnumDescription(RestrictionBankTypes.Unlinked) Then
                                    bankList = From c In DB.getBankTrxImportsWork(nCheckBookID) Where c.TRXDATE <= reconInfo.CutoffDateBank And c.LinkID = 0
                                Else
                                    ' The drop-down text is compared with the type string after
                                    ' trimming and upper-casing both, so " chk " matches "CHK".
                                    bankList = From c In DB.getBankTrxImportsWork(nCheckBookID) Where c.TRXDATE <= reconInfo.CutoffDateBank And c.TRXTYPESTRING.Trim.ToUpper = bankFilter.ToUpper.Trim
                                End If
                            Case FilterTypes.Marked
                                If bankFilter = EvtaNex.[Shared].Common.GetEnumDescription(RestrictionBankTypes.All) Then
                                    bankList = From c In DB.getBankTrxImportsWork(nCheckBookID) Where c.ReconStat = 1 And c.TRXDATE <= reconInfo.CutoffDateBank
                                ElseIf bankFilter = EvtaNex.[Shared].Common.GetEnumDescription(RestrictionBankTypes.Unlinked) Then
                                    bankList = From c In DB.getBankTrxImportsWork(nCheckBookID) Where c.ReconStat = 1 And c.TRXDATE <= reconInfo.CutoffDateBank And c.LinkID = 0
                                Else
                                    bankList = From c In DB.getBankTrxImportsWork(nCheckBookID) Where c.ReconStat = 1 And c.TRXDATE <= reconInfo.CutoffDateBank And c.TRXTYPESTRING.Trim.ToUpper = bankFilter.ToUpper.Trim
                                End If
                            Case Else
                                If bankFilter = EvtaNex.[Shared].Common.GetEnumDescription(RestrictionBankTypes.All) Then
                                    bankList = From c In DB.getBankTrxImportsWork(nCheckBookID) Where c.ReconStat = 0 And c.TRXDATE <= reconInfo.CutoffDateBank
                                ElseIf bankFilter = EvtaNex.[Shared].Common.GetEnumDescription(RestrictionBankTypes.Unlinked) Then
                                    bankList = From c In DB.getBankTrxImportsWork(nCheckBookID) Where c.ReconStat = 0 And c.TRXDATE <= reconInfo.CutoffDateBank And c.LinkID = 0
                                Else
                                    bankList = From c In DB.getBankTrxImportsWork(nCheckBookID) Where c.ReconStat = 0 And c.TRXDATE <= reconInfo.CutoffDateBank And c.TRXTYPESTRING.Trim.ToUpper = bankFilter.ToUpper.Trim
                                End If
                        End Select

                        ' The queries are deferred and run here, while DB is still open.
                        For Each bTrx In bankList

                            nSmallProgress.MessageUpdate("Reading in bank data..." & bTrx.SEQNUMBR.ToString("#,##0"))
                            ' The text "1" and image 1 remain for rows that are neither cleared
                            ' nor ranked.
                            Dim listItems As New ListViewItem("1", 1)
                            ' Without this, each sub-item would take the item's style and could
                            ' not be styled separately.
                            listItems.UseItemStyleForSubItems = False

                            ' Cleared rows are checked and show the Reconed image. Otherwise a
                            ' nonzero ranking becomes both image index and text, so a ranking of 3
                            ' gives image 3 and text "3".
                            If bTrx.ReconStat = RowState.Cleared Then
                                listItems.Checked = True
                                listItems.Text = CStr(EvtaNex.eImageIndex.Reconed)
                                listItems.ImageIndex = EvtaNex.eImageIndex.Reconed
                            Else
                                If bTrx.RANKINGVALUE <> 0 Then
                                    listItems.ImageIndex = Convert.ToInt32(bTrx.RANKINGVALUE)
                                    listItems.Text = Convert.ToInt32(bTrx.RANKINGVALUE)
                                End If

                            End If


                            ' The item's own text fills the Flag column, so these sub-items must
                            ' follow the column order from CreateBankListviewColumns.
                            listItems.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxType.ToString, .Text = bTrx.TRXTYPESTRING})
                            listItems.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDate.ToString, .Text = bTrx.TRXDATE.ToString(_customFmts(CustomFormats.Date))})
                            listItems.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDocNumber.ToString, .Text = bTrx.DOCNUMBR})
                            listItems.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDescription.ToString, .Text = bTrx.DSCRIPTN})
                            listItems.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxBogus.ToString, .Text = String.Empty})
                            listItems.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxDepositAmount.ToString, .Text = bTrx.DepAmt.ToString(_customFmts(CustomFormats.Currency))})
                            listItems.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxPmtAmount.ToString, .Text = bTrx.TRXAMNT.ToString(_customFmts(CustomFormats.Currency))})
                            ' The sequence number gets five decimals, 12 becoming "12.00000",
                            ' while the link ID gets none, 1234 becoming "1,234".
                            listItems.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxSeqNumber.ToString, .Text = bTrx.SEQNUMBR.ToString(_customFmts(CustomFormats.Decimal))})
                            listItems.SubItems.Add(New ListViewItem.ListViewSubItem With {.Name = ColumnHeaderNames.TrxLinkID.ToString, .Text = bTrx.LinkID.ToString(_customFmts(CustomFormats.Number))})

                            sender.Items.Add(listItems)
                        Next


                    End If

                    'setting the column Widths.
                    SetColumnWidths(sender, processSettings.ColumnSettings)

                    DB.Connection.Close()
                End Using
                sender.ResumeLayout()
                sender.Show()
            End Using

        Catch ex As Exception
            sender.ResumeLayout()
            sender.Show()
            Throw ex
        Finally
            If ProgressSleep Then
                Thread.Sleep(1000)
            End If
            ' Runs on success and failure alike, so the progress thread is always told to stop.
            nSmallProgress.Quit()
        End Try

    End Sub

    ''' <summary>
    ''' Acts only when the checkbook has an active reconciliation. In that case it needs a nonzero
    ''' Reconum, and it then sets every uncleared work row with ranking 5 back to ranking 1.
    ''' </summary>
    Public Function validateBKBankTrxRecords(nCheckbookID As String, nParentForm As frmBankRec, nReconInfo As Reconciliation) As Boolean

        Try
            Dim nProgress As New ProgressHelper
            Dim nSmallProgress As New SmallProgress(nParentForm, nParentForm.DragAndDropListViewBank)

            Dim newNProgress As New Thread(AddressOf nSmallProgress.Progress) With {.IsBackground = True}

            newNProgress.Start()
            Me.ProgressSleep = True

            Try

                'Try to start the reconcilation process and grab some data
                Using newCompany As Connection = DirectCast(ConnCls.Clone, Connection)
                    Using DB As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(newCompany.SecuredConnectionString))

                        newCompany.dbConnect(DB)

                        If DB.existsActiveReconciliation(nCheckbookID, ReconciledState.Active) Then

                            Dim deleteList As New List(Of Integer)

                            ' A zero Reconum means no reconciliation number was obtained, so
                            ' processing stops with an exception before any row is changed.
                            If nReconInfo.Reconum = 0 Then
                                Throw New Exception("Unable to obtain the reconNum from active reconciliations for checkbook id : " & nCheckbookID.Trim)
                            End If

                            If DB.existsBankTrxImportsWork(nCheckbookID.Trim) Then

                                'resetting the reconciliation pointer if RECON = 5
                                Me.ProgressSleep = False

                                ' The inner test repeats the query condition so that only rows
                                ' still matching are updated, and each change is submitted before
                                ' the next row is read.
                                For Each x In (From c In DB.getBankTrxImportsWork(nCheckbookID) Where c.RANKINGVALUE = 5 And c.ReconStat = 0)


                                    nSmallProgress.MessageUpdate("validating Record " & x.SEQNUMBR.ToString & ".")

                                    If x.RANKINGVALUE = 5 AndAlso x.ReconStat = 0 Then
                                        x.RANKINGVALUE = 1
                                        DB.SubmitChanges()

                                    End If

                                Next


                            End If

                            ' Rows are matched to the listed sequence numbers by a join and
                            ' deleted one at a time with a submit after each.
                            If deleteList.Count > 0 Then

                                For Each x In (From d In deleteList Join b In DB.getBankTrxImportsWork(nCheckbookID.Trim) On d Equals b.SEQNUMBR Select b)

                                    DB.TWO_BankTrxImports_WORKs.DeleteOnSubmit(x)
                                    DB.SubmitChanges()
                                Next


                            End If
                        End If

                        DB.Connection.Close()
                    End Using
                End Using
                ' Reached whether or not an active reconciliation or work rows exist; failures
                ' leave as rethrown exceptions, so the shown paths return only True.
                Return True

            Catch ex As Exception
                Throw ex
            Finally
                If ProgressSleep Then
                    Thread.Sleep(1000)
                End If

                nSmallProgress.Quit()
            End Try

        Catch ex As Exception
            Throw ex
        End Try


    End Function

    ''' <summary>
    ''' ConnCls is released only when called from Dispose(), and disposedValue makes any later call
    ''' do nothing.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Me.ConnCls.Dispose()
            End If

        End If
        ' Set on every call, including one with disposing False, so no later call reaches ConnCls.
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose

        Me.Dispose(True)
        ' Suppresses finalization because Dispose(True) has already released ConnCls.
        GC.SuppressFinalize(Me)
    End Sub

End Class
