Option Strict Off
Option Explicit On

Imports System
Imports System.Collections.Generic
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions


Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

    ''' <summary>
    ''' Returns the data path name (DTAPTHNM) of the import header that matches both the import ID
    ''' and the record type. The existence check runs first, so an unknown pair raises an
    ''' ApplicationException instead of returning Nothing. SingleOrDefault throws if more than one
    ''' header matches.
    ''' </summary>
    Public Function getImportIDVirtualTable(ByVal nImportID As String, ByVal nRecordType As Integer) As String
        Try
            If (Me.existsImportID(nImportID, nRecordType)) Then

                Dim aTableName As String = (From t In Me.TWO_Import_HDRs
                                      Where t.Import_ID = nImportID And t.RCRDTYPE = nRecordType
                                      Select t.DTAPTHNM).SingleOrDefault

                Return aTableName
            Else
                Throw New ApplicationException("Import ID could not be found in Import Master Setup")
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function getImportIDVirtualFields(ByVal nImportID As String, ByVal nRecordType As Integer) As List(Of String)
        Try


            ' An unknown import ID throws out of getImportIDVirtualTable, and the catch below
            ' rethrows it. A known import whose path names no virtual table instead gets an empty
            ' list from getVirtualTableFieldList.
            Return Me.getVirtualTableFieldList(Me.getImportIDVirtualTable(nImportID, nRecordType))

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getImportIDVirtualFieldsDic(ByVal nImportID As String, ByVal nRecordType As Integer) As Dictionary(Of String, Integer)
        Try
            If (Me.existsImportID(nImportID, nRecordType)) Then

                ' The import ID is trimmed here before it is compared.
                Dim aImportHDR = (From h In Me.TWO_Import_HDRs
                                  Where h.Import_ID = nImportID.Trim And h.RCRDTYPE = nRecordType
                                  Select h).SingleOrDefault

                ' The header's path name is trimmed before it is looked up among the virtual
                ' tables, so trailing padding in DTAPTHNM does not hide a match.
                If (Me.existsVirtualTable(aImportHDR.DTAPTHNM.Trim)) Then
                    ' Each trimmed field name is mapped to its sequence number. If two fields trim
                    ' to the same name, ToDictionary throws an ArgumentException. The
                    ' ApplicationException catch does not take that, so it propagates to the
                    ' caller.
                    Dim aFieldDic = (From v In Me.TWO_Virtual_Tables_Fields
                                    Where v.ALIASNAME = aImportHDR.DTAPTHNM.Trim
                                    Select New With {.FIELDNAME = v.FIELDNAM.Trim, .SEQNUMBR = v.SEQNUMBR}).ToDictionary(Function(k) k.FIELDNAME, Function(k) k.SEQNUMBR)

                    Return aFieldDic
                Else
                    Throw New ApplicationException("No Virutal table fields found")
                End If


            Else
                Throw New ApplicationException("No Import Id found")
            End If
        Catch ex As ApplicationException
            ' Both not-found cases end here, so the caller gets an empty dictionary rather than an
            ' exception. For example, an unknown import ID gives a dictionary with a count of 0.
            Return New Dictionary(Of String, Integer)

        Catch ex As Exception
            Throw ex

        End Try

    End Function

    Public Function getVirtualTableFieldList(ByVal nTableName As String) As List(Of String)
        Try
            If Me.existsVirtualTable(nTableName) Then

                ' The names come back ordered by SEQNUMBR, so a field's position in the list
                ' follows its sequence number rather than its row order.
                Dim aFieldList = (From t In Me.TWO_Virtual_Tables_Fields
                             Where t.ALIASNAME = nTableName.Trim
                                  Order By t.SEQNUMBR
                             Select t.FIELDNAM).ToList

                Return aFieldList
            Else
                Throw New ApplicationException("No virtual table exists for this tablename " & nTableName.Trim)
            End If

        Catch ex As ApplicationException
            ' A missing virtual table becomes an empty list here. Any other failure is rethrown by
            ' the next catch.
            Return New List(Of String)
        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Function existsVirtualTableFields(ByVal nTableName As String) As Boolean

        ' Distinct over the alias collapses all of a table's fields into one value, so the count
        ' is only ever 0 or 1, however many fields exist.
        Dim aRecCount = (From t In Me.TWO_Virtual_Tables_Fields
                         Where t.ALIASNAME = nTableName.Trim
                         Select t.ALIASNAME).Distinct.Count

        If (aRecCount > 0) Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function existsVirtualTable(ByVal nTableName As String) As Boolean

        ' SingleOrDefault throws if two master rows share the trimmed alias.
        Dim aAliasName = (From v In Me.TWO_Virtual_Tables_MSTRs
                          Where v.ALIASNAME = nTableName.Trim
                          Select v.ALIASNAME).SingleOrDefault
        ' Count here counts the characters of the returned alias string. Any non-empty alias
        ' therefore reads as found, and a missing row gives Nothing and so 0.
        Dim aRecCount = If(aAliasName Is Nothing, 0, aAliasName.Count)

        If (aRecCount > 0) Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Function existsGLIndexRecord(ByVal nAccountNumberStr As String) As Boolean
        Try


            ' Take(1) before Count caps the result at 0 or 1, so matching stops at the first row
            ' with that account string.
            Dim aGL00105 = (From a In Me.GL00105s
                            Where a.ACTNUMST = nAccountNumberStr.Trim
                            Select a.ACTNUMST
                        ).Take(1).Count

            If aGL00105 > 0 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Function getGLIndexRecord(ByVal nAccountNubmerStr As String) As IEnumerable(Of GL00105)

        Try
            If Not Me.existsGLIndexRecord(nAccountNubmerStr.Trim) Then
                Throw New Exception("This would result in an empty data set")
            End If

            ' The query is returned unexecuted. It runs against this context each time the caller
            ' enumerates it, so the existence check above holds only at the time of the call.
            Dim aGLRecordset = From a In Me.GL00105s
                               Where a.ACTNUMST = nAccountNubmerStr.Trim
                               Select a

            Return aGLRecordset
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Function getAccountNumberIndex(ByVal nAccountNumberStr As String) As Integer

        Try
            If Not Me.existsGLIndexRecord(nAccountNumberStr.Trim) Then
                Throw New Exception("This would result in an empty data set")
            End If

            ' SingleOrDefault throws if the account string matches more than one GL00105 row.
            Dim aAccountIndex = (From a In Me.GL00105s
                                  Where a.ACTNUMST = nAccountNumberStr.Trim
                                 Select a.ACTINDX).SingleOrDefault

            Return aAccountIndex

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    Public Function existsAccountIndex(ByVal nAccountIndex As Integer) As Boolean
        Try


            ' Works like existsGLIndexRecord, but matches on the account index and returns 0 or 1
            ' through Take(1).
            Dim aGL00105 = (From g In Me.GL00105s
                            Where g.ACTINDX = nAccountIndex
                            Select g.ACTNUMST
                      ).Take(1).Count

            If aGL00105 > 0 Then
                Return True
            End If

            Return False

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function getAccountNumber(ByVal nAccountIndex As Integer) As String

        Try
            If Not Me.existsAccountIndex(nAccountIndex) Then
                Throw New ApplicationException("This would result in an empty record set")
            End If

            ' The stored account string is trimmed before it is returned. An index that the check
            ' above did not find has already raised an ApplicationException at this point.
            Dim aAccountNumber = (From g In Me.GL00105s
                                  Where g.ACTINDX = nAccountIndex
                                  Select g.ACTNUMST.Trim).SingleOrDefault

            Return aAccountNumber

        Catch ex As Exception
            Throw ex
        End Try

    End Function
End Class
