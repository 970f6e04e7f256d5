' Reports whether bank transaction rows exist for a checkbook and reconciliation number, in a work
' table and in a history table, and returns lazy LINQ queries over those rows. Each get method
' first calls its matching exists method and throws when nothing matches, so a caller never
' receives a query that would be empty at that moment. The existence check and the returned query
' run as separate database queries, and the second one runs only when the result is enumerated.
' Overloads that filter by sequence number are marked obsolete as errors, and the CM record number
' is the filter to use instead.
Imports EvtaNex.EzBankRec.Common

Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext


#Region "Get Methods"

    ''' <summary>
    ''' Take(1) stops the query after one row, so the count is 0 or 1 and any matching row yields
    ''' True. Only the checkbook ID parameter is trimmed before the comparison, and a Nothing ID
    ''' throws NullReferenceException from Trim.
    ''' </summary>
    Public Function existsBankTrxRecordsByReconnum(nCheckbookID As String, nRecon As Decimal) As Boolean
        Dim checkbookCount As Integer

        checkbookCount = (From t In Me.TWO_BankTrxRec_WORKs
                          Where t.CHEKBKID = nCheckbookID.Trim And t.RECONUM = nRecon
                          Select t.RECONUM).Take(1).Count

        If checkbookCount > 0 Then
            existsBankTrxRecordsByReconnum = True
        Else
            existsBankTrxRecordsByReconnum = False
        End If
    End Function
    ''' <summary>
    ''' Returns a deferred query whose rows are fetched only when it is enumerated, so rows that
    ''' change after the existence check can still leave it empty.
    ''' </summary>
    Public Function getBankTrxRecordsByRecon(nCheckbookID As String, nReconum As Decimal) As IEnumerable(Of TWO_BankTrxRec_WORK)
        Try
            If existsBankTrxRecordsByReconnum(nCheckbookID.Trim, nReconum) Then

                Return From r In Me.TWO_BankTrxRec_WORKs
                       Where r.CHEKBKID = nCheckbookID.Trim And r.RECONUM = nReconum
                       Select r

            Else
                ' When nothing matches, the caller gets a DataException here instead of an empty
                ' sequence.
                Throw New DataException("Recordset would result in empty recordset")
            End If
        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Uses the same one-row existence test as the work-table check, but runs it against the
    ''' history table with an Integer reconciliation number.
    ''' </summary>
    Public Function existsBankTrxRecordsHist(ByVal nCheckbookID As String, _
                                            ByVal nRecnum As Integer) As Boolean
        Dim checkbookCount As Integer

        checkbookCount = (From r In Me.TWO_BankTrxRec_HISTs
                          Where r.CHEKBKID = nCheckbookID.Trim And
                                r.RECONUM = nRecnum
                          Select r.SEQNUMBR).Take(1).Count

        If checkbookCount > 0 Then
            existsBankTrxRecordsHist = True
        Else
            existsBankTrxRecordsHist = False
        End If
    End Function

    ''' <summary>
    ''' Because the second argument is True, calling this overload from code that is not itself
    ''' obsolete is a compile error.
    ''' </summary>
    <Obsolete("Never search by Seqnumbr again.  Use the CmRecnum instead", True)>
    Public Function existsBankTrxRecordsHist(ByVal nCheckbookID As String, _
                                           ByVal nRecnum As Integer,
                                           ByVal nSequenceNumber As Integer) As Boolean
        Dim checkbookCount As Integer

        checkbookCount = (From r In Me.TWO_BankTrxRec_HISTs
                          Where r.CHEKBKID = nCheckbookID.Trim And
                                r.RECONUM = nRecnum And
                                r.SEQNUMBR = nSequenceNumber
                          Select r.SEQNUMBR).Take(1).Count

        If checkbookCount > 0 Then
            existsBankTrxRecordsHist = True
        Else
            existsBankTrxRecordsHist = False
        End If
    End Function

    ''' <summary>
    ''' The optional bogus parameter is never read. Without it, this overload would have the same
    ''' three Integer-compatible parameters as the obsolete one and would be a duplicate signature.
    ''' Callers must pass the fourth argument explicitly, because a three-argument call prefers the
    ''' overload with no defaulted optionals and hits the obsolete error.
    ''' </summary>
    Public Function existsBankTrxRecordsHist(ByVal nCheckbookID As String, _
                                           ByVal nRecnum As Integer,
                                           ByVal nCMRecordNumber As Integer,
                                           Optional bogus As Boolean = True) As Boolean
        Dim checkbookCount As Integer

        checkbookCount = (From r In Me.TWO_BankTrxRec_HISTs
                          Where r.CHEKBKID = nCheckbookID.Trim And
                                r.RECONUM = nRecnum And
                                r.CMRECNUM = nCMRecordNumber
                          Select r.SEQNUMBR).Take(1).Count

        If checkbookCount > 0 Then
            existsBankTrxRecordsHist = True
        Else
            existsBankTrxRecordsHist = False
        End If
    End Function

    ''' <summary>
    ''' Checks with the two-argument history overload, then returns a deferred query with the same
    ''' filter. An empty match throws a plain Exception, unlike the DataException thrown by the
    ''' work-table getter.
    ''' </summary>
    Public Function getBankTrxRecordsHist(ByVal nCheckbookID As String, _
                                     ByVal nRecnum As Integer) As IEnumerable(Of TWO_BankTrxRec_HIST)
        Try
            If Not existsBankTrxRecordsHist(nCheckbookID.Trim, nRecnum) Then
                Throw New Exception("This would result in an empty record set.")
            End If

            Return From r In Me.TWO_BankTrxRec_HISTs
                   Where r.CHEKBKID = nCheckbookID.Trim And
                         r.RECONUM = nRecnum
                   Select r

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Only other obsolete code can call this overload. It pairs with the obsolete sequence-number
    ''' existence check, so the check and the query use the same three-part filter.
    ''' </summary>
    <Obsolete("Never search by Seqnumbr again.  Use the CmRecnum instead", True)>
    Public Function getBankTrxRecordsHist(ByVal nCheckbookID As String, _
                                     ByVal nRecnum As Integer, _
                                     ByVal nSequenceNumber As Integer) As IEnumerable(Of TWO_BankTrxRec_HIST)
        Try
            If Not existsBankTrxRecordsHist(nCheckbookID.Trim, nRecnum, nSequenceNumber) Then
                Throw New Exception("This would result in an empty record set.")
            End If

            Return From r In Me.TWO_BankTrxRec_HISTs
                   Where r.CHEKBKID = nCheckbookID.Trim And
                         r.RECONUM = nRecnum And
                         r.SEQNUMBR = nSequenceNumber
                   Select r

        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region


End Class
