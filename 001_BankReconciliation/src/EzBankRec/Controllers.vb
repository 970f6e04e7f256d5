Imports BankReconciliation
Imports System.Data.SqlClient

Namespace Global.TWO.EzBankRec.DataModel.Controllers

    ''' <summary>GP lines of the reconciliation work table (TWO_BankTrxRec_WORK) read over an open SqlConnection.</summary>
    Public NotInheritable Class BankRecTrxsWork
        ''' <summary>The line of the checkbook with this CM record number.</summary>
        Public Shared Function [Get](conn As Connection.Connection, cn As SqlConnection, checkbookID As String, cmRecNum As Decimal) As List(Of TWO_BankTrxRec_WORK)
            Using db As New CompanyDataDataContext(cn)
                Return (From r In db.TWO_BankTrxRec_WORKs Where r.CHEKBKID = checkbookID.Trim And r.CMRECNUM = cmRecNum).ToList
            End Using
        End Function

        ''' <summary>The highest CM record number in the work table (0 when empty).</summary>
        Public Shared Function Max(conn As Connection.Connection, cn As SqlConnection) As Decimal
            Using db As New CompanyDataDataContext(cn)
                Return If(db.TWO_BankTrxRec_WORKs.Max(Function(r) CType(r.CMRECNUM, Decimal?)), 0D)
            End Using
        End Function
    End Class

    ''' <summary>Imported bank lines (TWO_BankTrxImports_WORK).</summary>
    Public NotInheritable Class BankRecTrxImportsWork
        Public Shared Function [Get](conn As Connection.Connection, cn As SqlConnection, seqNumber As Decimal) As List(Of TWO_BankTrxImports_WORK)
            Using db As New CompanyDataDataContext(cn)
                Return (From r In db.TWO_BankTrxImports_WORKs Where r.SEQNUMBR = seqNumber).ToList
            End Using
        End Function
    End Class

    ''' <summary>Link rows (TWO_BankTrxMatching_TEMP) of a reconciliation for a GP line (CM record number).</summary>
    Public NotInheritable Class BankRecTrxMatchingTemp
        Public Shared Function [Get](conn As Connection.Connection, cn As SqlConnection, reconum As Decimal, gpSeqNumber As Decimal) As List(Of TWO_BankTrxMatching_TEMP)
            Using db As New CompanyDataDataContext(cn)
                Return (From l In db.TWO_BankTrxMatching_TEMPs Where l.RECONUM = reconum And l.GPSequenceNumber = gpSeqNumber).ToList
            End Using
        End Function
    End Class

    ''' <summary>The ERP's bank transactions (CM20200).</summary>
    Public NotInheritable Class CMTransactionsWork
        ''' <summary>The highest CM record number (0 when empty).</summary>
        Public Shared Function Max(conn As Connection.Connection, cn As SqlConnection) As Decimal
            Using db As New CompanyDataDataContext(cn)
                Return If(db.CM20200s.Max(Function(r) CType(r.CMRECNUM, Decimal?)), 0D)
            End Using
        End Function
    End Class

End Namespace

Namespace Global.TWO.EzBankRec.Common.HelperClasses

    Public NotInheritable Class TransactionEntry
        ''' <summary>
        ''' The CM record number for a new adjustment: one past the highest in use in CM20200 and
        ''' the work table, and never below the default.
        ''' </summary>
        Public Shared Function DetermineNextAdjustmentCMRecnum(defaultNumber As Integer, cmMax As Decimal, bankMax As Decimal) As Integer
            Return CInt(Math.Max(defaultNumber, Math.Max(cmMax, bankMax) + 1))
        End Function
    End Class

End Namespace
