Option Strict Off
Option Explicit On

Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Reflection


Partial Public Class CompanyDataDataContext
	Inherits System.Data.Linq.DataContext
	
	''' <summary>
	''' Checkbook and reconciliation lookups on the company data context. Each existence check uses
	''' Take(1).Count to test whether at least one matching row exists. The matching getters call
	''' that check first, then return Nothing for checkbooks or throw DataException for
	''' reconciliations when nothing matches. The getters otherwise return deferred queries, so rows
	''' are read only when the caller enumerates them. getBankTrxRecsThatShouldNotBeInBankRec joins
	''' bank and work tables to list record numbers that should be dropped from a reconciliation
	''' run.
	''' </summary>
	Public Function getBankTrxRecsThatShouldNotBeInBankRec(ByVal nCheckbookID As String,
                                                                ByVal nReconum As Decimal,
                                                                ByVal nReconInfo As Reconciliation
                                                                ) As List(Of Decimal)
        Try
            ' Bank transactions for this checkbook that are already reconciled (Recond = 1) or
            ' voided; like list2, this query runs only when list3 is materialized.
            Dim list1 = From c In Me.CM20200s
                        Where c.CHEKBKID = nCheckbookID.Trim And (c.Recond = 1 Or c.VOIDED <> 0)

            Dim list2 = From r In Me.TWO_BankTrxRec_WORKs
                        Where r.CHEKBKID = nCheckbookID.Trim _
                        And r.RECONUM = nReconum

            ' Record numbers in this reconciliation's work rows that are already reconciled or
            ' voided; ToList runs the join once, so list5 and the union reuse the result.
            Dim list3 = (From cm In list1
                         Join gp In list2
                         On cm.CMRECNUM Equals gp.CMRECNUM
                         Select gp.CMRECNUM).ToList

            Dim list4 = From r In Me.TWO_BankTrxRec_WORKs
                        Where r.CHEKBKID = nCheckbookID _
                            And r.RECONUM = nReconum _
                            And r.TRXDATE > nReconInfo.CutoffDateGP

            ' Work rows dated after the cutoff, excluding those already in list3, so a record
            ' caught by both rules is counted only once.
            Dim list5 = (From t In list4
                         Where Not (From n In list3).Contains(t.CMRECNUM)
                         Select t.CMRECNUM).ToList

            ' Union also drops duplicates, e.g. list5 {9} and list3 {4, 4} give {9, 4}.
            Dim Result = (From n In list5).Union(From n In list3).ToList
            Return Result
        Catch ex As Exception
            Throw ex

        End Try

    End Function

    Public Function existsCheckbookIDs() As Boolean
        ' Take(1) lets the query stop after one row; True means at least one checkbook exists.
        If CM00100s.Select(Of String)(Function(c) c.CHEKBKID).Take(1).Count > 0 Then Return True Else Return False
    End Function
    Public Function existsCheckbookIDs(ByVal nCheckbookID As String) As Boolean
        If CM00100s.Where(Function(c) c.CHEKBKID = nCheckbookID.Trim).Select(Of String)(Function(c) c.CHEKBKID).Take(1).Count > 0 Then Return True Else Return False
    End Function


    Public Function getCheckbookIDs() As IEnumerable(Of CM00100)
        If existsCheckbookIDs() Then
            Return From c In CM00100s
        Else
            ' Callers must test for Nothing, because an empty sequence is never returned.
            Return Nothing
        End If
    End Function

    Public Function getCheckbookIDs(ByVal nCheckbookID As String) As IEnumerable(Of CM00100)
        If existsCheckbookIDs(nCheckbookID) Then
            Return From c In CM00100s Where c.CHEKBKID = nCheckbookID.Trim
        Else
            Return Nothing
        End If
    End Function

    Public Function existsActiveReconciliation(ByVal nCheckBookID As String) As Boolean
        If (From r In CM20500s
            Where r.CHEKBKID = nCheckBookID.Trim).Select(Of String)(Function(r) r.CHEKBKID).Take(1).Count > 0 Then Return True Else Return False
    End Function

    Public Function existsActiveReconciliation(ByVal nCheckBookID As String, ByVal nRecond As ReconciledState) As Boolean
        ' Logs the method and declaring type before querying for a reconciliation in the given
        ' state.
        EvtaNex.Logging.Logger.WriteLine(String.Format("Starting - {0} Class {1}", System.Reflection.MethodInfo.GetCurrentMethod.Name, System.Reflection.MethodInfo.GetCurrentMethod.DeclaringType))
        If (From r In CM20500s
            Where r.CHEKBKID = nCheckBookID.Trim And r.Recond = nRecond).Select(Of String)(Function(r) r.CHEKBKID).Take(1).Count > 0 Then Return True Else Return False
    End Function
    Public Function getActiveReconciliation(ByVal nCheckbookID As String) As IEnumerable(Of CM20500)
        Try
            If existsActiveReconciliation(nCheckbookID.Trim) Then
                Return From r In CM20500s
                       Where r.CHEKBKID = nCheckbookID.Trim
            Else
                ' A missing reconciliation is reported as a DataException, which the catch below
                ' rethrows to the caller.
                Throw New DataException("Recordset would result in empty recordset")
            End If
        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
