' Exposes several System.IO.Path methods to COM callers; each forwards its arguments unchanged and
' returns the result.
Imports System.Runtime.InteropServices
Imports System.IO

Partial Public Class CRViewer
    <Microsoft.VisualBasic.ComClass()> Public Class PathLib
        Function PathCombine(ByVal nPath1 As String, ByVal nPath2 As String) As String
            Return Path.Combine(nPath1, nPath2)
        End Function

        Function PathGetTempFileName() As String
            ' Path.GetTempFileName also creates a zero-byte file with the returned name on disk.
            Return Path.GetTempFileName
        End Function
        Function PahtGetTempPath() As String
            Return Path.GetTempPath
        End Function
        Function PathGetFileNameWithoutExtension(ByVal nPath As String) As String
            Return Path.GetFileNameWithoutExtension(nPath)
        End Function
        Function PathGetFileName(ByVal nPath As String) As String
            Return Path.GetFileName(nPath)
        End Function
        Function PathGetExtension(ByVal nPath As String) As String
            ' The result includes the leading dot, so report.rpt gives .rpt, and a path with no
            ' extension gives an empty string.
            Return Path.GetExtension(nPath)
        End Function
        Function PathGetDirectoryName(ByVal nPath As String) As String
            Return Path.GetDirectoryName(nPath)
        End Function

    End Class
End Class
