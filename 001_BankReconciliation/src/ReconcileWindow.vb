' Drives the reconciliation panel of a bank reconciliation form for one checkbook and posts the
' finished reconciliation. It computes GP-side totals from reconciliation work rows and bank-side
' totals from imported bank rows, writes them to the form's text boxes, and derives the adjusted
' balances from those boxes. The read paths (getGPTotals, getBankTotals, getGPLastBankRecInfo)
' each build their own CompanyDataDataContext from a clone of ConnCls. The posting, copy and
' delete methods work through the shared DB context and submit changes row by row. Reconcile posts
' only when the GP adjusted balance, the bank adjusted balance and the stored statement balance
' agree and no uncleared bank imports remain; it then exports reports and hands off to
' BAL.Reconcile. In each posting step a delete runs only after its matching copy returns True.
Imports System.Data.Linq
Imports System.Reflection
Imports EvtaNex
Imports DevComponents.DotNetBar
Imports EvtaNex.CustomControls
Imports EvtaNex.EzBankRec
Imports EvtaNex.EzBankRec.DataModel.Models
Imports EvtaNex.EzBankRec.RAL.Controllers
Imports EvtaNex.ECR.Common.Descriptor
Imports EvtaNex.EzBankRec.Common.Descriptor

''' <summary>
''' Friend, so only code in the same assembly creates it; each instance joins the shared
''' reconciliation event in its constructor.
''' </summary>
Friend Class ReconcileWindow

#Region "Fields"
    ''' <summary>
    ''' Shared, so one event serves all instances; the constructor adds each new instance's
    ''' HandleReconciliation, so a raise calls the handler once per constructed instance. ByRef lets
    ''' a handler replace the caller's Connection.
    ''' </summary>
    Public Shared Event Checkbook_Reconciled(ByRef connClass As Connection, ByVal checkBookID As String)

    ''' <summary>
    ''' Indexes into _customFmts by position: Number 0, Currency 1, Date 2. The enum order must stay
    ''' in step with the array order.
    ''' </summary>
    Private Enum CustomFormats As Integer
        Number
        Currency
        [Date]
    End Enum

    ''' <summary>
    ''' Numeric codes compared against TRXTYPE columns. getGPTotals treats Int, OInc, ODec, Svc,
    ''' AdjInc and AdjDec as adjustments by their numbers. PostToGPTables updates only rows whose
    ''' TRXTYPE is below 101, which leaves out every code from Int upward.
    ''' </summary>
    Private Enum TrxTypes As Integer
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
        AdjInc = 201
        AdjDec = 202
    End Enum

    ''' <summary>
    ''' Transaction types counted as money leaving the bank. The GP queries join TRXTYPE against it,
    ''' and getBankTotals maps it to import type strings. Transfer is in both lists, so a transfer
    ''' lands on the payment or deposit side depending on which amount field is nonzero.
    ''' </summary>
    Private _pmtTypes As New List(Of CMTrxType)
    ''' <summary>
    ''' Transaction types counted as money entering the bank; the deposit-side counterpart of
    ''' _pmtTypes.
    ''' </summary>
    Private _recTypes As New List(Of CMTrxType)
    ''' <summary>
    ''' Connection settings that each data method clones inside a Using block, so every call works
    ''' on its own disposable copy.
    ''' </summary>
    Private _connection As New Connection
    ''' <summary>
    ''' Shared LINQ to SQL context used by Reconcile and the posting, copy and delete methods; the
    ''' total-reading methods build their own contexts instead. Callers replace it through the DB
    ''' property.
    ''' </summary>
    Private _db As New CompanyDataDataContext(String.Empty)
