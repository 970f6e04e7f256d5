Option Strict Off
Option Explicit On

Imports TWOUtilities50
Imports System.Transactions
Imports TWO.Ecr.Common
Imports EvtaNex.Common
Imports System.IO.IsolatedStorage
Imports System.Xml.Serialization

Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext


#Region "Tables paralleling GP"


#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Returns a deferred query. The existence check runs now, but rows are read only when the
    ''' caller enumerates the result. When the reconciliation has no rows it throws
    ''' ApplicationException, while getLinkRecords throws DataException.
    ''' </summary>
    Public Function getLinkRecordsForRecon(ByVal nReconum As Integer) As IEnumerable(Of TWO_BankTrxMatching_TEMP)
        Try

            ' we can't return empty recordset since we want to avoid creating empty records in the table
            If Not Me.existsLinkRecordsForRecon(nReconum) Then
                Throw New ApplicationException("This would result in an empty recored set")
            End If
            'return records
            Return From l In Me.TWO_BankTrxMatching_TEMPs _
                   Where l.RECONUM = nReconum _
                   Select l

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Take(1).Count stops at the first matching row, so the count is only 0 or 1 and the table is
    ''' not counted in full.
    ''' </summary>
    Public Function existsLinkRecords(ByVal nLinkID As Integer) As Boolean
        Try
            'The existance of records with a certain link number within the table implies an active link
            If (From l In Me.TWO_BankTrxMatching_TEMPs Where l.LinkID = nLinkID Select l.LinkID).Take(1).Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' All four values must match on one row. A row with the same link but another reconciliation
    ''' or sequence gives False.
    ''' </summary>
    Public Function existsLinkRecords(ByVal nLinkID As Integer, ByVal nReconum As Integer, ByVal nGPSeqNumber As Decimal, ByVal nBankSeqNumber As Decimal) As Boolean
        Try
            'The existance of records with a certain link number within the table implies an active link
            If (From l In Me.TWO_BankTrxMatching_TEMPs _
                Where l.LinkID = nLinkID _
                And l.BankSequenceNumber = nBankSeqNumber _
                And l.GPSequenceNumber = nGPSeqNumber _
                And l.RECONUM = nReconum _
                Select l.LinkID).Take(1).Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The check runs now, but the returned query reads rows only when enumerated. A link with no
    ''' rows throws DataException instead of returning an empty sequence.
    ''' </summary>
    Public Function getLinkRecords(ByVal nLinkID As Integer) As IEnumerable(Of TWO_BankTrxMatching_TEMP)
        Try
            ' we should return records only if we have existing links, otherwise we may end up displaying all 
            ' transactions if the query component defaults to all records
            If Me.existsLinkRecords(nLinkID) Then
                'return records
                Return From l In Me.TWO_BankTrxMatching_TEMPs _
                       Where l.LinkID = nLinkID _
                       Select l

            Else
                ' we can't return empty recordset since we want to avoid creating empty records in the table
                Throw New DataException("Recordset would result in empty recordset")
            End If
        Catch dex As DataException
            ' DataException is thrown again as the same object, so callers can catch it separately
            ' from other errors.
            Throw dex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Only the link ID decides whether DataException is thrown. nReconum narrows only the returned
    ''' rows.
    ''' </summary>
    Public Function getLinkRecords(ByVal nLinkID As Integer, ByVal nReconum As Decimal) As IEnumerable(Of TWO_BankTrxMatching_TEMP)
        Try
            ' we should return records only if we have existing links, otherwise we may end up displaying all 
            ' transactions if the query component defaults to all records
            If Me.existsLinkRecords(nLinkID) Then
                'return records
                Return From l In Me.TWO_BankTrxMatching_TEMPs _
                       Where l.LinkID = nLinkID _
                       And l.RECONUM = nReconum _
                       Select l

            Else
                ' we can't return empty recordset since we want to avoid creating empty records in the table
                Throw New DataException("Recordset would result in empty recordset")
            End If
        Catch dex As DataException
            Throw dex
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when any row pairs this GP sequence number with this reconciliation, whatever its link
    ''' ID.
    ''' </summary>
    Public Function existsGPLinkRecordsByRecon(ByVal nReconum As Decimal, ByVal nGPSeqNumber As Decimal) As Boolean
        Try
            'The existance of records with a certain link number within the table implies an active link
            If (From l In Me.TWO_BankTrxMatching_TEMPs _
                Where l.GPSequenceNumber = nGPSeqNumber _
                And l.RECONUM = nReconum _
                Select l.LinkID).Take(1).Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function existsGPLinkRecordsByLinkID(ByVal nLinkID As Decimal, ByVal nGPSeqNumber As Integer) As Boolean
        Try
            'The existance of records with a certain link number within the table implies an active link
            If (From l In Me.TWO_BankTrxMatching_TEMPs _
                Where l.GPSequenceNumber = nGPSeqNumber _
                And l.LinkID = nLinkID _
                Select l.LinkID).Take(1).Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Filters on link, reconciliation and GP sequence number. The bank sequence number is not part
    ''' of the filter.
    ''' </summary>
    Public Function existsBankLinkRecordsByLinkID(ByVal nLinkID As Integer,
                                                  ByVal nReconum As Integer,
                                                  ByVal nGPSeqNumber As Integer) As Boolean
        Try
            'The existance of records with a certain linknumber for a bank record within the table implies an active link
            If (From l In Me.TWO_BankTrxMatching_TEMPs _
                Where l.LinkID = nLinkID _
                And l.GPSequenceNumber = nGPSeqNumber _
                And l.RECONUM = nReconum _
                Select l.LinkID).Take(1).Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when this bank sequence number has a row in this reconciliation, whatever its link ID.
    ''' </summary>
    Public Function existsBankLinkRecordsByRecon(ByVal nReconum As Integer, ByVal nBankSeqNumber As Integer) As Boolean
        Try
            'The existance of records with a certain link number within the table implies an active link
            If (From l In Me.TWO_BankTrxMatching_TEMPs _
                Where l.RECONUM = nReconum _
                And l.BankSequenceNumber = nBankSeqNumber _
                Select l.RECONUM).Take(1).Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' True when this bank sequence number has a row in any reconciliation.
    ''' </summary>
    Public Function existsBankLinkRecords(ByVal nBankSeqNumber As Integer) As Boolean
        Try
            'The existance of records with a certain bank seq number 
            If (From l In Me.TWO_BankTrxMatching_TEMPs _
                Where l.BankSequenceNumber = nBankSeqNumber _
                Select l.RECONUM).Take(1).Count > 0 Then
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
