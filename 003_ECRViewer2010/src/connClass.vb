' Carries the result of CRViewer.DSNtoConnStr: the built connection string, server and database,
' plus an error number and message that describe success or failure. It is hidden from COM and
' does nothing beyond storing properties and resetting them in Dispose.
Imports System.Runtime.InteropServices

Partial Public Class CRViewer
    <ComVisible(False)> Public Class connClass
        Public Sub New()

        End Sub
        Private _errornumber As Integer

        Private _errormessage As String
        Private _myConnStr As String
        Private _conn_string_sans_password As String
        Private _database As String
        Public Property Server() As String
            Get
                Return _server
            End Get
            Set(ByVal value As String)
                _server = value
            End Set
        End Property

        Private _server As String

        Public Property ErrMessage() As String
            Get
                Return _errormessage
            End Get
            Set(ByVal value As String)
                _errormessage = value
            End Set
        End Property
        ''' <summary>
        ''' DSNtoConnStr sets 0 on success, 1 when the SQL Native Client driver is missing, or
        ''' Err.Number after an exception.
        ''' </summary>
        Public Property ErrNumber() As Integer
            Get
                Return _errornumber
            End Get
            Set(ByVal value As Integer)
                _errornumber = value
            End Set
        End Property
        ''' <summary>
        ''' Set to Nothing by DSNtoConnStr whenever it reports a failure.
        ''' </summary>
        Public Property ConnStr() As String
            Get
                Return _myConnStr
            End Get
            Set(ByVal value As String)
                _myConnStr = value
            End Set
        End Property

        ''' <summary>
        ''' Stored as given; DSNtoConnStr does not fill it.
        ''' </summary>
        Public Property SecuredConnectionString() As String
            Get
                Return _conn_string_sans_password
            End Get
            Set(ByVal value As String)
                _conn_string_sans_password = value
            End Set
        End Property

        Public Property Database() As String
            Get
                Return _database
            End Get
            Set(ByVal value As String)
                _database = value
            End Set
        End Property
        ''' <summary>
        ''' Resets every field to its default. The object stays usable afterward, with string
        ''' properties returning Nothing and ErrNumber returning 0.
        ''' </summary>
        Public Sub Dispose()

            _errornumber = Nothing

            _errormessage = Nothing
            _myConnStr = Nothing
            _conn_string_sans_password = Nothing
            _database = Nothing
            _server = Nothing
        End Sub

    End Class
End Class
