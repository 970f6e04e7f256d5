' Extends the LINQ to SQL data context with lookups on the bank transaction import tables, keyed
' by checkbook ID, import ID and sequence number. Each getter calls the matching exists check
' first and only then builds its query, so the database is asked twice, in that order. The exists
' checks send a Take(1) count, so the database can stop at the first match. The getters return
' deferred queries that run when the caller enumerates them, so the context must still be open
' then. When nothing matches, the checkbook-only getter and both import-ID getters throw, while
' the checkbook-and-sequence getter returns an empty sequence.
Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

    ''' <summary>
    ''' Reads the work table, not the history table: the result is the highest SEQNUMBR for the
    ''' checkbook plus one, so a maximum of 7 gives 8, and a checkbook with no work rows gives 1.
    ''' The ID is trimmed and uppercased here, but the history lookups below only trim it.
    ''' </summary>
    Function getNextBankImportsRecSeqnumber(ByVal nCheckbookID As String) As Integer

        Try
            ' This check must come first, because Max over an empty set of a non-nullable Integer
            ' fails in LINQ to SQL instead of returning zero.
            If Me.existsBankTrxImportsWork(nCheckbookID) Then
                Return (From r In TWO_BankTrxImports_WORKs
                    Where r.CHEKBKID = nCheckbookID.Trim.ToUpper
                    Select r.SEQNUMBR).Max + 1
            Else
                Return 1
            End If

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    Public Function existsBankTrxImportsHist(ByVal nCheckbookID As String) As Boolean
        ' Take(1) before Count means the database only has to find one row to answer, not count
        ' every history row for the checkbook.
        If (From b In TWO_BankTrxImports_HISTs
                 Where b.CHEKBKID = nCheckbookID.Trim
                 Select b.CHEKBKID).Take(1).Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function existsBankTrxImportsHist(ByVal nCheckbookID As String, ByVal nSequenceNumber As Integer) As Boolean
        If (From b In TWO_BankTrxImports_HISTs
                    Where b.CHEKBKID = nCheckbookID.Trim _
                 And b.SEQNUMBR = nSequenceNumber
                    Select b.CHEKBKID).Take(1).Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Callers must catch an exception here rather than test for an empty result, because a
    ''' checkbook with no history rows throws.
    ''' </summary>
    Public Function getBankTrxImportsHist(ByVal nCheckbookID As String) As IEnumerable(Of TWO_BankTrxImports_HIST)
        If Me.existsBankTrxImportsHist(nCheckbookID) Then
            Return (From c In TWO_BankTrxImports_HISTs
                    Where c.CHEKBKID = nCheckbookID.Trim
                    Select c)
        Else
            Throw New Exception("There where no records found for the query.  Null exception would insue.")
        End If

    End Function

    Public Function getBankTrxImportsHist(ByVal nCheckbookID As String, ByVal nSequenceNumber As Integer) As IEnumerable(Of TWO_BankTrxImports_HIST)
        If Me.existsBankTrxImportsHist(nCheckbookID, nSequenceNumber) Then
            Return (From b In TWO_BankTrxImports_HISTs _
             Where b.CHEKBKID = nCheckbookID.Trim _
             And b.SEQNUMBR = nSequenceNumber _
             Select b)
        Else
            ' Unlike the checkbook-only overload, a missing checkbook and sequence pair gives an
            ' empty sequence and not an exception.
            Return System.Linq.Enumerable.Empty(Of TWO_BankTrxImports_HIST)()
        End If

    End Function

    Public Function existsBankTrxImportsHistByImportID(ByVal nImportID As String) As Boolean
        If (From b In TWO_BankTrxImports_HISTs
                Where b.Import_ID = nImportID.Trim
                Select b.Import_ID).Take(1).Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function existsBankTrxImportsHistByImportID(ByVal nImportID As String, ByVal nSequenceNumber As Integer) As Boolean
        If (From b In TWO_BankTrxImports_HISTs
                Where b.Import_ID = nImportID.Trim _
                    And b.SEQNUMBR = nSequenceNumber
                    Select b.Import_ID).Take(1).Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Both IDs are trimmed, so this only matches an import that was recorded under that checkbook.
    ''' </summary>
    Public Function existsBankTrxImportsHistByImportID(ByVal nImportID As String, ByVal nCheckbookID As String) As Boolean
        If (From b In TWO_BankTrxImports_HISTs
                Where b.Import_ID = nImportID.Trim _
                    And b.CHEKBKID = nCheckbookID.Trim
                    Select b.Import_ID).Take(1).Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function getBankTrxImportHistByImportID(ByVal nImportID As String) As IEnumerable(Of TWO_BankTrxImports_HIST)
        Try
            ' The ID is trimmed for the check and trimmed again in the query. The
            ' ApplicationException thrown here is caught by the Catch below and passed on to the
            ' caller as the same exception type.
            If Not Me.existsBankTrxImportsHistByImportID(nImportID.Trim) Then
                Throw New ApplicationException("This would result in an empty record set")
            End If
            Return (From r In TWO_BankTrxImports_HISTs
                    Where r.Import_ID = nImportID.Trim
                    Select r)

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    Public Function getBankTrxImportHistByImportID(ByVal nImportID As String, ByVal nSequenceNumber As Integer) As IEnumerable(Of TWO_BankTrxImports_HIST)
        Try
            ' The import ID and the sequence number must both match one history row, or the
            ' ApplicationException reaches the caller.
            If Not Me.existsBankTrxImportsHistByImportID(nImportID.Trim, nSequenceNumber) Then
                Throw New ApplicationException("This would result in an empty record set")
            End If
            Return (From r In TWO_BankTrxImports_HISTs
                    Where r.Import_ID = nImportID.Trim _
                    And r.SEQNUMBR = nSequenceNumber
                    Select r)

        Catch ex As Exception
            Throw ex

        End Try

    End Function

End Class
