' Wraps a LINQ to SQL data context over seven mapped tables and adds lookup helpers for email
' message setups and report master rows. Each constructor chooses the connection, and the
' parameterless one reads it from application settings. The get helpers return deferred queries
' that run only when enumerated, so the context must still be alive at that point. The exists
' helpers run a count against the database at once and turn it into a Boolean.
Imports TWO.Common.EnumConstant
Imports TWO.Common

<Global.System.Data.Linq.Mapping.DatabaseAttribute(Name:="FENMENEX")>  _
Friend Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext
	
	''' <summary>
	''' Shared by every instance, so the attribute mapping metadata is built once rather than once
	''' per context.
	''' </summary>
	Private Shared mappingSource As System.Data.Linq.Mapping.MappingSource = New System.Data.Linq.Mapping.AttributeMappingSource
  	
  	Public Sub New()
		' Falls back to the SBM01ConnectionString application setting when no connection is given.
		MyBase.New(My.MySettings.Default.SBM01ConnectionString, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As String)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection)
		MyBase.New(connection, mappingSource)
	End Sub
	
	''' <summary>
	''' The mappingSource parameter shadows the shared field here, so the caller's mapping is used
	''' instead of the attribute one.
	''' </summary>
	Public Sub New(ByVal connection As String, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Public Sub New(ByVal connection As System.Data.IDbConnection, ByVal mappingSource As System.Data.Linq.Mapping.MappingSource)
		MyBase.New(connection, mappingSource)
	End Sub
	
	Friend ReadOnly Property EmailSetupMessages() As System.Data.Linq.Table(Of EmailSetupMessages)
		Get
			' Queries written against this table are translated to SQL and run only when they are
			' enumerated.
			Return Me.GetTable(Of EmailSetupMessages)
		End Get
	End Property
	
	Friend ReadOnly Property TWO_SOP_CrystalBatches() As System.Data.Linq.Table(Of TWO_SOP_CrystalBatch)
		Get
			Return Me.GetTable(Of TWO_SOP_CrystalBatch)
		End Get
	End Property
	
	Friend ReadOnly Property SOP30200s() As System.Data.Linq.Table(Of SOP30200)
		Get
			Return Me.GetTable(Of SOP30200)
		End Get
	End Property
	
	Friend ReadOnly Property SOP10100s() As System.Data.Linq.Table(Of SOP10100)
		Get
			Return Me.GetTable(Of SOP10100)
		End Get
	End Property
	
	Friend ReadOnly Property TWO_CrystalRpt_SETPs() As System.Data.Linq.Table(Of TWO_CrystalRpt_SETP)
		Get
			Return Me.GetTable(Of TWO_CrystalRpt_SETP)
		End Get
	End Property
	
	Friend ReadOnly Property TWO_Email_SETPs() As System.Data.Linq.Table(Of TWO_Email_SETP)
		Get
			Return Me.GetTable(Of TWO_Email_SETP)
		End Get
	End Property
	
	Friend ReadOnly Property TWO_CrystalRpt_MSTRs() As System.Data.Linq.Table(Of TWO_CrystalRpt_MSTR)
		Get
			Return Me.GetTable(Of TWO_CrystalRpt_MSTR)
		End Get
	End Property

  Public Function getMessageSetup(nSetupID As [String]) As IEnumerable(Of EmailSetupMessages)
        ' Nothing is read until the caller enumerates the result, and a missing ID yields an empty
        ' sequence rather than Nothing.
        Return From results In EmailSetupMessages Where results.EmailMessageID = nSetupID Select results
    End Function

  Public Function existsMessageSetup(nSetupID As [String]) As Boolean
        Try
            ' Take(1) lets the database stop at the first match, so iCount is only ever 0 or 1.
            Dim iCount As Integer = (From results In EmailSetupMessages Where results.EmailMessageID = nSetupID).Take(1).Count

            If iCount > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

  Public Function getGenericReport(nReportType As Integer, nControlID As [String], nDictID As Integer) As IEnumerable(Of TWO_CrystalRpt_MSTR)
        ' Trim is applied to the argument only, not to the stored EmailCardID, so " ABC " matches
        ' a row holding "ABC".
        Return From results In TWO_CrystalRpt_MSTRs Where results.EmailCardID = nControlID.Trim And results.[Crystal_Report_Type] = nReportType And results.EmailDictionaryID = nDictID Select results
    End Function

  ''' <summary>
  ''' Adds an exact match on RPRTNAME, with the supplied name trimmed the same way as the card ID.
  ''' </summary>
  Public Function getGenericReport(nReportType As Integer, nControlID As [String], nReportName As [String], nDictID As Integer) As IEnumerable(Of TWO_CrystalRpt_MSTR)
        Return From results In TWO_CrystalRpt_MSTRs Where results.EmailCardID = nControlID.Trim And results.[Crystal_Report_Type] = nReportType And results.RPRTNAME = nReportName.Trim And results.EmailDictionaryID = nDictID Select results
    End Function

  ''' <summary>
  ''' Narrows the four-argument filter further by requiring Default_Report to equal nUseDefault.
  ''' </summary>
  Public Function getGenericReport(nReportType As Integer, nControlID As [String], nReportName As [String], nDictID As Integer, nUseDefault As Integer) As IEnumerable(Of TWO_CrystalRpt_MSTR)
        Return From results In TWO_CrystalRpt_MSTRs Where results.EmailCardID = nControlID.Trim And results.[Crystal_Report_Type] = nReportType And results.RPRTNAME = nReportName.Trim And results.EmailDictionaryID = nDictID And results.Default_Report = nUseDefault Select results
    End Function

  Public Function existsGenericReport(nReportType As Integer, nControlID As [String], nDictID As Integer) As Boolean
        ' Unlike existsMessageSetup, this counts every matching row even though only a zero or
        ' non-zero result matters.
        Dim iCount As Integer = (From results In TWO_CrystalRpt_MSTRs Where results.EmailCardID = nControlID.Trim And results.[Crystal_Report_Type] = nReportType And results.EmailDictionaryID = nDictID Select results).Count

        If iCount > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

  ''' <summary>
  ''' Uses the same filter as the four-argument getGenericReport, so a True here means that query
  ''' returns at least one row.
  ''' </summary>
  Public Function existsGenericReport(nReportType As Integer, nControlID As [String], nReportName As [String], nDictID As Integer) As Boolean
        Dim iCount As Integer = (From results In TWO_CrystalRpt_MSTRs Where results.EmailCardID = nControlID.Trim And results.[Crystal_Report_Type] = nReportType And results.RPRTNAME = nReportName.Trim And results.EmailDictionaryID = nDictID Select results).Count

        If iCount > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

  ''' <summary>
  ''' Mirrors the five-argument getGenericReport, including the Default_Report condition.
  ''' </summary>
  Public Function existsGenericReport(nReportType As Integer, nControlID As [String], nReportName As [String], nDictID As Integer, nUseDefault As Integer) As Boolean
        Dim iCount As Integer = (From results In TWO_CrystalRpt_MSTRs Where results.EmailCardID = nControlID.Trim And results.[Crystal_Report_Type] = nReportType And results.RPRTNAME = nReportName.Trim And results.EmailDictionaryID = nDictID And results.Default_Report = nUseDefault Select results).Count

        If iCount > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
End Class
