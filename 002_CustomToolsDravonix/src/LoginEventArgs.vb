''' <summary>
''' Event data for a login, holding a Connected flag and a connection object. The constructor
''' creates a fresh Connection, so it is never Nothing unless a handler assigns Nothing. Connected
''' starts False and is not derived from that connection's state.
''' </summary>
Public Class LoginEventArgs
    Inherits EventArgs
    Private _connection As TWO.Connection.Connection
    Private _connected As Boolean
    Public Property Connected() As Boolean
        Set(ByVal value As Boolean)
            _connected = value
        End Set
        Get
            Return _connected
        End Get
    End Property
    Public Property Connection() As TWO.Connection.Connection
        Set(ByVal value As TWO.Connection.Connection)
            _connection = value
        End Set
        Get
            Return _connection
        End Get
    End Property
    Public Sub New()
        _connection = New TWO.Connection.Connection

    End Sub

End Class
