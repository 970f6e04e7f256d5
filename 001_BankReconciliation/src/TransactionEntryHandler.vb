''' <summary>
''' Extends BankTrxRecWorkHandler with a lookup of the next adjustment sequence number, worked out
''' from the current maxima of two work tables.
''' </summary>
Friend Class TransactionEntryHandler
    Inherits BankTrxRecWorkHandler
    Private _db As CompanyDataDataContext
    Public Property CompanyDataContext() As CompanyDataDataContext
        Get
            Return _db
        End Get
        Set(ByVal value As CompanyDataDataContext)
            _db = value
        End Set
    End Property
    ''' <summary>
    ''' Starts from a default of 500 and lets DetermineNextAdjustmentCMRecnum choose the result from
    ''' that default and the two maxima; any failure is rethrown to the caller.
    ''' </summary>
    Public Function getNextSequencNumber(ByVal nCheckbookID As String, ByVal nRecNum As Decimal) As Integer
        Try
            Try
                Dim nDefault As Integer = 500
                Dim NextSeqNumber As Integer = nDefault
                Dim metaDB As TWO.Connection.Connection = ConnCls.Clone
                ' The clone is set up for ezBankRec with the trusted user before the SQL
                ' connection is built from it; the CM maximum is read with the original ConnCls
                ' and the bank maximum with this clone, both over the same connection.
                metaDB.Init("ezBankRec") : metaDB.TrustedUserID()

                Using sqlconn As SqlClient.SqlConnection = EvtaNex.Sql.SqlHelper.CreateSqlConnection(metaDB, True)
                    Dim CM_SEQNUMBR_Max As Decimal = EzBankRec.DataModel.Controllers.CMTransactionsWork.Max(ConnCls, sqlconn)
                    Dim Bank_SEQNUMBR_Max As Decimal = EzBankRec.DataModel.Controllers.BankRecTrxsWork.Max(metaDB, sqlconn)
                    NextSeqNumber = EzBankRec.Common.HelperClasses.TransactionEntry.DetermineNextAdjustmentCMRecnum(nDefault, CM_SEQNUMBR_Max, Bank_SEQNUMBR_Max)
                End Using
                Return NextSeqNumber
            Catch ex As Exception
                Throw ex
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    
    ''' <summary>
    ''' Stores the given connection in the inherited ConnCls, which getNextSequencNumber clones.
    ''' </summary>
    Public Sub New(ByVal nConnClass As TWO.Connection.Connection)
        ConnCls = nConnClass
    End Sub

End Class
