Imports System.Reflection
Imports EvtaNex.Logging

Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

#Region "Class Specific Insert/Update/Delete/Select Methods"
    '==================================================================================================
    '==================================================================================================
    Public Function existsBankTrxRecords(ByVal nCheckbookID As String) As Boolean

        Try
            ' Take(1).Count() can only be 0 or 1, so the query stops at the first work row for the
            ' checkbook. Only the argument is trimmed before the comparison.
            Dim nRecordCount = (From t In Me.TWO_BankTrxRec_WORKs _
                                    Where t.CHEKBKID = nCheckbookID.Trim() _
                                    Select t.CMRECNUM).Take(1).Count()

            If nRecordCount > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '==================================================================================================
    '==================================================================================================
    ' Concurrency CheckBook ID and RECONUM.  
    Public Function existsBankTrxRecords(ByVal nCheckbookID As String, ByVal nReconum As Decimal) As Boolean

        Try
            ' The match uses only the checkbook and the reconciliation number. Any work row of
            ' that reconciliation counts, whatever its CMRECNUM.
            Dim nRecordCount = (From t In Me.TWO_BankTrxRec_WORKs _
                                    Where t.CHEKBKID = nCheckbookID.Trim() And t.RECONUM = nReconum _
                                    Select t.CMRECNUM).Take(1).Count()

            If nRecordCount > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '==================================================================================================
    '==================================================================================================
    ' Concurrency CheckBook ID and CMRECNUM.  
    Public Function existsBankTrxRecords(ByVal nCheckbookID As String, ByVal cmRecnumber As Decimal, Optional ByVal bogus As Boolean = True) As Boolean

        Try
            ' A two-argument call such as existsBankTrxRecords(id, 5D) binds to the RECONUM
            ' overload above, because Visual Basic prefers a candidate that needs no optional
            ' defaults. The bogus argument must be passed to reach this CMRECNUM search.
            Dim nRecordCount = (From t In Me.TWO_BankTrxRec_WORKs _
                                    Where t.CHEKBKID = nCheckbookID.Trim() And t.CMRECNUM = cmRecnumber _
                                    Select t.CMRECNUM).Take(1).Count()

            If nRecordCount > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '==================================================================================================
    '==================================================================================================
    ' Concurrency CheckBook ID and SEQNUMBR.  
    <Obsolete("Never search by Seqnumbr again.  Use the CmRecnum instead", True)>
    Public Function existsBankTrxRecords(ByVal nCheckbookID As String, ByVal nSequenceNum As Integer) As Boolean

        Try
            ' Obsolete with error set to True makes every call to this overload a compile error. A
            ' two-argument call with an Integer second value picks this exact-type overload over
            ' the Decimal one.
            Dim nRecordCount = (From t In Me.TWO_BankTrxRec_WORKs _
                                    Where t.CHEKBKID = nCheckbookID.Trim() And t.SEQNUMBR = nSequenceNum _
                                    Select t.SEQNUMBR).Take(1).Count()

            If nRecordCount > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '==================================================================================================
    '==================================================================================================
    ' Concurrency CheckBook ID, SEQNUMBR and RECONUM.  
    <Obsolete("Never search by Seqnumbr again.  Use the CmRecnum instead", True)>
    Public Function existsBankTrxRecords(ByVal nCheckbookID As String, ByVal nSequenceNum As Integer, ByVal nReconum As Decimal) As Boolean

        Try
            ' This overload is also a compile-time error to call. A three-argument call with
            ' String, Integer and Decimal resolves here, not to the overload below, which is
            ' chosen only when its optional bogus argument is passed.
            Dim nRecordCount = (From t In Me.TWO_BankTrxRec_WORKs _
                                    Where t.CHEKBKID = nCheckbookID.Trim() And t.SEQNUMBR = nSequenceNum And t.RECONUM = nReconum _
                                    Select t.SEQNUMBR).Take(1).Count()

            If nRecordCount > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '==================================================================================================
    '==================================================================================================
    ' Concurrency CheckBook ID and RECONUM.  CMRECNUM is the new model.  SEQNUM is being removed when no longer used by the constructs.  
    ' SEQNUM can still be supported in this library, but going forward the CM library will not use Seqnumbr.  Overtime all uses will be removed.
    Public Function existsBankTrxRecords(ByVal nCheckbookID As String, ByVal nCMRecordNumber As Integer, ByVal nReconum As Decimal, Optional ByVal bogus As Boolean = True) As Boolean

        Try
            ' Despite the parameter name, the value is compared with SEQNUMBR, together with the
            ' checkbook and RECONUM; CMRECNUM is not used.
            Dim nRecordCount = (From t In Me.TWO_BankTrxRec_WORKs _
                                    Where t.CHEKBKID = nCheckbookID.Trim() And t.SEQNUMBR = nCMRecordNumber And t.RECONUM = nReconum _
                                    Select t.SEQNUMBR).Take(1).Count()

            If nRecordCount > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '==================================================================================================
    ' True when the record's link is broken: no TWO_BankTrxMatching_TEMP row of its reconciliation
    ' carries its LinkID (CheckLinkRecords resets such records).
    '==================================================================================================
    Public Function existsBankTrxRecords(ByVal nRecord As TWO_BankTrxRec_WORK) As Boolean
        ' The checkbook is not part of the match. Because the count is tested against 0, a single
        ' matching temp row is enough to return False.
        Return (From l In Me.TWO_BankTrxMatching_TEMPs
                Where l.RECONUM = nRecord.RECONUM And l.LinkID = nRecord.LinkID
                Select l.LinkID).Take(1).Count() = 0
    End Function
    '==================================================================================================
    ' A concurrency check with the record number, CheckbookId and the TrxType.
    '==================================================================================================
    Public Function existsBankTrxRecords(ByVal nCheckbookID As String, ByVal nReconum As Decimal, ByVal nTrxType As CMTrxType) As Boolean

        Try
            ' The transaction type is added to the checkbook and RECONUM match. A reconciliation
            ' that holds only other transaction types returns False.
            Dim nRecordCount = (From r In Me.TWO_BankTrxRec_WORKs _
                                    Where r.CHEKBKID = nCheckbookID.Trim() And r.RECONUM = nReconum And r.TRXTYPE = nTrxType _
                                    Select r.SEQNUMBR).Take(1).Count()

            If nRecordCount > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '==================================================================================================
    '==================================================================================================
    '==================================================================================================
    '==================================================================================================

    Public Function getBankTrxRecords(ByVal nCheckbookID As String) As IEnumerable(Of TWO_BankTrxRec_WORK)
        ' The method name and declaring type are logged on entry, before the existence check, so
        ' the call is logged even when it then throws.
        Logger.WriteLine(String.Format("Starting - {0} Class {1}", MethodBase.GetCurrentMethod().Name, MethodBase.GetCurrentMethod().DeclaringType))
        Try
            ' A checkbook with no work rows is reported as a DataException rather than an empty
            ' sequence, so callers must catch it instead of testing for no rows.
            If Not existsBankTrxRecords(nCheckbookID.Trim()) Then
                Throw New DataException("Recordset would result in empty recordset")
            End If

            ' The query is deferred and runs only when it is enumerated, on this DataContext. Rows
            ' removed after the check above change what it yields, so an empty result is still
            ' possible at that point.
            Return From r In Me.TWO_BankTrxRec_WORKs _
                        Where r.CHEKBKID = nCheckbookID.Trim() _
                        Select r

        Catch ex As DataException
            ' DataException is caught before the general handler, but both handlers rethrow, so
            ' callers see the same exception either way.
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region

End Class
