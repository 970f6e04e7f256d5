Public Class LoginEventArgs
    Inherits EventArgs
    Private _connection As Connection
    Private _connected As Boolean
    Public Property Connected() As Boolean
        Set(ByVal value As Boolean)
            _connected = value
        End Set
        Get
            Return _connected
        End Get
    End Property
    Public Property Connection() As Connection
        Set(ByVal value As Connection)
            _connection = value
        End Set
        Get
            Return _connection
        End Get
    End Property
    ''' <summary>
    ''' Connection starts as a new instance rather than Nothing, while Connected stays False until
    ''' the raiser sets it.
    ''' </summary>
    Public Sub New()
        _connection = New Connection

    End Sub

End Class
