' Adds queries over the SY00300s table. existsAccountFormatSetup checks whether any row exists by
' taking at most one SGMTNUMB. getAccountFormatSetup throws ApplicationException when the table is
' empty. Otherwise it returns a deferred query for rows whose SGMTNUMB equals the given segment
' number.
Partial Class CompanyDataDataContext

    Public Function existsAccountFormatSetup() As Boolean
        Try
            If (From q In Me.SY00300s
                Select q.SGMTNUMB Take 1).Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function getAccountFormatSetup(ByVal nSegmentNumber As Int16) As IEnumerable(Of SY00300)
        Try
            If existsAccountFormatSetup() = False Then
                Throw New ApplicationException("This would result in an empty data set")
            End If
            Return From r In Me.SY00300s Where r.SGMTNUMB = nSegmentNumber
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
