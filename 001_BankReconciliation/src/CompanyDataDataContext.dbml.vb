' Adds lookup helpers for bank reconciliation to a LINQ to SQL data context. Each exists method
' runs a Take 1 query and reports whether any row matches. Most get methods call the matching
' exists method first and throw an ApplicationException when it finds nothing. getCMSetup,
' getCMTrxType and getWindowSetting return their query without running it, so it runs when the
' caller enumerates it, against this context. Option Strict Off lets the Object result of
' existsWindowSetting pass through CBool.
Option Strict Off
Option Explicit On

Partial Public Class CompanyDataDataContext
	Inherits System.Data.Linq.DataContext
	
	''' <summary>
	''' Returns True only when some GL00100 account has a GL00105 row with the same ACTINDX, because
	''' the inner join drops accounts that have no match.
	''' </summary>
	Public Function existsAccountsLookupData() As Boolean
		Try 
			Dim k = From g In GL00100s _
					Join a In GL00105s On g.ACTINDX Equals a.ACTINDX _
					Select g.ACTDESCR, a.ACTINDX, a.ACTNUMST _
					Take 1
			If k.Count > 0 Then Return True
			
			Return False
		Catch ex As Exception
			Throw
		End Try
	End Function
	
	''' <summary>
	''' Has no Try block, so query errors reach the caller directly, the same as in the methods that
	''' rethrow.
	''' </summary>
	Public Function existsCMSetup(ByVal nReconNum As Decimal) As Boolean
		Dim k = From c In CM40100s _
				Where c.CMRECNUM = nReconNum _
				Select c.CHEKBKID _
				Take 1
		If k.Count > 0 Then Return True
		
		Return False
	End Function
	
	Public Function getCMSetup(ByVal nReconNum As Decimal) As System.Collections.Generic.IEnumerable(Of CM40100)
		Try 
			If Not existsCMSetup(nReconNum) Then _
				Throw New System.ApplicationException("This would result in an empty data set.")
			
			Dim k = From c In CM40100s _
					Where c.CMRECNUM = nReconNum _
					Select c
			
			Return k
			
		Catch ex As Exception
			Throw
		End Try
	End Function
	
	Public Function existsCMTrxType(ByVal nCMTrxType As Short) As Boolean
		Try 
			Dim k = From c In CM40101s _
					Where c.CMTrxType = nCMTrxType _
					Select c.DOCTYNAM _
					Take 1
			If k.Count > 0 Then Return True
			
			Return False
		Catch ex As Exception
			Throw
		End Try
	End Function
	
	Public Function getCMTrxType(ByVal nCMTrxType As Short) As System.Collections.Generic.IEnumerable(Of CM40101)
		Try 
			If Not existsCMTrxType(nCMTrxType) Then _
				Throw New System.ApplicationException("This would result in an empty data set")
			
			Dim k = From c In CM40101s _
					Where c.CMTrxType = nCMTrxType _
					Select c
			
			Return k
		Catch ex As Exception
			Throw
		End Try
	End Function
	
	''' <summary>
	''' Only rows with a non-zero ClrdAmt count as marked. The checkbook ID argument is trimmed, but
	''' the stored CHEKBKID column is compared as it is.
	''' </summary>
	Public Function existsMarkedCM20200Records(ByVal nCheckbookID As String, ByVal nReconNum As Decimal) As Boolean
		Try 
			Dim k = From c In CM20200s _
					Where c.CHEKBKID = nCheckbookID.Trim() And _
						c.RECONUM = nReconNum And _
						c.ClrdAmt <> CDec(0) _
					Take 1
			If k.Count > 0 Then Return True
			
			Return False
		Catch ex As Exception
			Throw
		End Try
	End Function
	
	''' <summary>
	''' nUserID is accepted but never used in the filter. The Boolean result is returned boxed as an
	''' Object.
	''' </summary>
	Public Function existsWindowSetting(ByVal nFormName As String, ByVal nWindowName As String, ByVal nFieldName As String, Optional ByVal nUserID As String = "") As Object
		Try 
			Dim k = From w In TWO_Window_Settings_MSTRs _
					Where w.FORMNAME = nFormName.Trim() And _
						w.WINNAME = nWindowName.Trim() And _
						w.FIELDNAM = nFieldName.Trim() _
					Select w _
					Take 1
			If k.Count > 0 Then Return True
			Return False
		Catch ex As Exception
			Throw
		End Try
	End Function
	
	Public Function getWindowSetting(ByVal nFormName As String, ByVal nWindowName As String, ByVal nFieldName As String, Optional ByVal nUserID As String = "") As System.Collections.Generic.IEnumerable(Of TWO_Window_Settings_MSTR)
		Try 
			' The empty user ID passed here has no effect, since existsWindowSetting ignores that
			' argument.
			If Not CBool(existsWindowSetting(nFormName.Trim(), nWindowName.Trim(), nFieldName.Trim(), "")) Then _
				Throw New System.ApplicationException("Option setting not found.")
			
			Dim k = From w In TWO_Window_Settings_MSTRs _
					Where w.FORMNAME = nFormName.Trim() And _
						w.WINNAME = nWindowName.Trim() And _
						w.FIELDNAM = nFieldName.Trim() _
					Select w
			
			Return k
		Catch ex As Exception
			Throw
		End Try
	End Function
	
	''' <summary>
	''' Looks the company up by INTERID in the separate nDB context and returns 0 when no row
	''' matches.
	''' </summary>
	Public Function getCompanyID(ByVal nDB As DynamicsDataContext, ByVal nDatabaseName As String) As Short
		Dim k = From csr In nDB.SY01500s Where csr.INTERID = nDatabaseName
		
		If k.Count > 0 Then
			' The query is rebuilt unchanged, so counting and fetching take two database round
			' trips. SingleOrDefault throws if more than one row has this INTERID.
			k = From csr In nDB.SY01500s Where csr.INTERID = nDatabaseName
			Return k.SingleOrDefault.CMPANYID
		Else
			Return 0
		End If
	End Function
	
	Public Function existsCompanyFunctionalCurr() As Boolean
		Try 
			Dim k = From r In MC40000s Select r.FUNLCURR Take 1
			
			If k.Count > 0 Then Return True
			
			Return False
			
		Catch ex As Exception
			Throw ex
		End Try
	End Function
	
	Public Function getCompanyFunctionalCurr() As String
		Try 
			
			If Not existsCompanyFunctionalCurr() Then _
				Throw New System.ApplicationException("This would result in an empty record set.")
			
			Dim k = From r In MC40000s Select r.FUNLCURR
			
			' With no OrderBy, First takes whichever MC40000 row the database returns first.
			Return k.First
		Catch ex As Exception
			Throw ex
		End Try
	End Function
	
	Public Function getCompanyFunctionalCurrIDX() As String
		Try 
			
			If Not existsCompanyFunctionalCurr() Then _
				Throw New System.ApplicationException("This would result in an empty record set.")
			
			Dim k = From r In MC40000s Select r.FUNCRIDX
			
			' FUNCRIDX is converted to a string by CStr.
			Return CStr(k.First)
		Catch ex As Exception
			Throw ex
		End Try
	End Function
End Class
