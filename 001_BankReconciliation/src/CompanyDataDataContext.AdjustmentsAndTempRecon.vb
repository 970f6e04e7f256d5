' Wraps LINQ to SQL queries on this data context that look up rows by checkbook ID, reconciliation
' number, record number or sequence number. Each exists method runs a Take(1).Count query, so it
' reads at most one row and reduces the result to a Boolean. Each get method first calls its
' matching exists check with the same arguments. If that check is false, the get method throws, so
' callers must handle an exception rather than an empty sequence. The sequences returned are
' deferred queries that hit the database only when enumerated.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions


Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

#Region "stored proc wrappers"

    ''' <summary>
    ''' Throws DataException when existsCheckbookTransactions reports nothing for the trimmed ID.
    ''' Otherwise it returns rows matching the record number and reconciled flag, with VOIDED = 0.
    ''' </summary>
    Public Function getCheckBookTransactions(ByVal nCheckBookID As String, ByVal nCMRecnum As Integer, ByVal nReconciled As Short) As IEnumerable(Of CM20200)

        Try
            ' The pre-check looks at the checkbook ID alone, so the filtered query can still be
            ' empty: a checkbook whose only rows have VOIDED other than 0 passes this check yet
            ' yields no rows.
            If Not Me.existsCheckbookTransactions(nCheckBookID.Trim) Then
                Dim ex As New DataException("Recordset would result in empty recordset")
                Throw ex
            End If

            ' The ID parameter is trimmed before comparison, while the stored CHEKBKID value is
            ' compared as it is.
            Dim results = From r In Me.CM20200s Where r.CHEKBKID = nCheckBookID.Trim AndAlso r.CMRECNUM = nCMRecnum AndAlso r.Recond = nReconciled AndAlso r.VOIDED = 0 Select r
            Return results
        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    Public Function existsGPReconAdjustments(nCheckbookID As String, nReconum As Decimal) As Boolean
        Try
            ' Take(1) stops after the first match, so count is 0 or 1 however many rows share this
            ' ID and number.
            Dim count As Integer = (From c In Me.CM20501s
                                    Where c.CHEKBKID = nCheckbookID.Trim And c.RECONUM = nReconum
                                    Select c.DSTSQNUM).Take(1).Count
            If count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Same as the two-argument overload but also requires DSTSQNUM to equal nSeqnumber.
    ''' </summary>
    Public Function existsGPReconAdjustments(nCheckbookID As String, nReconum As Decimal, ByVal nSeqnumber As Integer) As Boolean
        Try
            Dim count As Integer = (From c In Me.CM20501s
                                    Where c.CHEKBKID = nCheckbookID.Trim And c.RECONUM = nReconum And c.DSTSQNUM = nSeqnumber
                                    Select c.DSTSQNUM).Take(1).Count
            If count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    Public Function getGPReconAdjustments(nCheckbookID As String, nReconum As Decimal) As IEnumerable(Of CM20501)
        Try
            ' This two-argument check uses the same filter as the query below, so reaching the
            ' query means at least one matching row existed when checked.
            If Not Me.existsGPReconAdjustments(nCheckbookID.Trim, nReconum) Then
                Throw New Exception("This would result in an empty record set.")
            End If

            Dim results = From a In Me.CM20501s
                          Where a.CHEKBKID = nCheckbookID.Trim And a.RECONUM = nReconum

            Return results
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function getGPReconAdjustments(nCheckbookID As String, nReconum As Decimal, nSeqnumber As Integer) As IEnumerable(Of CM20501)
        Try
            ' The three-argument check mirrors the query filter exactly, including the sequence
            ' number.
            If Not Me.existsGPReconAdjustments(nCheckbookID.Trim, nReconum, nSeqnumber) Then
                Throw New Exception("This would result in an empty record set.")
            End If

            Dim results = From a In Me.CM20501s
                          Where a.CHEKBKID = nCheckbookID.Trim And a.RECONUM = nReconum And a.DSTSQNUM = nSeqnumber

            Return results
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Unlike its neighbours, this check has no Try block, so any query error goes straight to the
    ''' caller.
    ''' </summary>
    Public Function existsTempReconRecord(ByVal nCheckbookID As String, ByVal nReconNum As Decimal, ByVal nCMRecnum As Integer) As Boolean

        Dim count As Integer = (From r In Me.CM00002s
                                Where r.CHEKBKID = nCheckbookID.Trim AndAlso _
                                r.RECONUM = nReconNum AndAlso _
                                r.CMRECNUM = nCMRecnum
                                Select r.CMRECNUM).Take(1).Count

        If count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function getTempReconRecord(ByVal nCheckbookID As String, ByVal nReconNum As Decimal, ByVal nCMRecnum As Integer) As IEnumerable(Of CM00002)
        Try
            ' Throws when no row matches all three keys. Otherwise it returns a deferred query
            ' with the same filter.
            If Not Me.existsTempReconRecord(nCheckbookID.Trim, nReconNum, nCMRecnum) Then
                Throw New Exception("This would result in an empty recordset")
            End If

            Dim results = From r In Me.CM00002s
                          Where r.CHEKBKID = nCheckbookID.Trim AndAlso _
                          r.RECONUM = nReconNum AndAlso _
                          r.CMRECNUM = nCMRecnum

            Return results
        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Matches on RECONUM alone, with no checkbook filter, so a row for any checkbook with this
    ''' number makes it return True.
    ''' </summary>
    Public Function existsLinkRecordsForRecon(nReconum As Integer) As Boolean
        Try
            Dim count As Integer = (From l In Me.TWO_BankTrxMatching_TEMPs
                                    Where l.RECONUM = nReconum
                                    Select l.RECONUM).Take(1).Count
            If count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

End Class
