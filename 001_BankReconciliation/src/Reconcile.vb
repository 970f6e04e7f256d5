Imports BankReconciliation

Namespace Global.TWO.EzBankRec.BAL

    ''' <summary>
    ''' Posts a checked (balanced) reconciliation into the ERP through ReconcileWindow's own posting
    ''' steps: the totals onto the CM20500 header, the cleared transactions marked cleared in CM20200,
    ''' the adjustments into CM20501 (with the reserved note index), the cleared work rows and
    ''' imports into history. Then it closes the reconciliation: CM20500 and its cleared CM20200
    ''' rows reconciled, the checkbook's last reconciled date and balance in CM00100, and the
    ''' reconciliation's left-over link and work rows removed.
    ''' </summary>
    Public Class Reconcile
        Implements IDisposable

        Private ReadOnly _window As New ReconcileWindow
        Private ReadOnly _connection As TWO.Connection.Connection
        Private ReadOnly _checkbookID As String
        Private ReadOnly _reconciliation As DataModel.Models.Reconciliation
        Private ReadOnly _debug As Boolean

        Public Sub New(ByVal connection As TWO.Connection.Connection, ByVal checkbookID As String, ByVal reconciliation As DataModel.Models.Reconciliation, ByVal debug As Boolean)
            _connection = connection
            _checkbookID = checkbookID.Trim()
            _reconciliation = reconciliation
            _debug = debug
            _window.ConnCls = connection
            _window.DB = New CompanyDataDataContext(String.Empty)
        End Sub

        Public Sub Process()
            Log("Posting reconciliation {0} of checkbook {1}", _reconciliation.ReconNumber, _checkbookID)
            _window.UpdateGPReconcilationRecord(_checkbookID, _window.getGPTotals(_checkbookID))
            ' PostToGPTables reports each transaction it marks; nobody watches this dialog.
            Using messages As New ProgressForm.ProgressDialog
                _window.PostToGPTables(_checkbookID, messages)
            End Using
            _window.PostToHistTables(_checkbookID)
            CloseReconciliation()
            Logging.Logger.WriteLine("Reconciliation {0} of checkbook {1} posted", _reconciliation.ReconNumber, _checkbookID)
            DataModel.Models.ReconciliationHandler.RemoveRelatedData(CType(_connection.Clone(), TWO.Connection.Connection), _checkbookID)
        End Sub

        Private Sub CloseReconciliation()
            Dim db = _window.DB
            _connection.CheckConnection(db)
            Dim header = db.getActiveReconciliation(_checkbookID, ReconciledState.Unposted).Single()
            header.Recond = CShort(ReconciledState.Reconciled)
            For Each trx In From t In db.CM20200s Where t.CHEKBKID = _checkbookID And t.RECONUM = header.RECONUM And t.ClrdAmt <> 0
                trx.Recond = CByte(ReconciledState.Reconciled)
            Next
            For Each checkbook In db.getCheckbookIDs(_checkbookID)
                checkbook.Last_Reconciled_Date = header.StmntDate
                checkbook.Last_Reconciled_Balance = header.StmntBal
            Next
            db.SubmitChanges()
        End Sub

        Private Sub Log(ByVal format As String, ByVal ParamArray args() As Object)
            If _debug Then Logging.Logger.WriteLine(format, args)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _window.DB.Dispose()
            _connection.Dispose()
        End Sub
    End Class

End Namespace

Namespace Global.TWO.EzBankRec.DataModel.Models

    Public Class ReconciliationHandler

        ''' <summary>
        ''' Removes what the checkbook's reconciled reconciliations leave behind: their link rows
        ''' (TWO_BankTrxMatching_TEMP) and their uncleared work rows, which the next
        ''' reconciliation reads anew from CM20200.
        ''' </summary>
        Public Shared Sub RemoveRelatedData(ByVal connection As TWO.Connection.Connection, ByVal checkBookID As String)
            Dim window As New ReconcileWindow With {.ConnCls = connection, .DB = New CompanyDataDataContext(String.Empty)}
            Using connection
                Using window.DB
                    connection.CheckConnection(window.DB)
                    If Not window.DB.existsActiveReconciliation(checkBookID.Trim(), ReconciledState.Reconciled) Then Return
                    For Each reconum In window.DB.getActiveReconciliation(checkBookID.Trim(), ReconciledState.Reconciled).Select(Function(r) r.RECONUM).ToList()
                        Dim info As New ReconInfo With {.CheckbookID = checkBookID.Trim(), .Reconum = reconum}
                        window.ClearLinkRecords(info)
                        window.DeleteGPOutstandingRecords(info)
                    Next
                End Using
            End Using
        End Sub
    End Class

End Namespace
