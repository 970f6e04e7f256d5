' Queries the tolerance master and tolerance field tables of a LINQ to SQL data context. Existence
' checks on the master table by transaction type guard the lookups, so callers get Nothing rather
' than an empty result when no master row has that type. Keys are trimmed before comparison, and
' record types are compared by their integer value. Field lookups filter by import ID, transaction
' type and record type, and the single-field lookup narrows further by bank field number and GP
' field name.
Imports EvtaNex.Logging


Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

    ''' <summary>
    ''' Get ToleranceSetupRecordField
    ''' </summary>
    ''' <param name="nImportId"></param>
    ''' <param name="nTrxType"></param>
    ''' <param name="nRecordType"></param>
    ''' <param name="nBankFieldNumber"></param>
    ''' <param name="nGPFieldName"></param>
    ''' <returns></returns>
    Public Function getToleranceSetupRecordField(ByVal nImportId As String, ByVal nTrxType As String, nRecordType As BankToleranceRecordTypes, nBankFieldNumber As Integer, ByVal nGPFieldName As String) As TWO_Tolerance_Field
        Dim result As TWO_Tolerance_Field

        If Me.existsToleranceMasterField(nImportId, nTrxType, nRecordType, nBankFieldNumber, nGPFieldName) Then
            ' SingleOrDefault returns Nothing when no row matches and throws if more than one row
            ' matches all five keys.
            result = (From t In Me.TWO_Tolerance_Fields
                      Where t.Import_ID = nImportId.Trim And t.TRXTYPESTRING = nTrxType.Trim And t.RCRDTYPE = CInt(nRecordType) And
                    t.Bank_Bank_Field_Number = nBankFieldNumber And t.Bank_GP_Field_Name = nGPFieldName.Trim
                      Select t).SingleOrDefault
        Else
            result = Nothing
        End If

        Return result
    End Function

    ''' <summary>
    ''' get Tolerance Setup Record Fields
    ''' </summary>
    ''' <param name="importid"></param>
    ''' <param name="nTrxType"></param>
    ''' <param name="nRecordType"></param>
    ''' <returns></returns>
    Public Function getToleranceSetupRecordFields(ByVal importid As String, ByVal nTrxType As String, nRecordType As BankToleranceRecordTypes) As System.Collections.Generic.IEnumerable(Of TWO_Tolerance_Field)
        Logger.WriteLine(String.Format("Starting - {0} Class {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType))

        Dim result As IEnumerable(Of TWO_Tolerance_Field)
        If Me.existsToleranceSetup(nTrxType) Then
            ' The query is deferred, so it runs against the database each time the caller
            ' enumerates it, and the context must still be alive then. The guard checks only the
            ' transaction type, not the import ID, so an existing type with no matching fields
            ' gives an empty sequence rather than Nothing.
            result = From t In Me.TWO_Tolerance_Fields
                          Where t.Import_ID = importid.Trim And t.TRXTYPESTRING = nTrxType.Trim And t.RCRDTYPE = CInt(nRecordType)
                          Select t
        Else
            result = Nothing
        End If
        Return result
    End Function

    ''' <summary>
    ''' Exists Tolerance Master
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    Public Function existsToleranceMaster(ByVal value As String) As Boolean
        Logger.WriteLine(String.Format("Starting - {0} Class {1}", System.Reflection.MethodBase.GetCurrentMethod().Name, System.Reflection.MethodBase.GetCurrentMethod.DeclaringType))

        ' Take(1) stops the count at one row, so the count is always 0 or 1 and the check never
        ' counts the whole table.
        If (From ele In Me.TWO_Tolerances_MSTRs
            Where ele.TRXTYPESTRING = value.Trim).Take(1).Count <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function existsToleranceSetup(ByVal trxType As String) As Boolean

        ' Makes the same test as existsToleranceMaster, but without logging, and it selects only
        ' the key column.
        If (From t In Me.TWO_Tolerances_MSTRs
            Where t.TRXTYPESTRING = trxType.Trim
            Select t.TRXTYPESTRING).Take(1).Count <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function getToleranceSetupRecord(ByVal value As String) As IEnumerable(Of TWO_Tolerances_MSTR)
        If Me.existsToleranceSetup(value) Then
            ' Deferred like the field query, this can yield several master rows for one
            ' transaction type.
            Return (From t In Me.TWO_Tolerances_MSTRs
                             Where t.TRXTYPESTRING = value.Trim
                             Select t)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Exists Tolernace Field
    ''' </summary>
    ''' <param name="importid"></param>
    ''' <param name="nTrxType"></param>
    ''' <param name="nRecordType"></param>
    ''' <param name="nSequenceNumber"></param>
    ''' <returns></returns>
    Public Function existsToleranceMasterField(ByVal importid As String, ByVal nTrxType As String, nRecordType As BankToleranceRecordTypes, nSequenceNumber As Integer) As Boolean
        ' Matches on sequence number rather than bank field number, and it is true when at least
        ' one row matches all four keys.
        If (From ele In Me.TWO_Tolerance_Fields
            Where ele.Import_ID = importid.Trim And ele.TRXTYPESTRING = nTrxType.Trim And ele.RCRDTYPE = CInt(nRecordType) And ele.SEQNUMBR = nSequenceNumber).Take(1).Count <> 0 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
