''' <summary>
''' A login the server refused (Connection.dbConnect, DSNtoConnStr error number 5).
''' </summary>
Public Class ConnectionException
    Inherits Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
