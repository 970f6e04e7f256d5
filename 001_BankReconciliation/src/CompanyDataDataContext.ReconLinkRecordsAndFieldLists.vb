Option Strict Off
Option Explicit On

Partial Public Class CompanyDataDataContext
	Inherits Global.System.Data.Linq.DataContext
	
    ''' <summary>
    ''' Reports whether the matching temp table holds any link row for the given recon number.
    ''' Take(1) lets the count stop at the first matching row instead of counting them all.
    ''' </summary>
    Public Function existsReconLinkRecords(ByVal nReconum As Decimal) As Boolean

        Try

            Dim qryMatchingTemp = From l In TWO_BankTrxMatching_TEMPs _
                                     Where l.RECONUM = nReconum _
                                     Select l.LinkID

            If qryMatchingTemp.Take(1).Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function  'existsReconLinkRecords

    ''' <summary>
    ''' Same check as the one-argument overload, narrowed to one bank sequence number within the
    ''' recon.
    ''' </summary>
    Public Function existsReconLinkRecords(ByVal nReconum As Decimal, ByVal nSequenceNumber As Integer) As Boolean

        Try

            Dim qryLink = From l In TWO_BankTrxMatching_TEMPs _
                          Where l.RECONUM = nReconum And l.BankSequenceNumber = nSequenceNumber _
                          Select l.LinkID

            If qryLink.Take(1).Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function  'existsReconLinkRecords

    Public Function getGPLinkRecordsByRecon(ByVal nReconum As Decimal, ByVal nSequenceNumber As Decimal) As IEnumerable(Of TWO_BankTrxMatching_TEMP)

        Try

            ' When nothing matches, this throws instead of returning an empty sequence, so callers
            ' must catch DataException rather than test for an empty result. The sequence number
            ' is a Decimal here and is compared against GPSequenceNumber, not BankSequenceNumber.
            If existsGPLinkRecordsByRecon(nReconum, nSequenceNumber) Then

                Dim qryGP = From l In TWO_BankTrxMatching_TEMPs _
                            Where l.RECONUM = nReconum And l.GPSequenceNumber = nSequenceNumber _
                            Select l 

                ' The query is deferred and runs only when enumerated. Rows changed between the
                ' existence check and enumeration can therefore still produce an empty result.
                Return qryGP

            Else

                Throw (New DataException("Recordset would result in empty recordset"))

            End If

        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function  'getGPLinkRecordsByRecon
    ''' <summary>
    ''' This method will return list of bank transactions contained in the 
    ''' transaction matching temporary table after the recon number and sequence number
    ''' </summary>
    Public Function getBankLinkRecords(ByVal nReconum As Decimal, ByVal nSequenceNumber As Integer) As IEnumerable(Of TWO_BankTrxMatching_TEMP)
        Try

            ' Mirrors getGPLinkRecordsByRecon for the bank side. It filters on BankSequenceNumber
            ' and throws DataException when no row matches.
            If existsBankLinkRecordsByRecon(nReconum, nSequenceNumber) Then

                Dim qryBank = From l In TWO_BankTrxMatching_TEMPs _
                            Where l.RECONUM = nReconum And l.BankSequenceNumber = nSequenceNumber _
                            Select l

                Return qryBank

            Else

                Throw (New DataException("Recordset would result in empty recordset"))

            End If

        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getBankLinkRecords(ByVal nSequenceNumber As Integer) As IEnumerable(Of TWO_BankTrxMatching_TEMP)

        Try

            ' With no recon filter, this returns bank-side link rows for the sequence number
            ' across every recon in the temp table.
            If existsBankLinkRecords(nSequenceNumber) Then

                Dim qryBank = From l In TWO_BankTrxMatching_TEMPs _
                            Where l.BankSequenceNumber = nSequenceNumber _
                            Select l

                Return qryBank

            Else

                Throw (New DataException("Recordset would result in empty recordset"))

            End If

        Catch ex As DataException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function deleteLinkRecords(ByVal nReconum As Integer) As Boolean

        Try

            ' The existence check skips queuing deletes and calling SubmitChanges when the recon
            ' has no rows.
            If existsLinkRecordsForRecon(nReconum) Then

                ' DeleteAllOnSubmit only queues the rows. SubmitChanges then sends the deletes to
                ' the database, and a failure there propagates to the caller.
                TWO_BankTrxMatching_TEMPs.DeleteAllOnSubmit(From r In TWO_BankTrxMatching_TEMPs _
                                                            Where r.RECONUM = nReconum _
                                                            Select r)
                SubmitChanges()

            End If

            ' Returns True both when rows were deleted and when none existed. Failures come back
            ' as exceptions, never as False.
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function  'deleteLinkRecords

    Public Function getGPFieldList(ByVal nImportID As String, ByVal nRecordType As Integer) As List(Of String)

        ' Both the import ID and the stored field names are trimmed. A stored value of "Amount   "
        ' is therefore returned as "Amount", and the list is sorted by the untrimmed names.
        Dim qryFields = From f In TWO_Import_MSTRs _
                        Where f.Import_ID = nImportID.Trim And f.RCRDTYPE = nRecordType _
                        Order By f.FieldName Ascending _
                        Select f.FieldName.Trim

        ' ToList runs the query at once, so the caller gets a fixed snapshot.
        Return qryFields.ToList

    End Function  'getGPFieldList
#Region "Method used in Import Formatter"
    ''' <summary>
    ''' Gets all the field names mapped with the template
    ''' </summary>
    ''' <returns>
    ''' Dictionary. Field name against the physical field name
    ''' </returns>
    Public Function getTemplateGPFieldNames(ByVal nImportID As String, _
                                            ByVal nRecordType As ddlImportTypes) As Dictionary(Of String, String)
        ' The key is the trimmed field name and the value is the trimmed physical name. Two
        ' template rows whose names trim to the same text make ToDictionary throw
        ' ArgumentException. Unlike the link lookups, an empty template gives an empty dictionary,
        ' not an exception.
        Return (From ele In TWO_Import_MSTRs Where ele.Import_ID = nImportID.Trim And ele.RCRDTYPE = nRecordType).Select(Function(k) New With {.FieldName = k.FieldName.Trim, .Field_Physical_Name = k.Field_Physical_Name.Trim}).ToDictionary(Function(k) k.FieldName, Function(k) k.Field_Physical_Name)
    End Function
#End Region 'Method used in Import Formatter
End Class
