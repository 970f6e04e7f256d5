' Holds the settings for a database connection (catalog, DSN, user and password) as plain strings
' behind COM-visible properties, and never opens a connection itself. Clone gives a field-by-field
' copy, and Dispose only records that it has run.
Imports System.Data.SqlClient

<ComClass()> _
Public Class Connection
    Implements ICloneable, IDisposable

    Private _catalog As String
    Private _dsn As String
    Private _user As String
    Private _password As String
    Private disposedValue As Boolean

    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal Password As String)
            _password = Password
        End Set
    End Property

    Public Property User() As String
        Get
            Return _user
        End Get
        Set(ByVal User As String)
            _user = User
        End Set
    End Property

    Public Property DSN() As String
        Get
            Return _dsn
        End Get
        Set(ByVal DSN As String)
            _dsn = DSN
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes _catalog, and COM and .NET callers see the property under this spelling.
    ''' </summary>
    Public Property Catelog() As String
        Get
            Return _catalog
        End Get
        Set(ByVal Catelog As String)
            _catalog = Catelog
        End Set
    End Property

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
        
        End If
        ' Set whether or not the block above ran, so later Dispose calls find it true and skip
        ' cleanup.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#Region " IClonable "
    Public Function Clone() As Object Implements ICloneable.Clone
        ' Copies every field, disposedValue included, so a clone of a disposed instance starts out
        ' marked disposed.
        Return Me.MemberwiseClone
    End Function
#End Region

End Class
