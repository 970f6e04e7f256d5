Namespace Global.TWO.EzBankRec.DAL

    ''' <summary>
    ''' Data helpers of the bank import on the product's tables (001's LINQ classes).
    ''' </summary>
    Public NotInheritable Class BankReconciliationHelper

        Private Sub New()
        End Sub

        ''' <summary>Deletes every line of the checkbook from the bank import work table (TWO_BankTrxImports_WORK).</summary>
        Public Shared Sub DeleteAllImportWorkTable(ByVal conn As TWO.Connection.Connection, ByVal checkbookID As String)
            Using db As New BankReconciliation.CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                conn.dbConnect(db)
                If db.existsBankTrxImportsWork(checkbookID) Then
                    db.TWO_BankTrxImports_WORKs.DeleteAllOnSubmit(db.getBankTrxImportsWork(checkbookID))
                    db.SubmitChanges()
                End If
                db.Connection.Close()
            End Using
        End Sub

    End Class

End Namespace
