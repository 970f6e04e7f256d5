Imports BankReconciliation
Imports BankReconciliation.BNK

Namespace Global.TWO.EzBankRec.BAL

    ''' <summary>
    ''' Links GP lines (TWO_BankTrxRec_WORK, by CM record number) with bank lines
    ''' (TWO_BankTrxImports_WORK, by sequence number) of one checkbook's reconciliation: one link ID
    ''' (the next of the reconciliation) on both work tables and one TWO_BankTrxMatching_TEMP row
    ''' per GP/bank pair (record type 0), or per line of a one-sided link (record type GP or Bank,
    ''' the other number 0). Totals of a link are deposits less payments of its lines on each side.
    ''' </summary>
    Public Class Linking
        Implements IDisposable

        Public Event OnMessageAlert(ByVal sender As Object, ByVal e As MessageAlertEventArg)
        Public Event OnAutoAdjust(ByVal sender As Object, ByVal e As AutoAdjustEventArgs)

        Private ReadOnly _connection As Connection.Connection
        Private ReadOnly _checkbookID As String
        Private ReadOnly _reconInfo As DataModel.Models.Reconciliation
        Private ReadOnly _accountFormat As String
        Private _linkID As Integer
        Private _autoAdjust As Boolean
        Private _gpTotals As New Dictionary(Of String, Decimal)
        Private _bkTotals As New Dictionary(Of String, Decimal)

        Public Sub New(ByVal connection As Connection.Connection, ByVal checkbookID As String, ByVal reconInfo As DataModel.Models.Reconciliation, ByVal accountFormat As String)
            _connection = connection
            _checkbookID = checkbookID.Trim
            _reconInfo = reconInfo
            _accountFormat = accountFormat
        End Sub

        ''' <summary>The link ID given by the last LinkRecords.</summary>
        Public ReadOnly Property LinkID As Integer
            Get
                Return _linkID
            End Get
        End Property

        ''' <summary>gpDep and gpPmt of the link's GP lines, as last validated.</summary>
        Public ReadOnly Property GPLinkTotals As Dictionary(Of String, Decimal)
            Get
                Return _gpTotals
            End Get
        End Property

        ''' <summary>bkDep and bkPmt of the link's bank lines, as last validated.</summary>
        Public ReadOnly Property BKLinkTotals As Dictionary(Of String, Decimal)
            Get
                Return _bkTotals
            End Get
        End Property

        ''' <summary>
        ''' Gives the lines one new link ID, in the tables and in the lines' link ID column.
        ''' autoAdjust: a difference found by ValidateLinkTotals may be adjusted (OnAutoAdjust).
        ''' </summary>
        Public Sub LinkRecords(ByVal gpItems As IEnumerable(Of ListViewItem), ByVal bkItems As IEnumerable(Of ListViewItem), ByVal autoAdjust As Boolean)
            Dim gp = gpItems.ToList
            Dim bk = bkItems.ToList
            _autoAdjust = autoAdjust
            If gp.Count = 0 AndAlso bk.Count = 0 Then
                Throw New ArgumentException("Select the lines to link in the GP list, the bank list or both.")
            End If

            Dim reconum As Decimal = _reconInfo.ReconNumber
            Dim gpNumbers = gp.Select(Function(i) CDec(i.SubItems(MainWindow.ColumnHeaderNames.TrxCMRecNum.ToString).Text)).ToList
            Dim bkNumbers = bk.Select(Function(i) CInt(i.SubItems(MainWindow.ColumnHeaderNames.TrxSeqNumber.ToString).Text)).ToList

            Using cn As Connection.Connection = DirectCast(_connection.Clone, Connection.Connection),
                  db As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                cn.dbConnect(db)
                _linkID = db.getNextLinkID(CInt(reconum))

                For Each cmRecNum In gpNumbers
                    If Not db.existsBankTrxRecords(_checkbookID, cmRecNum, True) Then
                        Throw New DataException("The GP record could not be located for sequence #: " & cmRecNum)
                    End If
                    db.getBankTrxRecords(_checkbookID, cmRecNum, True).Single.LinkID = _linkID
                Next
                For Each seq In bkNumbers
                    If Not db.existsBankTrxImportsWork(_checkbookID, seq) Then
                        Throw New DataException("The Bank record could not be located for sequence #: " & seq)
                    End If
                    db.getBankTrxImportsWork(_checkbookID, seq).Single.LinkID = _linkID
                Next

                If gp.Count = 0 OrElse bk.Count = 0 Then
                    Dim side As ListViewSelection = If(gp.Count > 0, ListViewSelection.GP, ListViewSelection.Bank)
                    For Each n In If(gp.Count > 0, gpNumbers, bkNumbers.Select(Function(s) CDec(s)).ToList)
                        db.TWO_BankTrxMatching_TEMPs.InsertOnSubmit(New TWO_BankTrxMatching_TEMP With {.LinkID = _linkID, .RECONUM = reconum, .RCRDTYPE = CShort(side),
                                                                                                        .GPSequenceNumber = If(side = ListViewSelection.GP, n, 0D),
                                                                                                        .BankSequenceNumber = If(side = ListViewSelection.Bank, n, 0D)})
                    Next
                End If
                ' One SubmitChanges: both tables' link IDs and a one-sided link's rows are written together.
                db.SubmitChanges()
                db.Connection.Close()
            End Using
            ' A row per GP/bank pair (record type 0); a pair that has one already is left.
            For Each cmRecNum In gpNumbers
                For Each seq In bkNumbers
                    DataAccessHelper.LinkRecords(_connection, _linkID, CInt(reconum), CInt(cmRecNum), seq)
                Next
            Next

            For Each lvi In gp.Concat(bk)
                lvi.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString).Text = _linkID.ToString("#,##0")
            Next
            RaiseEvent OnMessageAlert(Me, New MessageAlertEventArg With {.Message = String.Format("Link {0}: {1} GP and {2} bank line(s) linked.", _linkID, gp.Count, bk.Count)})
        End Sub

        ''' <summary>
        ''' True when the link's GP and bank net totals are equal. Otherwise the difference is
        ''' reported, and when autoAdjust allows it (both sides linked, raiseAutoAdjust) OnAutoAdjust
        ''' is raised; the totals are read again after it, so an adjustment that makes up the
        ''' difference validates the link.
        ''' </summary>
        Public Function ValidateLinkTotals(ByVal gpListView As ListView, ByVal bkListView As ListView, ByVal raiseAutoAdjust As Boolean) As Boolean
            ReadLinkTotals()
            If GPNet() = BKNet() Then Return True

            RaiseEvent OnMessageAlert(Me, New MessageAlertEventArg With {.Message = String.Format("Link {0}: the GP lines total {1:#,##0.00} and the bank lines {2:#,##0.00}, a difference of {3:#,##0.00}.", _linkID, GPNet(), BKNet(), GPNet() - BKNet())})
            If raiseAutoAdjust AndAlso _autoAdjust Then
                RaiseEvent OnAutoAdjust(Me, New AutoAdjustEventArgs With {.CheckbookID = _checkbookID, .GPTotals = GPNet(), .BKTotals = BKNet(),
                                                                          .GPListView = gpListView, .BKListView = bkListView,
                                                                          .ReconInfo = _reconInfo, .AccountFormat = _accountFormat})
                ReadLinkTotals()
                Return GPNet() = BKNet()
            End If
            Return False
        End Function

        ''' <summary>Marks the linked lines of the chosen list(s) cleared, in the lists and the work tables.</summary>
        Public Sub AutoMatchLinkedItems(ByVal whichListView As ListViewSelection, ByVal gpItems As IEnumerable(Of ListViewItem), ByVal bkItems As IEnumerable(Of ListViewItem))
            If whichListView <> ListViewSelection.Bank Then
                For Each lvi In gpItems.ToList
                    lvi.MarkGPListViewItem()
                    DataAccessHelper.UpdateGPClearedAmounts(_connection, lvi, _linkID, _checkbookID)
                Next
            End If
            If whichListView <> ListViewSelection.GP Then
                For Each lvi In bkItems.ToList
                    lvi.Checked = True
                    DataAccessHelper.UpdateBKClearedAmounts(_connection, lvi, _linkID, _checkbookID)
                Next
            End If
            RaiseEvent OnMessageAlert(Me, New MessageAlertEventArg With {.Message = String.Format("Link {0}: the linked lines are cleared.", _linkID)})
        End Sub

        Private Function GPNet() As Decimal
            Return _gpTotals("gpDep") - _gpTotals("gpPmt")
        End Function

        Private Function BKNet() As Decimal
            Return _bkTotals("bkDep") - _bkTotals("bkPmt")
        End Function

        ''' <summary>Deposits and payments of the link's lines in both work tables.</summary>
        Private Sub ReadLinkTotals()
            _gpTotals = New Dictionary(Of String, Decimal) From {{"gpDep", 0D}, {"gpPmt", 0D}}
            _bkTotals = New Dictionary(Of String, Decimal) From {{"bkDep", 0D}, {"bkPmt", 0D}}
            Using cn As Connection.Connection = DirectCast(_connection.Clone, Connection.Connection),
                  db As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                cn.dbConnect(db)
                If db.existsBankTrxRecordsByLinkID(_checkbookID, _reconInfo.ReconNumber, _linkID) Then
                    Dim rows = db.getBankTrxRecordsByLinkID(_checkbookID, _reconInfo.ReconNumber, _linkID).ToList
                    _gpTotals("gpDep") = rows.Sum(Function(r) r.DepAmt)
                    _gpTotals("gpPmt") = rows.Sum(Function(r) r.TRXAMNT)
                End If
                If db.existsBankTrxImportsWorkByLinkID(_checkbookID, _linkID) Then
                    Dim rows = db.getBankTrxImportsWorkByLinkID(_checkbookID, _linkID).ToList
                    _bkTotals("bkDep") = rows.Sum(Function(r) r.DepAmt)
                    _bkTotals("bkPmt") = rows.Sum(Function(r) r.TRXAMNT)
                End If
                db.Connection.Close()
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            GC.SuppressFinalize(Me)
        End Sub

    End Class

End Namespace