#End Region

    ''' <summary>
    ''' The shared context the posting methods work on; each one checks or connects it through a
    ''' connection clone before use.
    ''' </summary>
    Public Property DB() As CompanyDataDataContext
        Get
            Return _db
        End Get
        Set(ByVal value As CompanyDataDataContext)
            _db = value
        End Set
    End Property

    ''' <summary>
    ''' Source of every per-call connection clone made in this class.
    ''' </summary>
    Public Property ConnCls() As Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As Connection)
            _connection = value
        End Set
    End Property

#Region "Functions"
    ''' <summary>
    ''' Format strings selected through CustomFormats. For example, Currency (index 1) formats
    ''' 1234.5 as 1,234.50 under a culture that groups with commas.
    ''' </summary>
    Private _customFmts() As String = {"#,##0", "#,##0.00", "MM/dd/yyyy"}
#End Region
#Region "Methods"
    ''' <summary>
    ''' Fills the payment and receipt type lists that every total query filters on, then subscribes
    ''' this instance to the shared Checkbook_Reconciled event.
    ''' </summary>
    Public Sub New()
        ' Create Bank Payment Type Collection
        _pmtTypes.Add(CMTrxType.Check)
        _pmtTypes.Add(CMTrxType.DecAdjustment)
        _pmtTypes.Add(CMTrxType.ReconOtherDecAdjustment)
        _pmtTypes.Add(CMTrxType.Withdrawal)
        _pmtTypes.Add(CMTrxType.ReconServiceAdjustment)
        _pmtTypes.Add(CMTrxType.Transfer)
        ' AdjDec comes from the private TrxTypes enum and is converted to CMTrxType by value. Rows
        ' with TRXTYPE 202 therefore pass the payment join and can reach the decrease-adjustment
        ' bucket in getGPTotals.
        _pmtTypes.Add(CType(TrxTypes.AdjDec, CMTrxType))

        ' Create Bank Receipt Type Collection
        _recTypes.Add(CMTrxType.Deposit)
        _recTypes.Add(CMTrxType.IncAdjustment)
        _recTypes.Add(CMTrxType.Reciept)
        _recTypes.Add(CMTrxType.ReconInterestAdjustment)
        _recTypes.Add(CMTrxType.ReconOtherIncAdjustment)
        _recTypes.Add(CMTrxType.Transfer)
        ' Same by-value conversion for AdjInc, so TRXTYPE 201 rows pass the receipt join and can
        ' reach the increase-adjustment bucket.
        _recTypes.Add(CType(TrxTypes.AdjInc, CMTrxType))
        ' AddHandler ties an instance method to a Shared event, so every window constructed stays
        ' attached and is called on each raise.
        AddHandler ReconcileWindow.Checkbook_Reconciled, AddressOf HandleReconciliation
    End Sub

    ''' <summary>
    ''' Order matters here. The prior balance and the bank and GP totals are written as text first,
    ''' because the adjusted balances below are summed from the text boxes' Value properties, not
    ''' from the totals objects. Layout is suspended throughout and resumed at the end.
    ''' </summary>
    Public Sub PopulateWindow(ByVal sender As frmBankRec, ByVal nCheckbookID As String, ByVal nCutOffDate As Date, ByVal nStatementDate As Date)
        ' Stop the tlp Panel from redrawing
        sender.PanelExReconciliation.SuspendLayout()

        ' A checkbook with no CM00100 row yields 0 here, so the prior balance boxes show zero.
        Dim lastReconInfo As CheckbookInfo = getGPLastBankRecInfo(nCheckbookID)

        ' Populate The Window
        sender.txtReconBKPriorBalance.Text = lastReconInfo.LastReconBalance.ToString(_customFmts(CustomFormats.Currency))
        ' FormatNumber with two decimals, default leading digit, and parentheses turned off, so a
        ' negative prior balance shows with a minus sign.
        sender.txtReconPriorBalance.Text = FormatNumber(lastReconInfo.LastReconBalance, 2, TriState.UseDefault, TriState.False)

        ' The statement date passed here is the cutoff for bank imports: only rows with TRXDATE on
        ' or before it are counted.
        PopulateBank(sender, nCheckbookID, nStatementDate)
        PopulateGP(sender, nCheckbookID)

        ' Payments are already negated in their box, so a plain sum gives prior + deposits -
        ' payments + adjustments. Example: prior 10,000.00, payments -2,500.00, deposits 4,000.00
        ' and adjustments 50.00 give 11,550.00.
        Dim gpAdjustedGlBalance As Decimal = sender.txtReconPriorBalance.Value + sender.txtReconClearedGPPayments.Value + sender.txtReconClearedGPDeposits.Value + sender.txtReconClearedGPAdjustments.Value
        ' The bank side uses the same prior balance but adds net uncleared bank items. Any
        ' uncleared import therefore moves this figure away from the cleared-only total.
        Dim bkAdjustedGlBalance As Decimal = sender.txtReconPriorBalance.Value + sender.txtReconBKClearedPayments.Value + sender.txtReconBKClearedDeposits.Value + sender.txtReconBKUnclearedItems.Value

        sender.txtReconGPAdjustedBalance.Text = FormatNumber(gpAdjustedGlBalance, 2, TriState.UseDefault, TriState.False)
        sender.txtReconBKAdjustedBalance.Text = FormatNumber(bkAdjustedGlBalance, 2, TriState.UseDefault, TriState.False)

        sender.txtBankStatmentBalanceMirror.Text = FormatNumber(sender.BankEndingBalance.Value, 2, TriState.UseDefault, TriState.False)
        ' Positive when the bank adjusted balance exceeds the statement ending balance. Reconcile
        ' later requires the matching stored figures to be equal.
        sender.txtAdjustedBankDifference.Text = FormatNumber(bkAdjustedGlBalance - sender.BankEndingBalance.Value, 2, TriState.UseDefault, TriState.False)
        sender.txtReconBKAdjustedBalanceMirror.Text = FormatNumber(bkAdjustedGlBalance, 2, TriState.UseDefault, TriState.False)
        ' GP minus bank adjusted balance. Reconcile refuses to post unless the same difference,
        ' recomputed from the detail rows, is exactly zero.
        sender.txtAdjBalancesDifference.Text = FormatNumber(gpAdjustedGlBalance - bkAdjustedGlBalance, 2, TriState.UseDefault, TriState.False)

        sender.Refresh()

        ' Start the tlp Panel from redrawing
        sender.PanelExReconciliation.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Shows the GP-side cleared totals for the active reconciliation. Payments are shown negated
    ''' so PopulateWindow can add the boxes directly, and adjustments are shown net as increases
    ''' minus decreases. getGPTotals throws when there is no active unposted reconciliation, so this
    ''' method does too.
    ''' </summary>
    Public Sub PopulateGP(ByVal sender As frmBankRec, ByVal nCheckbookID As String)
        Dim totals As GPTotals = getGPTotals(nCheckbookID)

        sender.txtReconClearedGPAdjustments.Text = FormatNumber(totals.AdjustmentIncreases - totals.AdjustmentDecreases, 2, TriState.UseDefault, TriState.False)
        sender.txtReconClearedGPPayments.Text = FormatNumber(totals.ClearedPayments * -1, 2, TriState.UseDefault, TriState.False)
        sender.txtReconClearedGPDeposits.Text = FormatNumber(totals.ClearedDeposits, 2, TriState.UseDefault, TriState.False)
    End Sub

    ''' <summary>
    ''' Shows bank-side totals from imported rows dated on or before nCutoffDate. Payments appear
    ''' negated and uncleared items appear net. Example: uncleared deposits of 300 and uncleared
    ''' payments of 120 show 180.00 in red.
    ''' </summary>
    Public Sub PopulateBank(ByVal sender As frmBankRec, ByVal nCheckbookID As String, ByVal nCutoffDate As Date)
        Dim totals As BankTotals = getBankTotals(nCheckbookID, nCutoffDate)

        sender.txtReconBKClearedPayments.Text = FormatNumber(totals.ClearedPayments * -1, 2, TriState.UseDefault, TriState.False)
        sender.txtReconBKClearedDeposits.Text = FormatNumber(totals.ClearedDeposits, 2, TriState.UseDefault, TriState.False)
        sender.txtReconBKUnclearedItems.Text = FormatNumber(totals.UnclearedIncreases - totals.UnclearedDecreases, 2, TriState.UseDefault, TriState.False)

        ' Each sum is tested separately, so the box turns red even when increases and decreases
        ' cancel to 0.00. Green requires both sums to be zero.
        If totals.UnclearedIncreases <> 0 Or totals.UnclearedDecreases <> 0 Then
            sender.txtReconBKUnclearedItems.ForeColor = Color.Red
        Else
            sender.txtReconBKUnclearedItems.ForeColor = Color.Green
        End If
    End Sub

    ''' <summary>
    ''' Totals the GP work rows of the checkbook's active unposted reconciliation into separate
    ''' buckets. A row counts as cleared when ClrdAmt is nonzero. Payments are rows with TRXTYPE in
    ''' _pmtTypes and a nonzero TRXAMNT; deposits are rows in _recTypes with a nonzero DepAmt.
    ''' Adjustment codes are kept out of the cleared and outstanding sums and counted only as
    ''' adjustments. With no work rows, every total stays 0.
    ''' </summary>
    Public Function getGPTotals(ByVal nCheckbookID As String) As GPTotals
        Try
            Dim totals As New GPTotals
            ' The clone, and the context built from its connection string, are both disposed by
            ' these Using blocks. This read never uses the shared DB context.
            Using connectionClone As Connection = ConnCls.Clone
                Using dbCloneLocal As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(connectionClone.SecuredConnectionString))
                    connectionClone.dbConnect(dbCloneLocal)

                    'Get the Active Reconciliation
                    Dim reconNum As Decimal = (From r As CM20500 In dbCloneLocal.getActiveReconciliation(nCheckbookID, ReconciledState.Unposted)
                                               Select recNumber = r.RECONUM).SingleOrDefault

                    ' SingleOrDefault returns 0 when no unposted reconciliation exists and throws
                    ' when more than one does. A zero number stops every caller that needs totals,
                    ' including PopulateGP, clearWindow and Reconcile.
                    If reconNum = 0 Then Throw New Exception("The Reconum cannot be null or zero")

                    ' Each query below re-runs getBankTrxRecordsByRecon and is materialised with
                    ' ToList. A bucket is assigned only when its list has rows; otherwise it keeps
                    ' its default of 0.
                    If dbCloneLocal.existsBankTrxRecordsByReconnum(nCheckbookID.Trim, reconNum) Then

                        'GP Uncleared Payments
                        Dim uClrdPayments As List(Of Decimal) = (From t As TWO_BankTrxRec_WORK In dbCloneLocal.getBankTrxRecordsByRecon(nCheckbookID, reconNum) _
                                                                   Join _p As CMTrxType In _pmtTypes On t.TRXTYPE Equals _p _
                                                                   Where t.ClrdAmt = 0 _
                                                                   And t.TRXAMNT <> 0 _
                                                                   And t.TRXTYPE <> 202 _
                                                                   And t.TRXTYPE <> 103 _
                                                                   And t.TRXTYPE <> 104 _
                                                                   Select t.TRXAMNT).ToList
                        ' Outstanding amounts sum the original TRXAMNT or DepAmt, since uncleared
                        ' rows have ClrdAmt 0 and summing that would always give zero.
                        If uClrdPayments.Count > 0 Then totals.OutstandingPaymentsAmount = uClrdPayments.Sum

                        'GP Uncleared Deposits
                        Dim uClrdDeposits As List(Of Decimal) = (From t As TWO_BankTrxRec_WORK In dbCloneLocal.getBankTrxRecordsByRecon(nCheckbookID, reconNum) _
                                                                   Join _p As CMTrxType In _recTypes On t.TRXTYPE Equals _p _
                                                                   Where t.ClrdAmt = 0 _
                                                                   And t.DepAmt <> 0 _
                                                                   And t.TRXTYPE <> 201 _
                                                                   And t.TRXTYPE <> 102 _
                                                                   And t.TRXTYPE <> 101 _
                                                                   Select t.DepAmt).ToList
                        If uClrdDeposits.Count > 0 Then totals.OutstandingDepositAmount = uClrdDeposits.Sum

                        'GP Cleared Payments
                        Dim cPayments As List(Of Decimal) = (From t As TWO_BankTrxRec_WORK In dbCloneLocal.getBankTrxRecordsByRecon(nCheckbookID, reconNum) _
                                                                   Join _p As CMTrxType In _pmtTypes On t.TRXTYPE Equals _p _
                                                                   Where t.ClrdAmt <> 0 _
                                                                   And t.TRXAMNT <> 0 _
                                                                   And t.TRXTYPE <> 202 _
                                                                   And t.TRXTYPE <> 103 _
                                                                   And t.TRXTYPE <> 104 _
                                                                   Select t.ClrdAmt).ToList
                        ' Cleared buckets sum ClrdAmt rather than the original amount and also
                        ' record a row count. UpdateGPReconcilationRecord writes both back to the
                        ' reconciliation record.
                        If cPayments.Count > 0 Then
                            totals.ClearedPayments = cPayments.Sum
                            totals.ClearedPaymentCount = cPayments.Count
                        End If

                        'GP Cleared Deposits
                        Dim cDeposits As List(Of Decimal) = (From t As TWO_BankTrxRec_WORK In dbCloneLocal.getBankTrxRecordsByRecon(nCheckbookID, reconNum) _
                                                                   Join _p As CMTrxType In _recTypes On t.TRXTYPE Equals _p _
                                                                   Where t.ClrdAmt <> 0 _
                                                                   And t.DepAmt <> 0 _
                                                                   And t.TRXTYPE <> 201 _
                                                                   And t.TRXTYPE <> 102 _
                                                                   And t.TRXTYPE <> 101 _
                                                                   Select t.ClrdAmt).ToList
                        If cDeposits.Count > 0 Then
                            totals.ClearedDeposits = cDeposits.Sum
                            totals.ClearedDepCount = cDeposits.Count
                        End If

                        'GP Adjustments Payments
                        Dim adjPayments As List(Of Decimal) = (From t As TWO_BankTrxRec_WORK In dbCloneLocal.getBankTrxRecordsByRecon(nCheckbookID, reconNum) _
                                                                   Join _p As CMTrxType In _pmtTypes On t.TRXTYPE Equals _p _
                                                                   Where t.ClrdAmt <> 0 _
                                                                   And t.TRXAMNT <> 0 _
                                                                   And (t.TRXTYPE = 202 Or t.TRXTYPE = 103 Or t.TRXTYPE = 104) _
                                                                   Select t.ClrdAmt).ToList
                        ' Decrease adjustments are cleared payment-side rows with TRXTYPE 202, 103
                        ' or 104 (AdjDec, ODec, Svc in TrxTypes). The join still requires the code
                        ' to appear in _pmtTypes.
                        If adjPayments.Count > 0 Then totals.AdjustmentDecreases = adjPayments.Sum

                        'GP Adjustments Deposits
                        Dim adjDeposit As List(Of Decimal) = (From t As TWO_BankTrxRec_WORK In dbCloneLocal.getBankTrxRecordsByRecon(nCheckbookID, reconNum) _
                                                                   Join _p As CMTrxType In _recTypes On t.TRXTYPE Equals _p _
                                                                   Where t.ClrdAmt <> 0 _
                                                                   And t.DepAmt <> 0 _
                                                                   And (t.TRXTYPE = 201 Or t.TRXTYPE = 102 Or t.TRXTYPE = 101) _
                                                                   Select t.ClrdAmt).ToList
                        ' Increase adjustments are cleared receipt-side rows with TRXTYPE 201, 102
                        ' or 101 (AdjInc, OInc, Int), under the same join rule with _recTypes.
                        If adjDeposit.Count > 0 Then totals.AdjustmentIncreases = adjDeposit.Sum
                    End If
                    dbCloneLocal.Connection.Close()
                End Using
            End Using
            Return totals
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Totals imported bank rows for the checkbook up to nCuttOffDate inclusive. Imports carry a
    ''' type string instead of a code, so the payment and receipt code lists are first translated
    ''' into type strings. ReconStat nonzero means cleared and zero means uncleared. Payments use
    ''' TRXAMNT and deposits use DepAmt, and only strictly positive amounts count. All four results
    ''' are positive sums; callers apply the signs.
    ''' </summary>
    Public Function getBankTotals(ByVal nCheckbookID As String, _
                                  ByVal nCuttOffDate As Date) As BankTotals
        Try
            Dim totals As New BankTotals
            Using connectionClone As Connection = ConnCls.Clone
                Using dbCloneLocal As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(connectionClone.SecuredConnectionString))
                    connectionClone.dbConnect(dbCloneLocal)

                    ' Every TWO_BankRec_Trx_Types row whose CMTrxType is in _pmtTypes contributes
                    ' its trimmed string. The joins below compare against trimmed import strings,
                    ' so trailing padding on either side does not stop a match.
                    Dim _pmtTypeStrings As New List(Of String)
                    _pmtTypeStrings.AddRange((From t As TWO_BankRec_Trx_Type In dbCloneLocal.TWO_BankRec_Trx_Types _
                    Where _pmtTypes.Contains(t.CMTrxType) _
                    Select t.TRXTYPESTRING.Trim).ToArray)

                    Dim _recTypeStrings As New List(Of String)
                    _recTypeStrings.AddRange((From t As TWO_BankRec_Trx_Type In dbCloneLocal.TWO_BankRec_Trx_Types _
                    Where _recTypes.Contains(t.CMTrxType) _
                    Select t.TRXTYPESTRING.Trim).ToArray)

                    ' Get The Bank Imports for this checkbook
                    If dbCloneLocal.existsBankTrxImportsWork(nCheckbookID.Trim) Then
                        ' The list only tests for matching rows. The sum comes from a second query
                        ' with the same filters, so when nothing matches, ClearedPayments keeps
                        ' its default of 0.
                        Dim clearedPayments As List(Of Decimal) = (From t As TWO_BankTrxImports_WORK _
                        In dbCloneLocal.getBankTrxImportsWork(nCheckbookID.Trim) _
                        Join tstr As String In _pmtTypeStrings _
                        On t.TRXTYPESTRING.Trim Equals tstr _
                        Let a = New With {.t = t, .p = tstr} _
                        Where a.t.ReconStat <> 0 And a.t.TRXAMNT > 0 And a.t.TRXDATE <= nCuttOffDate _
                        Select a.t.TRXAMNT).ToList

                        If clearedPayments.Count > 0 Then
                            totals.ClearedPayments = (From b As TWO_BankTrxImports_WORK In dbCloneLocal.getBankTrxImportsWork(nCheckbookID) _
                                                          Join tstr As String In _pmtTypeStrings _
                                                          On b.TRXTYPESTRING.Trim Equals tstr _
                                                          Let c = New With {.t = b, .p = tstr} _
                                                          Where c.t.ReconStat <> 0 And c.t.TRXAMNT > 0 And c.t.TRXDATE <= nCuttOffDate _
                                                          Select c.t.TRXAMNT).Sum
                        End If
                    End If

                    ' Get The Bank Deposits for this checkbook
                    If dbCloneLocal.existsBankTrxImportsWork(nCheckbookID.Trim) Then
                        Dim clearedDeposits As List(Of Decimal) = (From t As TWO_BankTrxImports_WORK _
                        In dbCloneLocal.getBankTrxImportsWork(nCheckbookID.Trim) _
                        Join tstr As String In _recTypeStrings _
                        On t.TRXTYPESTRING.Trim Equals tstr _
                        Let a = New With {.t = t, .p = tstr} _
                        Where a.t.ReconStat <> 0 _
                        And a.t.DepAmt > 0 _
                        And a.t.TRXDATE <= nCuttOffDate _
                        Select a.t.DepAmt).ToList

                        ' Cleared deposits follow the same list-then-sum pattern, reading DepAmt
                        ' from rows whose type string is on the receipt side.
                        If clearedDeposits.Count > 0 Then
                            totals.ClearedDeposits = (From b As TWO_BankTrxImports_WORK _
                                                          In dbCloneLocal.getBankTrxImportsWork(nCheckbookID) _
                                                          Join tstr As String In _recTypeStrings _
                                                          On b.TRXTYPESTRING.Trim Equals tstr _
                                                          Let c = New With {.t = b, .p = tstr} _
                                                          Where c.t.ReconStat <> 0 _
                                                          And c.t.DepAmt > 0 _
                                                          And c.t.TRXDATE <= nCuttOffDate _
                                                          Select c.t.DepAmt).Sum
                        End If
                    End If

                    ' Get The Bank Adjust Bank Uncleared for this checkbook
                    If dbCloneLocal.existsBankTrxImportsWork(nCheckbookID.Trim) Then
                        ' Uncleared bank payments (ReconStat 0) become UnclearedDecreases. Any
                        ' nonzero value here later blocks Reconcile.
                        Dim uBankPayments As List(Of Decimal) = (From t As TWO_BankTrxImports_WORK _
                        In dbCloneLocal.getBankTrxImportsWork(nCheckbookID.Trim) _
                        Join tstr As String In _pmtTypeStrings _
                        On t.TRXTYPESTRING.Trim Equals tstr _
                        Let r = New With {.t = t, .p = tstr} _
                        Where r.t.ReconStat = 0 _
                        And r.t.TRXAMNT > 0 _
                        And r.t.TRXDATE <= nCuttOffDate _
                        Select r.t.TRXAMNT).ToList

                        If uBankPayments.Count > 0 Then
                            totals.UnclearedDecreases = (From b As TWO_BankTrxImports_WORK _
                                                   In dbCloneLocal.getBankTrxImportsWork(nCheckbookID) _
                                                             Join tstr As String In _pmtTypeStrings _
                                                            On b.TRXTYPESTRING.Trim Equals tstr _
                                                             Let c = New With {.t = b, .p = tstr} _
                                                             Where c.t.ReconStat = 0 _
                                                             And c.t.TRXAMNT > 0 _
                                                             And c.t.TRXDATE <= nCuttOffDate _
                                                             Select c.t.TRXAMNT).Sum
                        End If
                    End If

                    If dbCloneLocal.existsBankTrxImportsWork(nCheckbookID.Trim) Then
                        ' Uncleared bank deposits become UnclearedIncreases, the other half of the
                        ' net uncleared figure that PopulateBank shows.
                        Dim uBankDeposits As List(Of Decimal) = (From t As TWO_BankTrxImports_WORK _
                      In dbCloneLocal.getBankTrxImportsWork(nCheckbookID.Trim) _
                            Join tstr As String In _recTypeStrings _
                            On t.TRXTYPESTRING.Trim Equals tstr _
                            Let r = New With {.t = t, .p = tstr} _
                            Where r.t.ReconStat = 0 _
                            And r.t.DepAmt > 0 _
                            And r.t.TRXDATE <= nCuttOffDate _
                            Select r.t.DepAmt).ToList

                        If uBankDeposits.Count > 0 Then
                            totals.UnclearedIncreases = (From b As TWO_BankTrxImports_WORK _
                                                   In dbCloneLocal.getBankTrxImportsWork(nCheckbookID) _
                                                             Join tstr As String In _recTypeStrings _
                                                            On b.TRXTYPESTRING.Trim Equals tstr _
                                                             Let c = New With {.t = b, .p = tstr} _
                                                             Where c.t.ReconStat = 0 _
                                                             And c.t.DepAmt > 0 _
                                                             And c.t.TRXDATE <= nCuttOffDate _
                                                             Select c.t.DepAmt).Sum
                        End If
                    End If
                    dbCloneLocal.Connection.Close()
                End Using
            End Using
            Return totals
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Reads the checkbook's last reconciled date and balance from CM00100. A checkbook with no row
    ''' gets 1/1/1900 and a balance of 0, so its first reconciliation starts from zero.
    ''' </summary>
    Public Function getGPLastBankRecInfo(ByVal nCheckbookID As String) As CheckbookInfo
        Try
            Dim lastRecInfo As New CheckbookInfo
            Using connectionClone As Connection = ConnCls.Clone
                Using dbCloneLocal As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(connectionClone.SecuredConnectionString))
                    connectionClone.dbConnect(dbCloneLocal)

                    If dbCloneLocal.existsCheckbookIDs(nCheckbookID) Then
                        Dim info = (From c As CM00100 _
                                    In dbCloneLocal.getCheckbookIDs(nCheckbookID) _
                                    Select New With {c.Last_Reconciled_Date, c.Last_Reconciled_Balance}).SingleOrDefault

                        lastRecInfo.LastReconBalance = info.Last_Reconciled_Balance
                        lastRecInfo.LastReconDate = info.Last_Reconciled_Date
                    Else
                        lastRecInfo.LastReconDate = New Date(1900, 1, 1)
                        lastRecInfo.LastReconBalance = 0
                    End If
                    dbCloneLocal.Connection.Close()
                End Using
            End Using

            Return lastRecInfo
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Resets the derived panel figures to zero but still reloads the bank and GP totals through
    ''' PopulateBank and PopulateGP. It therefore throws, through getGPTotals, when no unposted
    ''' reconciliation exists. Returns True on success; any failure is rethrown rather than returned
    ''' as False.
    ''' </summary>
    Public Function clearWindow(ByVal sender As frmBankRec, ByVal nCheckbookID As String, _
                                ByVal nCutOffDate As Date, ByVal nStatementDate As Date) As Boolean
        Try
            'Stop the tlp Panel from redrawing
            sender.PanelExReconciliation.SuspendLayout()

            ' Assigning the integer 0 to Text stores the string 0. The two mirror boxes are
            ' overwritten just below with the two-decimal form, while the bank prior balance keeps
            ' this plain 0.
            sender.txtReconBKPriorBalance.Text = 0
            sender.txtReconBKAdjustedBalanceMirror.Text = 0
            sender.txtBankStatmentBalanceMirror.Text = 0

            ' Uses the same 1/1/1900 date that getGPLastBankRecInfo gives a checkbook without a
            ' record.
            sender.dtLastReconcileDate.Value = #1/1/1900#
            sender.txtReconPriorBalance.Text = FormatNumber(0, 2, TriState.UseDefault, TriState.False)
            sender.txtReconBKAdjustedBalanceMirror.Text = FormatNumber(0, 2, TriState.UseDefault, TriState.False)
            sender.txtBankStatmentBalanceMirror.Text = FormatNumber(0, 2, TriState.UseDefault, TriState.False)

            PopulateBank(sender, nCheckbookID, nStatementDate)
            PopulateGP(sender, nCheckbookID)

            ' The adjusted balances are zeroed after the reload, so they do not reflect the totals
            ' PopulateBank and PopulateGP just wrote.
            sender.txtReconGPAdjustedBalance.Text = FormatNumber(0, 2, TriState.UseDefault, TriState.False)
            sender.txtReconBKAdjustedBalance.Text = FormatNumber(0, 2, TriState.UseDefault, TriState.False)

            sender.Refresh()

            'Start the tlp Panel from redrawing
            sender.PanelExReconciliation.ResumeLayout()

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#Region "Reconciliation Process"
    ''' <summary>
    ''' Posts the active unposted reconciliation after three checks, each throwing the same
    ''' shortMsg: the GP adjusted balance equals the bank adjusted balance, no uncleared bank
    ''' imports remain, and the bank adjusted balance equals the statement balance stored on the
    ''' reconciliation. It then exports auto-export reports and runs BAL.Reconcile. Only
    ''' CheckbookAccountNumber comes from nReconInfo; dates, number and balance come from the
    ''' database.
    ''' </summary>
    Public Sub Reconcile(ByVal nCheckBookID As String, ByVal nReconInfo As Reconciliation)
        Try
            'Create The Progress Form
            Dim prg As New ProgressHelper
            ' The dialog's Progress method runs on a background thread so it keeps updating while
            ' this thread does the work. IsBackground means that thread alone cannot keep the
            ' process running.
            Dim wait As New ProgressForm.ProgressDialog With {.Message = "Posting Reconciliation Data", _
                                                        .Title = "®ezBank Reconciliation", _
                                                        .VersionInfo = prg.Ver}
            Dim bgT As New Threading.Thread(AddressOf wait.Progress)
            bgT.IsBackground = True
            bgT.Start()

            Try
                ' Create Connection Class to Company Database
                Using connectionClone As Connection = ConnCls.Clone()
                    connectionClone.dbConnect(DB)

                    ' Get The GP Adjusted Amount
                    Dim gpT As GPTotals = getGPTotals(nCheckBookID.Trim)

                    ' Get current the active Reconciliation Record
                    Dim recInfo = (From r As CM20500 In DB.getActiveReconciliation(nCheckBookID.Trim, ReconciledState.Unposted) _
                                   Select k = r _
                                   Select New ReconInfo With {.Reconum = k.RECONUM, _
                                                              .StatmentDate = k.StmntDate, _
                                                              .CutoffDate = k.CUTOFDAT, _
                                                              .CheckbookID = k.CHEKBKID.Trim}).SingleOrDefault

                    ' Get the prior Bank Reconciliation date and amount
                    Dim cbkInfoGP As CheckbookInfo = getGPLastBankRecInfo(nCheckBookID)

                    ' get the Bank Adjusted Bank Balance
                    Dim bnkT As BankTotals = getBankTotals(nCheckBookID, recInfo.StatmentDate)

                    'Assign The Bank Reconciled Balance to a Variable
                    Dim reconBankBalance As Decimal = (From r As CM20500 In DB.getActiveReconciliation(nCheckBookID.Trim, ReconciledState.Unposted) _
                                                       Select r).SingleOrDefault.StmntBal

                    ' Calculate GP Adjusted balance from detail
                    Dim tstAdjBalGP = (cbkInfoGP.LastReconBalance + gpT.ClearedDeposits - gpT.ClearedPayments + gpT.AdjustmentIncreases - gpT.AdjustmentDecreases)

                    ' Calculate Bank Adjusted balance from detail
                    Dim tstAdjBalBK = (cbkInfoGP.LastReconBalance + bnkT.ClearedDeposits - bnkT.ClearedPayments + bnkT.UnclearedIncreases - bnkT.UnclearedDecreases)
                    ' Placeholders {1} and {3} both show the bank adjusted balance. Example: prior
                    ' 10,000, GP cleared deposits 4,000, payments 2,500 and adjustment increases
                    ' 50 give 11,550. The bank side, with deposits 4,000, payments 2,500 and
                    ' nothing uncleared, gives 11,500. The 50 difference fails the first check.
                    Dim shortMsg = String.Format("Sorry, you cannot push the reconcile into Great Plains until the GP Adjusted Balance {0} is equal to the Bank Adjusted Balance, {1}, there are no Uncleared bank items, and The Bank Statement Ending Balance, {2} = The Bank Adjusted Balance, {3}.", tstAdjBalGP.ToString("c2"), tstAdjBalBK.ToString("c2"), reconBankBalance.ToString("c2"), tstAdjBalBK.ToString("c2"))

                    ' getGPTotals ran first and throws when no unposted reconciliation exists, so
                    ' the checks here always follow a successful lookup of the reconciliation
                    ' number.
                    If tstAdjBalGP - tstAdjBalBK <> 0 Then Throw New Exception(shortMsg)
                    ' Rejects even when uncleared increases and decreases cancel, because each is
                    ' tested on its own.
                    If bnkT.UnclearedDecreases <> 0 Or bnkT.UnclearedIncreases <> 0 Then Throw New Exception(shortMsg)
                    ' reconBankBalance is StmntBal from the CM20500 row, not the BankEndingBalance
                    ' box on the form.
                    If tstAdjBalBK <> reconBankBalance Then Throw New Exception(shortMsg)

                    ' Reports are exported before BAL.Reconcile runs, so a failed export stops the
                    ' post. exportReports either throws or returns True; the ApplicationException
                    ' covers a False result.
                    If Not exportReports(nCheckBookID, New Reconciliation With {.Reconum = recInfo.Reconum, _
                                                                                .BankEndingBalance = reconBankBalance, _
                                                                                .CutoffDateBank = recInfo.StatmentDate, _
                                                                                .CutoffDateGP = recInfo.CutoffDate, _
                                                                                .CheckbookAccountNumber = nReconInfo.CheckbookAccountNumber}) Then
                        Throw New ApplicationException("Error when exporting the auto export reconciliation reports")
                    End If

                    ' Data-model record handed to BAL.Reconcile. The Decimal RECONUM is narrowed
                    ' with CInt.
                    Dim reconInfoModel As New EzBankRec.DataModel.Models.Reconciliation()
                    reconInfoModel.AccountNumber = nReconInfo.CheckbookAccountNumber
                    reconInfoModel.CheckBookID = recInfo.CheckbookID
                    reconInfoModel.CutOffDate = recInfo.CutoffDate
                    reconInfoModel.ReconNumber = CInt(recInfo.Reconum)
                    reconInfoModel.StatementDate = recInfo.StatmentDate

                    ' Closes the shared context's connection before BAL.Reconcile works on its own
                    ' clone of the connection.
                    DB.Connection.Close()

                    Using reconcileBAL As New BAL.Reconcile(connectionClone.Clone(), recInfo.CheckbookID, reconInfoModel, Logger.Debug)
                        reconcileBAL.Process()
                    End Using
                End Using
            Catch ex As Exception
                Throw ex
            Finally
                ' Runs on success and after any failed check or export, so the progress dialog
                ' closes either way.
                wait.Quit()
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Copies a GPTotals onto every active unposted CM20500 row of the checkbook: cleared counts
    ''' and amounts, outstanding totals and adjustment totals. Returns without change when no such
    ''' row exists.
    ''' </summary>
    Public Sub UpdateGPReconcilationRecord(ByVal nCheckbookID As String, ByVal nGPTotals As GPTotals)
        Try
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                If Not DB.existsActiveReconciliation(nCheckbookID, ReconciledState.Unposted) Then Return

                'Update the Active and Outstanding Reconciliation Record
                Dim reconum As Decimal = (From a As CM20500 In DB.getActiveReconciliation(nCheckbookID, ReconciledState.Unposted)
                                   Select recNumber = a.RECONUM).SingleOrDefault

                ' the Gp Record
                Dim gpR = nGPTotals

                ' SubmitChanges runs inside the loop, so with several active rows each one is
                ' saved as soon as it is updated.
                For Each r In DB.getActiveReconciliation(nCheckbookID, ReconciledState.Unposted)

                    ' Update the record values with the current totals
                    r.ClrdDep = gpR.ClearedDepCount
                    r.ClrdDepAmt = gpR.ClearedDeposits
                    r.ClrdPay = gpR.ClearedPaymentCount
                    r.ClrePayAmt = gpR.ClearedPayments
                    r.OUTDEPTOT = gpR.OutstandingDepositAmount
                    r.OUTPAYTOT = gpR.OutstandingPaymentsAmount
                    r.IINADJTOT = gpR.AdjustmentIncreases
                    r.DECADJTOT = gpR.AdjustmentDecreases

                    DB.SubmitChanges()
                Next ' r in DB.getActiveReconciliation
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region "Bank Imports HandleReconciliation"

    ''' <summary>
    ''' Deletes the link rows tied to the reconciliation number. Having none is not an error, but a
    ''' delete that reports False throws.
    ''' </summary>
    Public Sub ClearLinkRecords(ByVal nReconInfo As ReconInfo)
        Try
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                If DB.existsLinkRecordsForRecon(CInt(nReconInfo.Reconum)) Then
                    If Not DB.deleteLinkRecords(CInt(nReconInfo.Reconum)) Then Throw New Exception("There was an error when deleting the linked records for the posted recon records.")
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Removes the reconciliation's uncleared GP work rows (ClrdAmt 0) that carry a nonzero
    ''' RECONUM. Cleared rows stay behind for the history copy.
    ''' </summary>
    Public Sub DeleteGPOutstandingRecords(ByVal nReconInfo As ReconInfo)
        Try
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                If DB.existsBankTrxRecordsByReconnum(nReconInfo.CheckbookID.Trim, nReconInfo.Reconum) Then

                    Dim unclrd = (From r In DB.getBankTrxRecordsByRecon(nReconInfo.CheckbookID.Trim, nReconInfo.Reconum) _
                                  Where r.ClrdAmt = 0 And r.RECONUM <> 0)

                    If unclrd.Count > 0 Then
                        DB.TWO_BankTrxRec_WORKs.DeleteAllOnSubmit(unclrd)
                        DB.SubmitChanges()
                    End If
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Writes the cleared GP work rows of the active reconciliation back into CM20200 through
    ''' CM20200Handler, with one read and one update per row. It then creates adjustment entries,
    ''' copies cleared work rows to history, and deletes them from the work table. Each step throws
    ''' on failure, so a later step runs only after the earlier ones succeed.
    ''' </summary>
    Public Sub PostToGPTables(ByVal nCheckbookID As String, ByVal nProgressForm As ProgressForm.ProgressDialog)
        Try
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                If Not DB.existsActiveReconciliation(nCheckbookID, ReconciledState.Unposted) Then Return

                'Update the Active and Outstanding Reconciliation Record
                Dim updateBuff As New CM20200Handler(DB)
                ' If the query returns several rows, the last row's number and cutoff date are
                ' used. The existsActiveReconciliation guard above means at least one row is
                ' expected.
                Dim reconum As Decimal = 0
                Dim cutoffDate As Date = #1/1/1900#
                For Each r In (From c As CM20500 In DB.getActiveReconciliation(nCheckbookID, ReconciledState.Unposted) _
                               Select recNumber = c.RECONUM, c.CUTOFDAT)
                    reconum = r.recNumber
                    cutoffDate = r.CUTOFDAT
                Next

                If DB.existsBankTrxRecords(nCheckbookID, reconum) Then
                    'Define the Records to be excluded from this query.
                    Dim exclTrxTypes As New List(Of CMTrxType)
                    exclTrxTypes.Add(CMTrxType.ReconInterestAdjustment)
                    exclTrxTypes.Add(CMTrxType.ReconOtherDecAdjustment)
                    exclTrxTypes.Add(CMTrxType.ReconOtherIncAdjustment)
                    exclTrxTypes.Add(CMTrxType.ReconServiceAdjustment)

                    ' TRXTYPE below 101 keeps only the ordinary transaction codes. The 101-and-up
                    ' adjustment codes are handled separately by copyAdjustmentsToGP.
                    Dim trxList As IEnumerable(Of TWO_BankTrxRec_WORK) = From c As TWO_BankTrxRec_WORK _
                                    In DB.getBankTrxRecords(nCheckbookID, reconum) _
                                    Where c.ClrdAmt <> 0 And c.TRXTYPE < 101 _
                                    Select c

                    For Each rec As TWO_BankTrxRec_WORK In trxList
                        With rec
                            ' The handler is keyed by checkbook ID and CMRECNUM. ReadRecord loads
                            ' the existing row into CM20200FieldBuffer before any fields are
                            ' changed.
                            updateBuff.Action = CM20200Handler.Actions.ReadRecord
                            updateBuff.CM20200FieldBuffer.CHEKBKID = .CHEKBKID.Trim
                            updateBuff.CM20200FieldBuffer.CMRECNUM = .CMRECNUM

                            If updateBuff.ReadRecord = CM20200Handler.Results.Success Then
                                ' Each matched row gets the work row's RECONUM and ClrdAmt and the
                                ' reconciliation cutoff as its cleared date; Recond is set to 0.
                                updateBuff.CM20200FieldBuffer.RECONUM = .RECONUM
                                updateBuff.CM20200FieldBuffer.Recond = 0
                                updateBuff.CM20200FieldBuffer.clearedate = cutoffDate
                                updateBuff.CM20200FieldBuffer.ClrdAmt = .ClrdAmt

                                ' Update the Reconciled Amount Field
                                updateBuff.Action = CM20200Handler.Actions.UpdateRecord
                                nProgressForm.MessageUpdate("Updating GP Record " & updateBuff.CM20200FieldBuffer.CMTrxNum.Trim & " as cleared.")
                                ' A failed read or update throws the handler's ErrorMessage and
                                ' stops the loop, so later rows are not updated.
                                If updateBuff.UpdateRecord <> CM20200Handler.Results.Success Then Throw New Exception(updateBuff.ErrorMessage)
                            Else
                                Throw New Exception(updateBuff.ErrorMessage)
                            End If

                        End With
                    Next

                    ' copy adjustments to gp
                    If Not copyAdjustmentsToGP(nCheckbookID.Trim, reconum) Then Throw New ApplicationException("There was an error when attempting to create adjustment entries in GP.")

                    'Copy the Cleared Records to the CM20200 Table
                    If copyPostedRecordsToHist(nCheckbookID, CInt(reconum), cutoffDate) Then
                        ' The work rows are deleted only after the history copy returns True, so
                        ' no cleared row leaves the work table without a history attempt.
                        If Not deletePostedRecords(nCheckbookID, CInt(reconum)) Then Throw New Exception("There was an error when attempting to remove the cleared trxs from the work table.")
                    Else
                        Throw New Exception("There was an error when attempting to post the cleared trxs to the CM20200 table.")
                    End If
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the checkbook's uncleared bank imports (ReconStat 0) when an active unposted
    ''' reconciliation exists. A False result is raised as myException.
    ''' </summary>
    Public Sub PostToOpenTables(ByVal nCheckbookID As String)
        Try
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                If Not DB.existsActiveReconciliation(nCheckbookID, ReconciledState.Unposted) Then Return

                Dim reconum = (From c As CM20500 In DB.getActiveReconciliation(nCheckbookID, ReconciledState.Unposted) Select recNumber = c.RECONUM).SingleOrDefault

                If Not deleteUnclearedRecords(nCheckbookID, CInt(reconum)) Then Throw New myException("There was an error when attempting to remove the un-cleared import records.")
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Moves cleared bank imports into history stamped with the active recon number, then deletes
    ''' them from the work table. The delete runs only after the copy returns True.
    ''' </summary>
    Public Sub PostToHistTables(ByVal nCheckbookID As String)
        Try
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                If Not DB.existsActiveReconciliation(nCheckbookID, ReconciledState.Unposted) Then Return

                'Update the Active and Outstanding Reconciliation Record
                Dim reconum = (From c As CM20500 In DB.getActiveReconciliation(nCheckbookID, ReconciledState.Unposted) Select recNumber = c.RECONUM).SingleOrDefault

                If copyClearedRecordsToHist(nCheckbookID, CInt(reconum)) Then
                    If Not deleteClearedRecords(nCheckbookID.Trim, CInt(reconum)) Then Throw New ApplicationException("There was an error during delete of cleared imported records in PostToHistTables.")
                Else
                    Throw New myException("There was an error when attempting to Copy the cleared import records to the ImportsHist Table.")
                End If
            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by checkbook and ReconStat 0 across all of the checkbook's imports, whatever their
    ''' date. The Count check skips SubmitChanges when nothing matches. Returns True or throws.
    ''' </summary>
    Public Function deleteUnclearedRecords(ByVal nCheckBookID As String, ByVal nRecNum As Integer) As Boolean
        Try
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                If (From r As TWO_BankTrxImports_WORK In DB.TWO_BankTrxImports_WORKs
                    Where r.ReconStat = 0 And r.CHEKBKID = nCheckBookID.Trim Select r).Count > 0 Then

                    'Delete Uncleared Records
                    DB.TWO_BankTrxImports_WORKs.DeleteAllOnSubmit(From r As TWO_BankTrxImports_WORK In DB.TWO_BankTrxImports_WORKs
                                                            Where r.ReconStat = 0 And r.CHEKBKID = nCheckBookID.Trim Select r)

                    DB.SubmitChanges()
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "Work Transactions Posted to GP."
    ''' <summary>
    ''' Creates one CM20501 row for each adjustment work row in the reconciliation, covering every
    ''' type code from ReconInterestAdjustment through TrxTypes.Svc. It first reserves a note index
    ''' from this company's SY01500 row in the system database. It throws if an adjustment for a
    ''' row's sequence number already exists, so a second run fails instead of duplicating entries.
    ''' </summary>
    Public Function copyAdjustmentsToGP(ByVal nCheckbookID As String, ByVal nRecNum As Decimal) As Boolean
        Try
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                ' Doubled braces survive String.Format as {0}, which ExecuteQuery then fills as a
                ' parameter; the system database name is spliced in as an identifier. With
                ' SysDatabase X the text becomes SELECT NOTEINDX FROM [X].[dbo].[SY01500] WHERE
                ' INTERID = {0}.
                Dim sql = String.Format("SELECT NOTEINDX FROM [{0}].[dbo].[SY01500] WHERE INTERID = {{0}}", connectionClone.SysDatabase)
                Dim notIndX As Decimal = DB.ExecuteQuery(Of Decimal)(sql, connectionClone.Database).SingleOrDefault
                ' Writes back the value read plus one. Every CM20501 row created below shares the
                ' single index read before the increment.
                sql = String.Format("UPDATE s SET NOTEINDX = {{0}} FROM [{0}].[dbo].[SY01500] s WHERE s.INTERID = {{1}}", connectionClone.SysDatabase)
                DB.ExecuteCommand(sql, notIndX + 1, connectionClone.Database)

                ' Steps through every integer value between the two bounds, inclusive. Codes with
                ' no work rows are skipped by the existence check.
                For s As CMTrxType = CMTrxType.ReconInterestAdjustment To CType(TrxTypes.Svc, CMTrxType)
                    ' if the recon has records for the transaction type s then create records in the cm work table

                    If DB.existsBankTrxRecords(nCheckbookID.Trim, nRecNum, s) Then

                        ' We create adjustment entries for the transactions of the type s
                        Dim ledgertransaction = From r In DB.getBankTrxRecords(nCheckbookID.Trim, nRecNum, s) Select r

                        ' iterate thru the ledger transactions and add new records
                        For Each t As TWO_BankTrxRec_WORK In ledgertransaction

                            ' The check is made per SEQNUMBR inside the loop. Because each row is
                            ' submitted on its own, this throw can come after earlier rows of the
                            ' same run were already saved.
                            If DB.existsGPReconAdjustments(nCheckbookID.Trim, nRecNum, t.SEQNUMBR) Then _
                            Throw New ApplicationException("Unexpected Condition: Attempting to create adjustment for Recon#: " & nRecNum & ", but a record was already present")
                            With t
                                ' Each new row takes the work row's RECONUM, its SEQNUMBR as
                                ' DSTSQNUM, its account index as DSTINDX and its document number
                                ' as CMTrxNum. CMRECNUM and POSTED start at 0.
                                Dim workCheckRec As New CM20501
                                workCheckRec.RECONUM = t.RECONUM
                                workCheckRec.DSTSQNUM = t.SEQNUMBR
                                workCheckRec.CHEKBKID = t.CHEKBKID.Trim
                                workCheckRec.CMRECNUM = 0
                                workCheckRec.CMTrxType = t.TRXTYPE
                                ' Empty (index 0) when the company has no functional currency on record.
                                workCheckRec.CURNCYID = getFunctionalCurr()
                                workCheckRec.CURRNIDX = getFunctionalCurrIDX()
                                workCheckRec.RATETPID = String.Empty
                                workCheckRec.EXGTBLID = String.Empty
                                workCheckRec.DSTINDX = t.ACTINDX
                                ' Adding the two fields takes whichever one carries the amount.
                                ' TRXAMNT 0 with DepAmt 12.50 gives 12.50, while a row with both
                                ' set gets their sum.
                                workCheckRec.TRXAMNT = t.TRXAMNT + t.DepAmt ' Check for amount in diferent amount field.
                                workCheckRec.POSTED = 0
                                workCheckRec.DistRef = t.DSCRIPTN.Trim
                                workCheckRec.CMTrxNum = t.DOCNUMBR.Trim
                                workCheckRec.TRXDATE = t.TRXDATE
                                ' The GL posting date copies the bank row's TRXDATE, the same as
                                ' the transaction date.
                                workCheckRec.GLPOSTDT = t.TRXDATE
                                workCheckRec.NOTEINDX = notIndX
                                workCheckRec.TIME1 = #1/1/1900#
                                workCheckRec.RTCLCMTD = 0
                                workCheckRec.EXPNDATE = #1/1/1900#
                                workCheckRec.EXCHDATE = #1/1/1900#
                                workCheckRec.DECPLCUR = 0
                                workCheckRec.DENXRATE = 0
                                workCheckRec.MCTRXSTT = 0

                                ' Add the new record and submit
                                DB.CM20501s.InsertOnSubmit(workCheckRec)
                                DB.SubmitChanges()
                            End With
                        Next
                    End If
                Next
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Copies every cleared import (ReconStat nonzero) of the checkbook into history stamped with
    ''' nRecNum. Existence is checked by Import_ID and SEQNUMBR. A new pair is inserted; an existing
    ''' one only gets its LinkID and RECONUM refreshed, so a re-run updates rather than duplicates.
    ''' Changes are submitted per row.
    ''' </summary>
    Public Function copyClearedRecordsToHist(ByVal nCheckBookID As String, _
                                                  ByVal nRecNum As Integer) As Boolean
        Try
            ' copies records to hist 
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                'Get The Cleared BankImportWork Table records.
                For Each r As TWO_BankTrxImports_WORK In (From w As TWO_BankTrxImports_WORK In DB.TWO_BankTrxImports_WORKs Where w.ReconStat <> 0 And w.CHEKBKID = nCheckBookID.Trim Select w)

                    ' Check if the history record exists.
                    If Not DB.existsBankTrxImportsHistByImportID(r.Import_ID, r.SEQNUMBR) Then
                        ' Create A New TWO_BAnkTrxImports Record
                        Dim HistoryRec As New TWO_BankTrxImports_HIST
                        HistoryRec.CHEKBKID = r.CHEKBKID
                        HistoryRec.DepAmt = r.DepAmt
                        HistoryRec.DOCNUMBR = r.DOCNUMBR
                        HistoryRec.DSCRIPTN = r.DSCRIPTN
                        HistoryRec.Import_ID = r.Import_ID
                        HistoryRec.LinkID = r.LinkID
                        ' RANKINGVALUE is set to 0 on new history rows instead of being copied
                        ' from the import.
                        HistoryRec.RANKINGVALUE = 0
                        HistoryRec.RECONUM = CDec(nRecNum)
                        HistoryRec.SEQNUMBR = r.SEQNUMBR
                        HistoryRec.TRXAMNT = r.TRXAMNT
                        HistoryRec.TRXDATE = r.TRXDATE
                        HistoryRec.TRXTYPESTRING = r.TRXTYPESTRING

                        ' save record
                        DB.TWO_BankTrxImports_HISTs.InsertOnSubmit(HistoryRec)
                        DB.SubmitChanges()
                    Else
                        ' If it exists update the hist record by import id
                        Dim histrec As TWO_BankTrxImports_HIST = DB.getBankTrxImportHistByImportID(r.Import_ID, r.SEQNUMBR).SingleOrDefault

                        ' Only the link and reconciliation number change on an existing history
                        ' row; its amounts and dates stay as first written.
                        histrec.LinkID = r.LinkID
                        histrec.RECONUM = CDec(nRecNum)
                        DB.SubmitChanges()
                    End If
                Next
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes the checkbook's cleared imports (ReconStat nonzero). PostToHistTables calls it only
    ''' after copyClearedRecordsToHist returns True.
    ''' </summary>
    Public Function deleteClearedRecords(ByVal nCheckBookID As String, _
                                               ByVal nRecNum As Integer) As Boolean
        Try
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                If (From r As TWO_BankTrxImports_WORK In DB.TWO_BankTrxImports_WORKs _
                    Where r.ReconStat <> 0 And r.CHEKBKID = nCheckBookID.Trim Select r).Count > 0 Then

                    DB.TWO_BankTrxImports_WORKs.DeleteAllOnSubmit(From r As TWO_BankTrxImports_WORK In DB.TWO_BankTrxImports_WORKs _
                                                            Where r.ReconStat <> 0 And r.CHEKBKID = nCheckBookID.Trim Select r)
                    DB.SubmitChanges()
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    '''CM20200 history copy routines
    ''' </summary>
    Public Function copyPostedRecordsToHist(ByVal nCheckBookID As String, _
                                                  ByVal nRecNum As Integer, ByVal nClearedDate As Date) As Boolean
        ' Copies cleared GP work rows of the checkbook into TWO_BankTrxRec_HIST, skipping rows
        ' whose checkbook, RECONUM and CMRECNUM already have history. Nothing compares as 0 for
        ' Decimal, so the filter means ClrdAmt is nonzero. The rows are not filtered by nRecNum;
        ' that value is used for the version lookup.
        Try
            ' copies records to hist 
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)
                ' Fetched once before the loop, so every history row written in this call shares
                ' one version string.
                Dim versionNumber = getNextHistoryReconVersion(nCheckBookID, nRecNum)
                'Get The Cleared BankImportWork Table records.
                For Each r As TWO_BankTrxRec_WORK In (From w As TWO_BankTrxRec_WORK In DB.TWO_BankTrxRec_WORKs Where w.ClrdAmt <> Nothing And w.CHEKBKID = nCheckBookID.Trim Select w)

                    ' Check if the history record exists.
                    If Not DB.existsBankTrxRecordsHist(r.CHEKBKID, CInt(r.RECONUM), CInt(r.CMRECNUM), True) Then

                        ' Create A New TWO_BankTrxRec_HIST Record
                        Dim HistoryRec As New TWO_BankTrxRec_HIST
                        HistoryRec.ACTINDX = r.ACTINDX
                        HistoryRec.Import_ID = r.Import_ID
                        HistoryRec.RECONUM = r.RECONUM
                        HistoryRec.VersionNumber = versionNumber
                        HistoryRec.CHEKBKID = r.CHEKBKID
                        HistoryRec.CMRECNUM = r.CMRECNUM
                        HistoryRec.SEQNUMBR = r.SEQNUMBR
                        HistoryRec.TRXTYPE = r.TRXTYPE
                        HistoryRec.DOCNUMBR = r.DOCNUMBR
                        HistoryRec.TRXDATE = r.TRXDATE
                        HistoryRec.DepAmt = r.DepAmt
                        HistoryRec.TRXAMNT = r.TRXAMNT
                        HistoryRec.DSCRIPTN = r.DSCRIPTN
                        HistoryRec.ClrdAmt = r.ClrdAmt
                        ' The cleared date is the caller's date (the reconciliation cutoff in
                        ' PostToGPTables), not a date from the work row.
                        HistoryRec.clearedate = nClearedDate
                        HistoryRec.RANKINGVALUE = r.RANKINGVALUE
                        HistoryRec.LinkID = r.LinkID

                        ' save record
                        DB.TWO_BankTrxRec_HISTs.InsertOnSubmit(HistoryRec)
                        DB.SubmitChanges()
                    End If
                Next
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Trims the checkbook ID before asking the context for the next history version string.
    ''' </summary>
    Private Function getNextHistoryReconVersion(ByVal nCheckbookID As String, ByVal nReconum As Decimal) As String
        Try
            Return DB.getNextHistoryReconVersion(nCheckbookID.Trim, nReconum)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes the checkbook's cleared GP work rows using the same ClrdAmt filter that
    ''' copyPostedRecordsToHist reads. That removes both the rows just copied and those that already
    ''' had history.
    ''' </summary>
    Public Function deletePostedRecords(ByVal nCheckBookID As String, ByVal nRecNum As Integer) As Boolean
        Try
            Using connectionClone As Connection = ConnCls.Clone
                connectionClone.CheckConnection(DB)

                If DB.existsBankTrxRecords(nCheckBookID) Then
                    DB.TWO_BankTrxRec_WORKs.DeleteAllOnSubmit(From r As TWO_BankTrxRec_WORK In DB.TWO_BankTrxRec_WORKs _
                                                            Where r.ClrdAmt <> Nothing And r.CHEKBKID = nCheckBookID.Trim Select r)
                    DB.SubmitChanges()
                End If
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Company functional currency ID, or an empty string when the company has none on record.
    ''' </summary>
    Private Function getFunctionalCurr() As String
        Try
            If DB.existsCompanyFunctionalCurr Then
                Return DB.getCompanyFunctionalCurr
            End If
            Return String.Empty
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returned as a string; 0 when no functional currency exists, matching the empty ID from
    ''' getFunctionalCurr.
    ''' </summary>
    Private Function getFunctionalCurrIDX() As String
        Try
            If DB.existsCompanyFunctionalCurr Then
                Return DB.getCompanyFunctionalCurrIDX
            End If
            Return "0"
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Handler for Checkbook_Reconciled. It logs the method start, then passes a clone of the given
    ''' connection and the checkbook ID to ReconciliationHandler.RemoveRelatedData. Exceptions are
    ''' logged and swallowed, so a failure here never reaches the code that raised the event.
    ''' </summary>
    Public Sub HandleReconciliation(ByRef connClass As Connection, ByVal checkBookID As String)
        Try
            Logger.WriteLine(EzBankRec.Descriptor.Messages.LogStartMethod, MethodInfo.GetCurrentMethod().Name, MethodInfo.GetCurrentMethod().DeclaringType)

            EzBankRec.DataModel.Models.ReconciliationHandler.RemoveRelatedData(connClass.Clone(), checkBookID)
        Catch ex As Exception
            Logger.WriteLineException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs each report listed by CRReportMasterRecord that has a master record with Auto_Export
    ''' set to 1, each through ReportController in export-only mode. The checkbook balance given to
    ''' the reports is the last reconciled balance when an active unposted reconciliation exists,
    ''' otherwise 0. Returns True or throws; a failing report stops the remaining ones.
    ''' </summary>
    Public Function exportReports(ByVal nCheckbookID As String, ByVal nReconInfo As Reconciliation) As Boolean
        Try
            Using connectionClone As Connection = ConnCls.Clone()
                Dim crm As New CRReportMasterRecord
                crm.ConnCls = ConnCls.Clone()
                Dim lastReconBalance As Decimal = 0

                connectionClone.dbConnect(crm.CompanyDataContext)
                Dim reports As List(Of String) = crm.createReportList("*")

                Using crmCon As Connection = crm.ConnCls, sysCon As Connection = connectionClone.Clone()
                ' sysCon is a separate clone initialised for the report controllers. The inner
                ' Using disposes it, together with crm's connection, when the loop ends.
                sysCon.Init()

                'Get the Active Reconciliation
                If DB.existsActiveReconciliation(nCheckbookID.Trim(), ReconciledState.Unposted) Then
                    lastReconBalance = getGPLastBankRecInfo(nCheckbookID).LastReconBalance
                End If

                Dim reconInfoModel As New EzBankRec.DataModel.Models.Reconciliation()
                reconInfoModel.AccountNumber = nReconInfo.CheckbookAccountNumber.Trim()
                reconInfoModel.BankBalance = nReconInfo.BankEndingBalance
                reconInfoModel.CheckBookBalance = lastReconBalance
                reconInfoModel.CheckBookID = nCheckbookID.Trim()
                reconInfoModel.CutOffDate = nReconInfo.CutoffDateGP
                reconInfoModel.ReconNumber = CInt(nReconInfo.Reconum)
                ' StatementDate takes CutoffDateBank, which Reconcile fills with the
                ' reconciliation's statement date; CutOffDate takes the GP cutoff.
                reconInfoModel.StatementDate = nReconInfo.CutoffDateBank

                For Each report In reports
                    If DB.existsBankReportsMasterReport(report.Trim()) Then

                        ' SingleOrDefault expects at most one master row per trimmed report name
                        ' and throws if there are more.
                        Dim repx As TWO_Crystal_Documents_MSTRs = DB.getBankReportsMasterReport(report.Trim()).SingleOrDefault()

                        'Good enough to start Exporting the Reports
                        If repx.Auto_Export = 1 Then
                            Dim rptController As New ReportController(sysCon, reconInfoModel, repx.RPRTNAME.Trim()) With _
                                {.RunReportMode = RunReportModeTypes.ExportOnly}

                            rptController.Run()
                        End If
                    End If
                Next
                End Using
            End Using
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region
#End Region
#Region "CheckbookInfo"
    ''' <summary>
    ''' Last reconciled balance and date for a checkbook, as filled by getGPLastBankRecInfo.
    ''' </summary>
    Friend Class CheckbookInfo
        Private _lastrecondate As Date
        Private _lastreconbalance As Decimal

        Public Property LastReconBalance() As Decimal
            Get
                Return _lastreconbalance
            End Get
            Set(ByVal value As Decimal)
                _lastreconbalance = value
            End Set
        End Property

        Public Property LastReconDate() As Date
            Get
                Return _lastrecondate
            End Get
            Set(ByVal value As Date)
                _lastrecondate = value
            End Set
        End Property
    End Class
#End Region
#Region "GP Totals"
    ''' <summary>
    ''' Totals from getGPTotals. Amount fields are positive sums, and PopulateGP and Reconcile apply
    ''' the signs. Every field starts at 0, which is what callers see for buckets with no rows.
    ''' </summary>
    Friend Class GPTotals
        Private _clearedpayment As Decimal
        Private _cleareddeposits As Decimal
        Private _adjustmentincreases As Decimal
        Private _adjustmentdecreases As Decimal
        Private _clearedpaymentcount As Integer
        Private _cleareddebcount As Integer
        Private _outstandingpaymentamount As Decimal
        Private _outstandingdepositamount As Decimal

        Public Property OutstandingDepositAmount() As Decimal
            Get
                Return _outstandingdepositamount
            End Get
            Set(ByVal value As Decimal)
                _outstandingdepositamount = value
            End Set
        End Property

        Public Property OutstandingPaymentsAmount() As Decimal
            Get
                Return _outstandingpaymentamount
            End Get
            Set(ByVal value As Decimal)
                _outstandingpaymentamount = value
            End Set
        End Property

        Public Property ClearedDepCount() As Integer
            Get
                Return _cleareddebcount
            End Get
            Set(ByVal value As Integer)
                _cleareddebcount = value
            End Set
        End Property

        Public Property ClearedPaymentCount() As Integer
            Get
                Return _clearedpaymentcount
            End Get
            Set(ByVal value As Integer)
                _clearedpaymentcount = value
            End Set
        End Property

        Public Property AdjustmentDecreases() As Decimal
            Get
                Return _adjustmentdecreases
            End Get
            Set(ByVal value As Decimal)
                _adjustmentdecreases = value
            End Set
        End Property

        Public Property AdjustmentIncreases() As Decimal
            Get
                Return _adjustmentincreases
            End Get
            Set(ByVal value As Decimal)
                _adjustmentincreases = value
            End Set
        End Property

        Public Property ClearedDeposits() As Decimal
            Get
                Return _cleareddeposits
            End Get
            Set(ByVal value As Decimal)
                _cleareddeposits = value
            End Set
        End Property

        Public Property ClearedPayments() As Decimal
            Get
                Return _clearedpayment
            End Get
            Set(ByVal value As Decimal)
                _clearedpayment = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Bank import totals from getBankTotals. All four are sums of positive amounts, so callers
    ''' subtract payments and uncleared decreases themselves.
    ''' </summary>
    Friend Class BankTotals
        Private _clearedpayment As Decimal
        Private _cleareddeposits As Decimal
        Private _unclearedincreases As Decimal
        Private _uncleareddecreases As Decimal

        Public Property UnclearedDecreases() As Decimal
            Get
                Return _uncleareddecreases
            End Get
            Set(ByVal value As Decimal)
                _uncleareddecreases = value
            End Set
        End Property

        Public Property UnclearedIncreases() As Decimal
            Get
                Return _unclearedincreases
            End Get
            Set(ByVal value As Decimal)
                _unclearedincreases = value
            End Set
        End Property

        Public Property ClearedDeposits() As Decimal
            Get
                Return _cleareddeposits
            End Get
            Set(ByVal value As Decimal)
                _cleareddeposits = value
            End Set
        End Property

        Public Property ClearedPayments() As Decimal
            Get
                Return _clearedpayment
            End Get
            Set(ByVal value As Decimal)
                _clearedpayment = value
            End Set
        End Property
    End Class
#End Region
#Region "myException"
    ''' <summary>
    ''' Exception type raised by PostToOpenTables and PostToHistTables. It carries only a message
    ''' and is rethrown unchanged by their Catch blocks.
    ''' </summary>
    Friend Class myException
        Inherits Exception

        Public Sub New()

        End Sub

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
#End Region
End Class
