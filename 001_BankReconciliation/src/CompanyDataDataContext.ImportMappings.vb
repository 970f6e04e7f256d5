' Adds import-mapping queries to the LINQ to SQL data context, working over import header rows and
' import master field rows matched by trimmed import ID and record type. Header lookups tell
' whether an import exists. Master rows supply each field's name and field number.
' getMappingFields joins those numbers to virtual table field names through the header's data path
' name.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Collections.Generic
Imports TWO.Components.DataExtensions

Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

    ''' <summary>
    ''' ReturnTechNames picks the key: physical field names when true, display field names when
    ''' false. ToDictionary throws if two rows share a key.
    ''' </summary>
    Public Function getTemplateFieldMappings(ByVal nImportID As String, ByVal nRecordType As Integer, ByVal ReturnTechNames As Boolean) As Dictionary(Of String, Short)
        If ReturnTechNames Then
            Dim results = From f In TWO_Import_MSTRs Where f.Import_ID = nImportID.Trim And f.RCRDTYPE = nRecordType Order By f.FieldName Select New With {.Field_Physical_Name = f.Field_Physical_Name, .Field_Number = f.Field_Number}
            Return results.ToDictionary(Function(k) k.Field_Physical_Name, Function(k) k.Field_Number)
        Else
            Dim results = From f In TWO_Import_MSTRs Where f.Import_ID = nImportID.Trim And f.RCRDTYPE = nRecordType Order By f.FieldName Select New With {.FieldName = f.FieldName, .Field_Number = f.Field_Number}
            Return results.ToDictionary(Function(k) k.FieldName, Function(k) k.Field_Number)
        End If

    End Function

    Public Function getMappingFields(ByVal nImportID As String, ByVal nRecordType As Integer) As Dictionary(Of String, String)
        Try
            If existsImportID(nImportID, nRecordType) Then
                Dim retValue As New Dictionary(Of String, String)
                ' existsImportID has just found a match, so hdr is expected here. SingleOrDefault
                ' throws if more than one header matches.
                Dim hdr = (From h In TWO_Import_HDRs Where h.Import_ID = nImportID.Trim And h.RCRDTYPE = nRecordType Select h).SingleOrDefault
                If Not existsVirtualTable(hdr.DTAPTHNM) Then Throw New ApplicationException("No Virtual Table found")
                ' Rows with field number 0 are skipped, so they never appear in the mapping.
                Dim results_mstr = From m In TWO_Import_MSTRs Where m.Import_ID = nImportID.Trim And m.RCRDTYPE = nRecordType And m.Field_Number <> 0 Select New With {.FieldName = m.FieldName, .Field_Number = m.Field_Number}
                Dim fieldName As String = String.Empty
                For Each mstrField In results_mstr
                    ' Each field number must match at most one virtual-table field under the
                    ' header's alias. SingleOrDefault throws if two match; a field that matches
                    ' none is left out.
                    fieldName = (From v In TWO_Virtual_Tables_Fields Where v.SEQNUMBR = CInt(mstrField.Field_Number) And v.ALIASNAME = hdr.DTAPTHNM Select v.FIELDNAM).SingleOrDefault
                    ' Keys and values are trimmed. Add throws if two master rows trim to the same
                    ' field name.
                    If fieldName IsNot Nothing Then retValue.Add(mstrField.FieldName.Trim, fieldName.Trim)
                Next
                Return retValue
            Else
                Throw New ApplicationException("No Import ID found")
            End If
        Catch ax As ApplicationException
            Return New Dictionary(Of String, String)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function existsImportIDs(ByVal nRecordType As ddlImportTypes) As Boolean
        ' Take 1 keeps the query to at most one row, so the Count check only tests whether any
        ' header exists.
        Dim results = From i In TWO_Import_HDRs Where i.RCRDTYPE = nRecordType Select i.Import_ID Take 1
        If results.Count > 0 Then Return True
        Return False
    End Function

    Public Function existsImportID(ByVal nImportID As String, ByVal nRecordType As Integer) As Boolean
        Dim results = From i In TWO_Import_HDRs Where i.Import_ID = nImportID.Trim And i.RCRDTYPE = nRecordType Select i.Import_ID
        If results.Count = 0 Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing, not an empty sequence, when no header has this record type. The query is
    ''' deferred until enumerated.
    ''' </summary>
    Public Function getImportIDs(ByVal nRecordID As ddlImportTypes) As System.Collections.Generic.IEnumerable(Of TWO_Import_HDR)
        If existsImportIDs(nRecordID) Then
            Return From i In TWO_Import_HDRs Where i.RCRDTYPE = nRecordID Select i
        End If
        Return Nothing
    End Function

End Class
