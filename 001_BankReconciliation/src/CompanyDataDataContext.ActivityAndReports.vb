' Extends the LINQ to SQL data context with a per-window activity lock and lookups of report
' records. setActivity calls existsActivity first, so it adds no second activity row for a window
' type that already has one, and it writes the new row immediately. Each report getter runs its
' matching exists check before building the same filtered query, so no matches raise an exception
' instead of giving an empty sequence. Each exists and get pair repeats the same filter, so a
' change to one must be mirrored in the other.
Partial Public Class CompanyDataDataContext
    Inherits System.Data.Linq.DataContext

#Region " Checkbook Maintenance "
    Public Function existsActivity(ByVal nWindowType As WindowType) As String
        Try
            If Not IsNothing((From a In Me.TWO_Activity_MSTRs Where a.WINTYPE = nWindowType Select a.USERID.Trim).Count > 0) Then
                ' SingleOrDefault returns Nothing when no row matches and throws when two or more
                ' rows share the window type, so callers rely on at most one row per window type.
                Return (From a In Me.TWO_Activity_MSTRs Where a.WINTYPE = nWindowType Select a.USERID.Trim).SingleOrDefault
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function existsActivity(ByVal nWindowType As WindowType, ByVal nCheckbookID As String) As String
        Try
            If Not IsNothing((From a In Me.TWO_Activity_MSTRs Where a.WINTYPE = nWindowType And a.ACTIVITY = nCheckbookID.Trim Select a.USERID.Trim).Count > 0) Then
                ' The checkbook ID is trimmed before comparison, the same way setActivity stores
                ' it.
                Return (From a In Me.TWO_Activity_MSTRs Where a.WINTYPE = nWindowType And a.ACTIVITY = nCheckbookID.Trim Select a.USERID.Trim).SingleOrDefault
            End If
            Return Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function setActivity(ByVal nWindowType As WindowType, ByVal nUserID As String, ByVal nCompanyID As Short, ByVal nCheckbookID As String) As Boolean
        Try
            ' Comparing an enum with Nothing tests for its zero value, so a window type of 0 is
            ' rejected.
            If nWindowType = Nothing Then
                Throw New ApplicationException("Invalid window type in setActivity")
            End If
            ' Only the window type is checked, so a reconciliation in progress on one checkbook
            ' blocks starting one on any other checkbook.
            If Nothing <> Me.existsActivity(nWindowType) Then
                Throw New ApplicationException("There is already a bank reconciliation in progress by user id: " & existsActivity(nWindowType))
            End If
            Dim nTWO_Activity_MSTR As New TWO_Activity_MSTR
            nTWO_Activity_MSTR.WINTYPE = nWindowType
            nTWO_Activity_MSTR.USERID = nUserID.Trim
            nTWO_Activity_MSTR.CMPANYID = nCompanyID
            nTWO_Activity_MSTR.WINDSPNM = "ezBank Reconciliation."
            nTWO_Activity_MSTR.ACTIVITY = nCheckbookID.Trim
            Me.TWO_Activity_MSTRs.InsertOnSubmit(nTWO_Activity_MSTR)
            ' Submitting at once saves the lock row before True is returned, and any failure
            ' surfaces as an exception rather than False.
            Me.SubmitChanges()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#Region " ZBankReports Master Report "
    Public Function existsBankReportsMaster(ByVal nControlID As String) As Boolean
        Try
            ' Report types 5 through 12 inclusive qualify, and Take(1) limits the existence test
            ' to a single row.
            If Me.TWO_Crystal_Documents_MSTRs.Where(Function(r) r.Crystal_Report_Type >= 5 And r.Crystal_Report_Type <= 12 And r.EmailCardID = nControlID.Trim And r.EmailDictionaryID = 7096).Select(Function(r) r.RPRTNAME).Take(1).Count > 0 Then Return True
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function existsBankReportsMasterReport(ByVal nReportName As String) As Boolean
        Try
            If Me.TWO_Crystal_Documents_MSTRs.Where(Function(r) r.Crystal_Report_Type >= 5 And r.Crystal_Report_Type <= 12 And r.EmailDictionaryID = 7096 And r.RPRTNAME = nReportName.Trim).Select(Function(r) r.RPRTNAME).Take(1).Count > 0 Then Return True
            Return False
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function getBankReportsMaster(ByVal nControlID As String) As IEnumerable(Of TWO_Crystal_Documents_MSTRs)
        Try
            If existsBankReportsMaster(nControlID) = False Then
                Throw New ApplicationException("This would result in an empty data set")
            End If
            ' The returned query is deferred, so it runs again when enumerated and can come back
            ' empty if rows were removed after the check.
            Return From r In Me.TWO_Crystal_Documents_MSTRs Where r.Crystal_Report_Type >= 5 And r.Crystal_Report_Type <= 12 And r.EmailCardID = nControlID.Trim And r.EmailDictionaryID = 7096 Select r Order By r.RPRTNAME
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Public Function getBankReportsMasterReport(ByVal nReportName As String) As IEnumerable(Of TWO_Crystal_Documents_MSTRs)
        Try
            If existsBankReportsMasterReport(nReportName) = False Then
                Throw New ApplicationException("This would result in an empty data set")
            End If
            Return From r In Me.TWO_Crystal_Documents_MSTRs Where r.Crystal_Report_Type >= 5 And r.Crystal_Report_Type <= 12 And r.EmailDictionaryID = 7096 And r.RPRTNAME = nReportName.Trim Select r Order By r.RPRTNAME
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
End Class
