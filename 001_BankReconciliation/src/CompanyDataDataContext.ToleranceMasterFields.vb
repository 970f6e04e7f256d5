Option Strict Off
Option Explicit On

Imports System
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Reflection
Imports EvtaNex.Logging


Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

    Public Function existsToleranceMasterField(ByVal importid As String, ByVal nTrxType As String, ByVal nRecordType As BankToleranceRecordTypes, ByVal nBankFieldNumber As Integer, ByVal nGPFieldName As String) As Boolean
        ' All five keys must match. The import ID, transaction type and GP field name are trimmed
        ' first, while the record type and bank field number are compared as given.
        Dim ds = From ele In TWO_Tolerance_Fields Where ele.Import_ID = importid.Trim And ele.TRXTYPESTRING = nTrxType.Trim And ele.RCRDTYPE = nRecordType And ele.Bank_Bank_Field_Number = nBankFieldNumber And ele.Bank_GP_Field_Name = nGPFieldName.Trim
        If ds.Take(1).Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function existsToleranceMasterFieldByBankField(ByVal importid As String, ByVal nTrxType As String, ByVal nRecordType As BankToleranceRecordTypes, ByVal nBankFieldNumber As Short) As Boolean
        ' This is the check above without the GP field name. Any GP field mapped to this bank
        ' field number for the import, type and record type makes it True.
        Dim ds = From ele In TWO_Tolerance_Fields Where ele.Import_ID = importid.Trim And ele.TRXTYPESTRING = nTrxType.Trim And ele.RCRDTYPE = nRecordType And ele.Bank_Bank_Field_Number = nBankFieldNumber
        If ds.Take(1).Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function existsToleranceMasterFields(ByVal importid As String, ByVal nTrxType As String, ByVal nRecordType As BankToleranceRecordTypes) As Boolean
        ' Entry is logged with the method and class name before the query runs.
        Logger.WriteLine(String.Format("Starting - {0} Class {1}", MethodBase.GetCurrentMethod().Name, MethodBase.GetCurrentMethod().DeclaringType))
        Dim ds = From ele In TWO_Tolerance_Fields Where ele.Import_ID = importid.Trim And ele.TRXTYPESTRING = nTrxType.Trim And ele.RCRDTYPE = nRecordType
        If ds.Take(1).Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function existsToleranceMasterFieldsNext(ByVal importid As String, ByVal nTrxType As String, ByVal nRecordType As BankToleranceRecordTypes, ByVal sequence As Integer) As Boolean
        ' Every row with a higher SEQNUMBR is counted, not just one, and the Order By does not
        ' change the count. With rows at 16384, 32768 and 49152, sequence 32768 gives True and
        ' 49152 gives False.
        Dim ds = From ele In TWO_Tolerance_Fields Where ele.Import_ID = importid.Trim And ele.TRXTYPESTRING = nTrxType.Trim And ele.RCRDTYPE = nRecordType And ele.SEQNUMBR > sequence Order By ele.SEQNUMBR Select ele.SEQNUMBR
        If ds.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function existsToleranceMasterFieldsPrev(ByVal importid As String, ByVal nTrxType As String, ByVal nRecordType As BankToleranceRecordTypes, ByVal sequence As Integer) As Boolean
        ' This mirrors the Next check for lower numbers. With the same rows, sequence 16384 gives
        ' False and 32768 gives True.
        Dim ds = From ele In TWO_Tolerance_Fields Where ele.Import_ID = importid.Trim And ele.TRXTYPESTRING = nTrxType.Trim And ele.RCRDTYPE = nRecordType And ele.SEQNUMBR < sequence Order By ele.SEQNUMBR Descending Select ele.SEQNUMBR
        If ds.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
