Namespace Global.TWO.EzBankRec.DAL

    ''' <summary>
    ''' Data helpers of the bank import on the product's tables (001's LINQ classes).
    ''' </summary>
    Public NotInheritable Class BankReconciliationHelper

        Private Sub New()
        End Sub

        ''' <summary>Deletes every line of the checkbook from the bank import work table (TWO_BankTrxImports_WORK).</summary>
        Public Shared Sub DeleteAllImportWorkTable(ByVal conn As TWO.Connection.Connection, ByVal checkbookID As String)
            Using handler As New BankReconciliation.BankTrxImportsHandler With {.ConnCls = conn, .Action = BankReconciliation.BankTrxImportsHandler.Actions.DeleteRecord}
                handler.DeleteAllRecords(checkbookID)
            End Using
        End Sub

    End Class

End Namespace
