Imports BankReconciliation

Namespace Global.TWO.EzBankRec.DataModel.EventArgz

    ''' <summary>
    ''' Raised by Linking when a link's GP and bank net totals differ and an adjustment may make
    ''' up the difference. GPTotals and BKTotals are the net totals (deposits less payments).
    ''' </summary>
    Public Class AutoAdjustEventArgs
        Inherits EventArgs
        Public Property CheckbookID As String
        Public Property GPTotals As Decimal
        Public Property BKTotals As Decimal
        Public Property GPListView As ListView
        Public Property BKListView As ListView
        Public Property ReconInfo As Models.Reconciliation
        Public Property AccountFormat As String
    End Class

    ''' <summary>A message for the user's status bar.</summary>
    Public Class MessageAlertEventArg
        Inherits EventArgs
        Public Property Message As String
    End Class

    ''' <summary>An adjustment saved in the work table (CMRecNumber), to be shown in the GP list.</summary>
    Public Class AddAdjustmentEventArgs
        Inherits EventArgs
        Public Property CheckBookID As String
        Public Property IsExisting As Boolean
        Public Property CMRecNumber As Decimal
    End Class

End Namespace
