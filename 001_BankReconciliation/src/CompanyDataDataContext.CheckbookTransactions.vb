' Queries checkbook transactions and reconciliation header rows for a trimmed checkbook ID through
' LINQ to SQL on this data context. The exists overloads run an immediate one-row probe, and the
' get methods call one first. The get methods throw DataException when the probe finds nothing;
' otherwise they return a deferred query. That query runs against the database only when the
' caller enumerates it, so this context must still be usable then.
Option Strict Off

Imports System
Imports System.Data
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Reflection
Imports EvtaNex.Logging


Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

#Region "Custom Routines"

    ''' <summary>
    ''' Returns CM20500 rows matching both the trimmed checkbook ID and the given reconciled state,
    ''' once existsActiveReconciliation confirms a match for the same pair.
    ''' </summary>
    Public Function getActiveReconciliation(ByVal nCheckbookID As String, ByVal nRecond As ReconciledState) As IEnumerable(Of CM20500)

        Logger.WriteLine($"Starting - {MethodBase.GetCurrentMethod.Name} Class {MethodBase.GetCurrentMethod.DeclaringType}")
        Try
            If existsActiveReconciliation(nCheckbookID.Trim, nRecond) Then
                ' The query is deferred and is not run here; it reads the database each time the
                ' caller enumerates it.
                Return (From r In CM20500s
                        Where r.CHEKBKID = nCheckbookID.Trim _
                        And r.Recond = nRecond
                        Select r)
            Else
                ' An empty result is reported as a DataException rather than an empty sequence, so
                ' callers must catch it to handle the no-rows case.
                Throw New DataException("Recordset would result in empty recordset")

            End If

        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally

        End Try


    End Function

    ''' <summary>
    ''' Reports whether the checkbook has at least one transaction whose VOIDED is zero; voided rows
    ''' never count.
    ''' </summary>
    Public Function existsCheckbookTransactions(ByVal nCheckBookID As String) As Boolean
        Dim anyX As Boolean
        Try

            ' Take(1) followed by Count runs at once and limits the probe to one row, so the
            ' answer is 0 or 1 and never a full count.
            If (From c In CM20200s Where c.CHEKBKID = nCheckBookID.Trim And c.VOIDED = 0
                Select c.CHEKBKID).Take(1).Count > 0 Then
                anyX = True
            Else
                anyX = False
            End If
            Return anyX

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The Int16 argument selects this overload and is compared with the Recond column; for
    ''' example, passing CShort(1) matches only rows whose Recond is 1.
    ''' </summary>
    Public Function existsCheckbookTransactions(ByVal nCheckBookID As String, ByVal nRecond As Int16) As Boolean
        Dim anyX As Boolean
        Try

            If (From c In CM20200s Where c.CHEKBKID = nCheckBookID.Trim And c.Recond = nRecond And c.VOIDED = 0
                Select c.CHEKBKID).Take(1).Count > 0 Then
                anyX = True
            Else
                anyX = False
            End If
            Return anyX

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The Decimal argument selects this overload instead of the Int16 one and is matched against
    ''' RECONUM.
    ''' </summary>
    Public Function existsCheckbookTransactions(ByVal nCheckBookID As String, ByVal nReconNum As Decimal) As Boolean
        'this version includes check for reconciliation number
        Dim anyX As Boolean
        Try

            If (From c In CM20200s Where c.CHEKBKID = nCheckBookID.Trim And c.RECONUM = nReconNum And c.VOIDED = 0
                Select c.CHEKBKID).Take(1).Count > 0 Then
                anyX = True
            Else
                anyX = False
            End If
            Return anyX

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' All three values and the non-voided condition must hold on the same row for a True result.
    ''' </summary>
    Public Function existsCheckbookTransactions(ByVal nCheckBookID As String, ByVal nCMRecnum As Int32, ByVal nReconciled As Int16) As Boolean
        Dim anyX As Boolean
        Try

            If (From c In CM20200s Where c.CHEKBKID = nCheckBookID.Trim _
                And c.CMRECNUM = nCMRecnum _
                And c.Recond = nReconciled _
                And c.VOIDED = 0
                Select c.CHEKBKID).Take(1).Count > 0 Then
                anyX = True
            Else
                anyX = False
            End If
            Return anyX

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns all non-voided transactions for the checkbook, or throws DataException when none
    ''' exist.
    ''' </summary>
    Public Function getCheckBookTransactions(ByVal nCheckBookID As String) As IEnumerable(Of CM20200)

        Try
            If existsCheckbookTransactions(nCheckBookID.Trim) Then
                Return (From r In CM20200s
                        Where r.CHEKBKID = nCheckBookID.Trim _
                            And r.VOIDED = 0
                        Select r)
            Else
                Throw New DataException("Recordset would result in empty recordset")
            End If

        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function

    Public Function getCheckBookTransactions(ByVal nCheckBookID As String, ByVal nRecond As ReconciledState) As IEnumerable(Of CM20200)

        Try
            ' The guard checks only the checkbook ID and the non-voided condition, and the
            ' reconciled-state filter applies only in the returned query.
            If existsCheckbookTransactions(nCheckBookID.Trim) Then
                Return (From r In CM20200s
                        Where r.CHEKBKID = nCheckBookID.Trim _
                            And r.Recond = nRecond _
                            And r.VOIDED = 0
                        Select r)
            Else
                Throw New DataException("Recordset would result in empty recordset")
            End If

        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function

    Public Function getCheckBookTransactions(ByVal nCheckBookID As String, ByVal nReconNum As Decimal) As IEnumerable(Of CM20200)

        Try
            ' Here too the guard ignores nReconNum, which is applied only in the returned query's
            ' RECONUM filter.
            If existsCheckbookTransactions(nCheckBookID.Trim) Then
                Return (From r In CM20200s
                        Where r.CHEKBKID = nCheckBookID.Trim _
                            And r.RECONUM = nReconNum _
                            And r.VOIDED = 0
                        Select r)
            Else
                Throw New DataException("Recordset would result in empty recordset")
            End If

        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Function

#End Region


End Class
