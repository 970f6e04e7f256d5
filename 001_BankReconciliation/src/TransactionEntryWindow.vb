' Saves bank transaction entries from the TransactionEntry form and works out reconciliation
' adjustments between book and bank totals. Each public operation clones the shared Connection,
' builds its own CompanyDataDataContext from the clone's secured connection string, and disposes
' both when done, so the context held in DB is not what these queries run against. SaveRecord
' validates the form, copies its buffer into a TransactionEntryHandler, and then updates or
' inserts the record. autoAdjustment and getAdjustmentDefault both delegate the arithmetic to
' calculateAdjustment, and validateAdjustmentType checks that a user-chosen type has the same
' direction as the computed one.
Imports EvtaNex.EzBankRec.DataModel
Imports EvtaNex
Friend Class TransactionEntryWindow
    Implements IDisposable
    ''' <summary>
    ''' Created with an empty connection string; it can be replaced through DB, and Dispose closes
    ''' and disposes its connection.
    ''' </summary>
    Private _db As New CompanyDataDataContext(String.Empty)
    ''' <summary>
    ''' Template connection: operations work on clones of it rather than on this instance, and
    ''' Dispose disposes it.
    ''' </summary>
    Private _connection As New Connection
    Public Property ConnCls() As Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As Connection)
            _connection = value
        End Set
    End Property
    Public Property DB() As CompanyDataDataContext
        Get
            Return _db
        End Get
        Set(ByVal value As CompanyDataDataContext)
            _db = value
        End Set
    End Property

    ''' <summary>
    ''' Returns Success or throws. Every failure, whether from validation or from the handler,
    ''' surfaces as an exception whose message comes from the step that failed.
    ''' </summary>
    Public Function SaveRecord(sender As TransactionEntry) As BankTrxRecWorkHandler.Results
        Try

            'validations
            sender.SuperValidator1.Enabled = True
            ' The validator is switched on just before validating, so a failed check aborts before
            ' any connection is cloned.
            If sender.SuperValidator1.Validate = False Then
                Throw New ApplicationException("Validation failure.")
            End If

            ' Two separate clones are used: this one backs the data context for the existence
            ' query, and the one opened below backs the handler that writes the record.
            Using cn As Connection = CType(ConnCls.Clone, Connection)
                Dim db1 As CompanyDataDataContext = DB
                db1 = New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                Using db1
                cn.dbConnect(db1)
                Using hCn As Connection = CType(ConnCls.Clone, Connection)
                Dim BTRWh As New TransactionEntryHandler(hCn)
                ' The handler must hold the form's buffer before UpdateRecord or InsertRecord is
                ' called, since both act on what was copied here; the handler's ErrorMessage
                ' becomes the exception text.
                If BTRWh.copyToTableBuffer(sender.WindowBuffer) <> BankTrxRecWorkHandler.Results.Success Then Throw New Exception(BTRWh.ErrorMessage)

                ' An existing record for the trimmed checkbook ID and reconciliation number means
                ' update, otherwise insert; Action is set to match before each call.
                If db1.existsBankTrxRecords(sender.txtChekbkid.Text.Trim, sender.txtCmrecnum.Value, True) Then
                    BTRWh.Action = BankTrxRecWorkHandler.Actions.UpdateRecord
                    Dim res As BankTrxRecWorkHandler.Results = BTRWh.UpdateRecord
                    If res <> BankTrxRecWorkHandler.Results.Success Then Throw New Exception(BTRWh.ErrorMessage)
                Else
                    BTRWh.Action = BankTrxRecWorkHandler.Actions.InsertRecord
                    Dim res As BankTrxRecWorkHandler.Results = BTRWh.InsertRecord
                    If res <> BankTrxRecWorkHandler.Results.Success Then Throw New Exception(BTRWh.ErrorMessage)
                End If
                Return BankTrxRecWorkHandler.Results.Success
                End Using
                End Using
            End Using

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Fills the form's amount box with the absolute book-versus-bank difference for the link ID,
    ''' then picks the adjustment type from the signs and sizes of the two net totals. Returns
    ''' Nothing when the two nets are equal.
    ''' </summary>
    Public Function autoAdjustment(sender As TransactionEntry, nLinkID As Integer) As CMTrxType
        Try
            Try
                Using cn As Connection = CType(ConnCls.Clone, Connection)
                    Using db1 As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                        cn.dbConnect(db1)
                        Dim GPTotalDeposits As Decimal = 0
                        Dim GPTotalPayments As Decimal = 0
                        Dim BKTotalDeposits As Decimal = 0
                        Dim BKTotalPayments As Decimal = 0


                        ' The four totals are passed ByRef and stay 0 for any side that has no
                        ' matching rows.
                        sender.txtTrxamnt.Value = calculateAdjustment(sender.txtChekbkid.Text.Trim, sender.txtReconum.Value, nLinkID, GPTotalDeposits, BKTotalDeposits, GPTotalPayments, BKTotalPayments, db1)



                        ' Example: book deposits 500 and payments 200 give a net of 300, and bank
                        ' deposits 400 and payments 150 give 250. The amount is therefore 50, and
                        ' because both nets are positive with book larger, the result is
                        ' ReconOtherDecAdjustment.
                        Dim totGPAmt As Decimal = GPTotalDeposits - GPTotalPayments
                        Dim totBKAmt As Decimal = BKTotalDeposits - BKTotalPayments


                        ''decide adjustment type today
                        If totGPAmt = totBKAmt Then
                            'no adjustment
                            Return Nothing
                        ElseIf totGPAmt > 0 AndAlso totBKAmt > 0 AndAlso Math.Abs(totGPAmt) > Math.Abs(totBKAmt) Then
                            'bank may have been overstated
                            Return CMTrxType.ReconOtherDecAdjustment
                        ElseIf totGPAmt > 0 AndAlso totBKAmt > 0 AndAlso Math.Abs(totGPAmt) < Math.Abs(totBKAmt) Then
                            Return CMTrxType.ReconOtherIncAdjustment
                        ElseIf totGPAmt > 0 AndAlso totBKAmt < 0 AndAlso Math.Abs(totGPAmt) > Math.Abs(totBKAmt) Then
                            ' When book is positive and bank is negative, the result is a decrease
                            ' whichever magnitude is larger.
                            Return CMTrxType.ReconOtherDecAdjustment
                        ElseIf totGPAmt > 0 AndAlso totBKAmt < 0 AndAlso Math.Abs(totGPAmt) < Math.Abs(totBKAmt) Then
                            Return CMTrxType.ReconOtherDecAdjustment
                        ElseIf totGPAmt < 0 AndAlso totBKAmt < 0 AndAlso Math.Abs(totGPAmt) > Math.Abs(totBKAmt) Then
                            ' When both nets are negative, a more negative book (for example -300
                            ' against -250) gives an increase, and the reverse gives a decrease.
                            Return CMTrxType.ReconOtherIncAdjustment
                        ElseIf totGPAmt < 0 AndAlso totBKAmt < 0 AndAlso Math.Abs(totGPAmt) < Math.Abs(totBKAmt) Then
                            Return CMTrxType.ReconOtherDecAdjustment
                        ElseIf totGPAmt < 0 AndAlso totBKAmt > 0 AndAlso Math.Abs(totGPAmt) > Math.Abs(totBKAmt) Then
                            ' When book is negative and bank is positive, the result is always an
                            ' increase, because the next branch takes the remaining magnitudes.
                            Return CMTrxType.ReconOtherIncAdjustment
                        ElseIf totGPAmt < 0 AndAlso totBKAmt > 0 Then
                            Return CMTrxType.ReconOtherIncAdjustment
                        Else
                            ' Reached when either net is zero, or when book is positive and bank
                            ' is its exact negation. For example, book 100 and bank 0 give a
                            ' decrease, book 0 and bank 100 give an increase, and book 100 and
                            ' bank -100 give a decrease.
                            If totBKAmt < totGPAmt Then Return CMTrxType.ReconOtherDecAdjustment
                            Return CMTrxType.ReconOtherIncAdjustment
                        End If

                    End Using
                End Using
            Catch ex As Exception
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns the same amount that autoAdjustment writes to the form, without touching any UI, and
    ''' discards the per-side totals. Returns 0 when neither side has rows for the link ID.
    ''' </summary>
    Friend Function getAdjustmentDefault(nCheckbookID As String, nReconum As Decimal, nLinkID As Integer) As Decimal
        Try
            Dim nAdjustmentAmt As Decimal = 0
            Try
                Using cn As Connection = CType(ConnCls.Clone, Connection)
                    Using db1 As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                        cn.dbConnect(db1)

                        Dim GPTotalDeposits As Decimal = 0
                        Dim GPTotalPayments As Decimal = 0
                        Dim BKTotalDeposits As Decimal = 0
                        Dim BKTotalPayments As Decimal = 0

                        nAdjustmentAmt = calculateAdjustment(nCheckbookID.Trim, nReconum, nLinkID, GPTotalDeposits, BKTotalDeposits, GPTotalPayments, BKTotalPayments, db1)

                        ' Closes the context's connection explicitly before the Using blocks
                        ' dispose the context and the cloned connection.
                        db1.Connection.Close()
                    End Using
                End Using

                Return nAdjustmentAmt
            Catch ex As Exception
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Computes the absolute difference between two nets. Book net is deposits minus payments over
    ''' records for the checkbook, reconciliation number and link ID; bank net is the same over
    ''' imported bank work rows for the checkbook and link ID. The four sums are reported back
    ''' through the ByRef parameters.
    ''' </summary>
    Friend Function calculateAdjustment(nCheckbookID As String, nReconum As Decimal, nLinkID As Integer,
                                        ByRef nGPTotalDeposits As Decimal, ByRef nBKTotalDeposits As Decimal, ByRef nGPTotalPayments As Decimal, ByRef nBKTotalPayments As Decimal,
                                        nDB As CompanyDataDataContext) As Decimal
        Try
            ' Each side is summed only when its rows exist, so callers must initialise the ByRef
            ' totals. The bank side is not filtered by reconciliation number.
            If nDB.existsBankTrxRecordsByLinkID(nCheckbookID.Trim, nReconum, nLinkID) Then
                nGPTotalDeposits = nDB.getBankTrxRecordsByLinkID(nCheckbookID.Trim, nReconum, nLinkID).Select(Function(gp) gp.DepAmt).Sum
                nGPTotalPayments = nDB.getBankTrxRecordsByLinkID(nCheckbookID.Trim, nReconum, nLinkID).Select(Function(gp) gp.TRXAMNT).Sum
            End If

            If nDB.existsBankTrxImportsWorkByLinkID(nCheckbookID.Trim, nLinkID) Then
                nBKTotalDeposits = nDB.getBankTrxImportsWorkByLinkID(nCheckbookID.Trim, nLinkID).Select(Function(bk) bk.DepAmt).Sum
                nBKTotalPayments = nDB.getBankTrxImportsWorkByLinkID(nCheckbookID.Trim, nLinkID).Select(Function(bk) bk.TRXAMNT).Sum
            End If

            Dim nBKTotalAmt As Decimal = nBKTotalDeposits - nBKTotalPayments
            Dim nGPTotalAmt As Decimal = nGPTotalDeposits - nGPTotalPayments
            ' The result is never negative, so it carries no direction; autoAdjustment derives the
            ' direction separately. For example, book 300 and bank 250 give 50, and book 250 and
            ' bank 300 also give 50.
            Dim nAdjustment As Decimal = Math.Abs(nGPTotalDeposits - nGPTotalPayments - (nBKTotalDeposits - nBKTotalPayments))
            Return nAdjustment

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns True when both types fall in the decrease group or both fall in the increase group.
    ''' Transfer sits in both groups, so it pairs with any listed type, while a type in neither list
    ''' always yields False.
    ''' </summary>
    Friend Function validateAdjustmentType(nAutoAdjustmentType As CMTrxType, nSelectedAdjustmentType As CMTrxType) As Boolean
        Try
            Dim nNegativeAdjList As New List(Of CMTrxType)
            Dim nPositiveAdjList As New List(Of CMTrxType)
            With nNegativeAdjList
                .Add(CMTrxType.Check)
                .Add(CMTrxType.DecAdjustment)
                .Add(CMTrxType.ReconOtherDecAdjustment)
                .Add(CMTrxType.Withdrawal)
                .Add(CMTrxType.ReconServiceAdjustment)
                .Add(CMTrxType.Transfer)

            End With

            With nPositiveAdjList
                .Add(CMTrxType.Deposit)
                .Add(CMTrxType.IncAdjustment)
                .Add(CMTrxType.Reciept)
                .Add(CMTrxType.ReconInterestAdjustment)
                .Add(CMTrxType.ReconOtherIncAdjustment)
                .Add(CMTrxType.Transfer)


            End With

            ' Example: an auto type of ReconOtherDecAdjustment with a selected Withdrawal gives
            ' True; with a selected Deposit it gives False.
            If (nNegativeAdjList.Contains(nAutoAdjustmentType) And nNegativeAdjList.Contains(nSelectedAdjustmentType)) Then
                Return True
            ElseIf (nPositiveAdjList.Contains(nAutoAdjustmentType) And nPositiveAdjList.Contains(nSelectedAdjustmentType)) Then
                Return True
            End If
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#Region " Class Dispose Code "

    ' Track whether Dispose has been called.
    Private disposedValue As Boolean

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Cleanup runs only once, and later calls just set the flag again. The DB connection and
        ' ConnCls are closed and disposed regardless of the disposing argument.
        If Not Me.disposedValue Then
            Me.DB.Connection.Close()
            Me.DB.Connection.Dispose()
            Me.ConnCls.Dispose()
        End If
        Me.disposedValue = True
    End Sub

#End Region

#Region " IDisposable Support "
    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
