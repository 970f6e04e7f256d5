' Extends the LINQ to SQL data context with lookups over the bank transaction reconciliation work
' table, filtered by the trimmed checkbook ID plus a reconciliation number, CMRECNUM, sequence
' number, transaction type or link ID. Each getter first calls an existence method and throws when
' it returns False, so callers get either an exception or a query that matched rows at check time.
' The returned queries are deferred: they hit the database only when enumerated, so rows can
' change between the check and the read.
Imports System.Data.Linq
Imports System.Data.SqlClient
Imports System.Linq
Imports System.Linq.Expressions

Partial Public Class CompanyDataDataContext

    Inherits System.Data.Linq.DataContext

    ''' <summary>
    ''' Looks up rows by checkbook and RECONUM; with two arguments VB picks this overload over the
    ''' one with an optional parameter.
    ''' </summary>
    Public Function getBankTrxRecords(
                                      ByVal nCheckbookID As String,
                                      ByVal nReconNum As Decimal) As IEnumerable(Of TWO_BankTrxRec_WORK)

        Try
            ' The ID is trimmed before both the check and the filter, so padding from fixed-width
            ' columns or user input does not cause a miss.
            If existsBankTrxRecords(nCheckbookID.Trim, nReconNum) Then

                ' The query is not run here; enumeration later happens outside this Try, so
                ' database errors then reach the caller directly.
                Return From r In TWO_BankTrxRec_WORKs
                       Where r.CHEKBKID = nCheckbookID.Trim And r.RECONUM = nReconNum
                       Select r

            Else
                ' Callers can catch DataException to tell "no rows" apart from other failures for
                ' this overload.
                Throw New DataException("Recordset would result in empty recordset")
            End If
        Catch vDataExecption As DataException
            Throw vDataExecption
        Catch ex As Exception
            Throw ex
        End Try


    End Function
    ''' <summary>
    ''' The _getBankTrxRecords_ function is overloaded.
    ''' </summary>
    ''' <param name="nCheckbookID">
    ''' A string referencing a checkbook ID.<br /> 
    ''' </param>
    ''' <param name="cmRecNum">
    ''' The specific reconciliation batch
    ''' </param>
    ''' <returns>A collection of _TWOBankTrxWork_ objects that meet the provided qualifeications.</returns>
    Public Function getBankTrxRecords(ByVal nCheckbookID As String,
                                      ByVal cmRecNum As Decimal,
                                      ByVal Optional bogus As Boolean = True) As IEnumerable(Of TWO_BankTrxRec_WORK)
        ' Filters on CMRECNUM instead of RECONUM; because a two-argument call binds to the first
        ' overload, this one is reached only when the Boolean is passed explicitly.
        Try
            ' The Boolean is forwarded so a distinct existsBankTrxRecords overload is chosen for
            ' the check.
            If existsBankTrxRecords(nCheckbookID.Trim, cmRecNum, bogus) Then
                Return From r In TWO_BankTrxRec_WORKs
                       Where r.CHEKBKID = nCheckbookID.Trim And r.CMRECNUM = cmRecNum
                       Select r
            Else
                Throw New DataException("Recordset would result in empty recordset")
            End If
        Catch vDataExecption As DataException
            Throw vDataExecption
        Catch ex As Exception

            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Passing True to Obsolete makes every call to this overload a compile error, not just a
    ''' warning.
    ''' </summary>
    <Obsolete("Never search by Seqnumbr again.  Use the CmRecnum instead", True)>
    Public Function getBankTrxRecords(ByVal nCheckbookID As String,
                                      ByVal nSequenceNumber As Integer) As IEnumerable(Of TWO_BankTrxRec_WORK)

        Try
            ' The literal True steers overload resolution to the existsBankTrxRecords overload
            ' taking a third Boolean.
            If existsBankTrxRecords(nCheckbookID.Trim, nSequenceNumber, True) Then

                Return From r In TWO_BankTrxRec_WORKs
                       Where r.CHEKBKID = nCheckbookID.Trim And r.SEQNUMBR = nSequenceNumber
                       Select r

            Else

                Throw New DataException("Recordset would result in empty recordset")

            End If
        Catch vDataExecption As DataException
            Throw vDataExecption
        Catch ex As Exception

            Throw ex
        End Try


    End Function
    ''' <summary>
    ''' Also a compile error to call; it narrows by sequence number and RECONUM together.
    ''' </summary>
    <Obsolete("Never search by Seqnumbr again.  Use the CmRecnum instead", True)>
    Public Function getBankTrxRecords(ByVal nCheckbookID As String,
                                      ByVal nSequenceNumber As Integer,
                                      ByVal nReconum As Decimal) As IEnumerable(Of TWO_BankTrxRec_WORK)
        Try
            ' Only the checkbook and sequence number go to the check, so the RECONUM filter below
            ' can still yield no rows.
            If existsBankTrxRecords(nCheckbookID.Trim, nSequenceNumber) Then
                Return From r In TWO_BankTrxRec_WORKs
                       Where
                           r.CHEKBKID = nCheckbookID.Trim And
                       r.SEQNUMBR = nSequenceNumber And
                       r.RECONUM = nReconum
                       Select r
            Else
                Throw New DataException("Recordset would result in empty recordset")
            End If
        Catch vDataExecption As DataException
            Throw vDataExecption
        Catch ex As Exception
            Throw ex
        End Try


    End Function
    ''' <param name="nCheckbookID">
    ''' The checkbook ID to retrieve records for.
    ''' </param>
    ''' <param name="nReconum">
    ''' the Reconciliation batch number.
    ''' </param>
    ''' <returns>
    ''' An IEnumerable collection with all the records that meet the requirements.
    ''' </returns>
    ''' <exception cref="ApplicationException">This is raised when no records meetig the provided criteria are found.</exception>
    ''' <exception cref="Exception">This exceptions can be raised for any number of unkown reasons.</exception>
    Public Function getBankTrxRecords(ByVal nCheckbookID As String,
                                      ByVal nReconum As Decimal,
                                      ByVal nTrxType As CMTrxType) As IEnumerable(Of TWO_BankTrxRec_WORK)
        ' Adds a transaction type filter to the checkbook and RECONUM lookup.
        Try
            If existsBankTrxRecords(nCheckbookID.Trim, nReconum, nTrxType) Then
                Return From r In TWO_BankTrxRec_WORKs
                       Where
                           r.CHEKBKID = nCheckbookID.Trim And
                      r.RECONUM = nReconum And
                       r.TRXTYPE = nTrxType
                       Select r
            Else
                ' Unlike the other overloads this throws ApplicationException, so a handler
                ' catching only DataException will not see it.
                Throw New ApplicationException("This would result in an empty record set")
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Answers whether any row matches checkbook, RECONUM and link ID without loading the rows.
    ''' </summary>
    Public Function existsBankTrxRecordsByLinkID(ByVal nCheckbookID As String,
                                        ByVal nReconum As Decimal,
                                                 ByVal nLinkID As Int32) As Boolean
        Try


            ' Take(1) before Count limits the result to 0 or 1, so the database can stop at the
            ' first match; only the LinkID column is selected.
            Dim vCount = (From t In Me.TWO_BankTrxRec_WORKs
                                              Where
                        t.CHEKBKID = nCheckbookID.Trim And
                       t.RECONUM = nReconum And
                       t.LinkID = nLinkID
                                              Select t.LinkID Take (1)).Count

            ' A count of 1 means a match; 0 means none.
            Return If(vCount > 0, True, False)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Returns every row sharing one link ID within a checkbook and reconciliation.
    ''' </summary>
    Public Function getBankTrxRecordsByLinkID(ByVal nCheckbookID As String,
                                        ByVal nReconum As Decimal,
                                                 ByVal nLinkID As Int32) As IEnumerable(Of TWO_BankTrxRec_WORK)
        Try
            ' Guards with the link ID existence check above, so an empty match raises
            ' ApplicationException rather than returning an empty sequence.
            If Not existsBankTrxRecordsByLinkID(nCheckbookID.Trim, nReconum, nLinkID) Then
                Throw New ApplicationException("This would result in an empty record set.")
            End If
            ' Uses the same three filters as the existence check, so the rows returned match what
            ' was counted, barring changes before enumeration.
            Return From t In TWO_BankTrxRec_WORKs
                  Where
                   t.CHEKBKID = nCheckbookID.Trim And
                      t.RECONUM = nReconum And
                      t.LinkID = nLinkID
                  Select t

        Catch ex As Exception
            Throw ex
        End Try

    End Function
End Class
