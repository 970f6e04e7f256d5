' Looks up company setup rows in SY01500s by either a numeric company ID or an INTERID string.
' Each get method first calls the matching exists overload and throws when no row matches, then
' filters the same table again. The string overloads trim their input before both the check and
' the query.
Imports System.Linq

Partial Class DynamicsDataContext

    Public Function existsCompanySetup(ByVal nCompanyId As Int16) As Boolean
        Try
            ' Take(1) caps the count at one, so the test only asks whether any matching row
            ' exists.
            If Me.SY01500s.Where(Function(s) s.CMPANYID = nCompanyId).Select(Function(s) s.INTERID).Take(1).Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function existsCompanySetup(ByVal nInterID As String) As Boolean
        Try
            If Me.SY01500s.Where(Function(s) s.INTERID = nInterID).Select(Function(s) s.CMPANYID).Take(1).Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getCompanySetup(ByVal nCompanyID As Int16) As IEnumerable(Of SY01500)
        Try
            If Not existsCompanySetup(nCompanyID) Then
                Throw New Exception("This would result in an empty data set")
            End If
            Return Me.SY01500s.Where(Function(s) s.CMPANYID = nCompanyID).Select(Function(s) s)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getCompanySetup(ByVal nDatabase As String) As IEnumerable(Of SY01500)
        Try
            ' Trimming here and in the query keeps both steps aligned, so " ABC " is checked and
            ' matched as "ABC".
            If Not existsCompanySetup(nDatabase.Trim) Then
                Throw New Exception("This would result in an empty data set")
            End If
            Return Me.SY01500s.Where(Function(s) s.INTERID = nDatabase.Trim).Select(Function(s) s)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getCompanyID(ByVal nDatabase As String) As Int16
        Try
            If Not existsCompanySetup(nDatabase.Trim) Then
                Throw New Exception("This would result in an empty data set")
            End If
            ' SingleOrDefault throws if more than one row shares this INTERID.
            Return Me.SY01500s.Where(Function(s) s.INTERID = nDatabase.Trim).Select(Function(s) s.CMPANYID).SingleOrDefault
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
