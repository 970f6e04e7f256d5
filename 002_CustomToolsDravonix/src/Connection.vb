' Holds the login items for one database (catalog, DSN, user, password), plus the connection
' string built from them and an error code, and uses them to open the connection of a late-bound
' database context. The first dbConnect turns the DSN, user, password and catalog into a
' connection string through dravonixShared.DSNtoConnStr, stores it and opens the context's
' connection on it. The second overload opens from the stored ConnectionString, so it depends on
' that property being set first. ConnCls hands out a second Connection kept in step with these
' values. Dispose blanks the login items.
Imports obneVex.dravonixCom
Imports System.Runtime.InteropServices
'
' Summary:
'     Represents a DB Connection Class (cls).
<ComClass()> _
Public Class Connection
	Implements ICloneable, IDisposable

#Region "Members"

	Private _catalog As String
	Private _dsn As String
	Private _user As String
	Private _password As String
	Private _connectionstring As String
    Private _errorcode As Integer
    ''' <summary>
    ''' Cached companion instance behind ConnCls, created on the first get and overwritten by each
    ''' set.
    ''' </summary>
    Private _connectionclass As Connection

	Private disposedValue As Boolean

#End Region

#Region "Properties"

	''' <summary>
	''' Each get copies all six current values into the cached instance, so callers always see this
	''' object's latest state. A set does the reverse and also keeps the given instance as the
	''' cache.
	''' </summary>
	Public Property ConnCls() As Connection
		Get
			If _connectionclass Is Nothing Then _connectionclass = New Connection()
			_connectionclass.User = User
			_connectionclass.Password = Password
			_connectionclass.DSN = DSN
			_connectionclass.Catelog = Catelog
			_connectionclass.ConnectionString = ConnectionString
			_connectionclass.ErrorCode = ErrorCode

			Return _connectionclass
		End Get
		Set(ByVal value As Connection)
			_connectionclass = value
			Catelog = value.Catelog
			DSN = value.DSN
			Password = value.Password
			User = value.User
			ConnectionString = value.ConnectionString
			ErrorCode = value.ErrorCode
		End Set
	End Property

#End Region

#Region "Methods"

#Region "Properties"
    Public Property ErrorCode() As Integer
        Get
            Return _errorcode
        End Get
        Set(ByVal value As Integer)
            _errorcode = value
        End Set
    End Property

    Public Property ConnectionString() As String
        Get
            Return _connectionstring
        End Get
        Set(ByVal value As String)
            _connectionstring = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property

    Public Property User() As String
        Get
            Return _user
        End Get
        Set(ByVal value As String)
            _user = value
        End Set
    End Property

    Public Property DSN() As String
        Get
            Return _dsn
        End Get
        Set(ByVal value As String)
            _dsn = value
        End Set
    End Property

    Public Property Catelog() As String
        Get
            Return _catalog
        End Get
        Set(ByVal value As String)
            _catalog = value
        End Set
    End Property
#End Region

#Region "SubFunctions"
    ''' <summary>
    ''' In VB a String compared with "= Nothing" is also true for "", so an empty Catelog, DSN or
    ''' User throws here, while an empty Password is allowed. nDB is Object and late bound, so it
    ''' must expose Connection with State, Close, ConnectionString, Open and ChangeDatabase.
    ''' </summary>
    Friend Sub dbConnect(ByVal nDB As Object)
        'nDB is the current Gp's database Context!!
        If (Catelog = Nothing) OrElse (DSN = Nothing) OrElse (User = Nothing) Then
            Throw New ArgumentException("db connection items are missing.", "ConnCls Properties")
        ElseIf nDB Is Nothing Then
            Throw New ArgumentException("The database context was not instantiated.", "nDB")
        Else
            Try

                Dim cResults As New connClass, db = nDB
                ' An open connection is closed first so that its ConnectionString can be replaced
                ' further down.
                If db.Connection.State <> ConnectionState.Closed Then db.Connection.Close()
                Try
                    cResults = dravonixShared.DSNtoConnStr(DSN, User, Password, Catelog, (db))
                    ' The helper reports a login failure as ErrNumber 5, which is raised as
                    ' ConnectionException rather than returned as an empty string.
                    If cResults.ErrNumber = 5 Then
                        Throw New ConnectionException("Login failed")
                    End If
                Catch ex As ConnectionException
                    Throw ex
                Catch ex As Exception
                    Throw ex
                End Try
                ' Keeping the built string lets the second dbConnect overload reconnect later
                ' without calling the helper again.
                ConnectionString = cResults.ConnStr
                db.Connection.ConnectionString = cResults.ConnStr
                db.Connection.Open()
                db.Connection.ChangeDatabase(Catelog)
            Catch ex As ConnectionException
                Throw ex
            Catch ex As Exception
                ErrorCode = 90
                Throw ex
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Opens from the ConnectionString already stored on this instance and throws if it is null or
    ''' empty. Catelog is still used for ChangeDatabase after Open.
    ''' </summary>
    Friend Sub dbConnect(ByVal nDB As Object, ByVal nConnString As String)
        'nDB is the current Gp's database Context!!
        If (String.IsNullOrEmpty(ConnectionString)) Then
            Throw New ArgumentException("db connection String is missing.", "Connection String")
        ElseIf nDB Is Nothing Then
            Throw New ArgumentException("The database context was not instantiated.", "nDB")
        Else
            Try
                Dim db = nDB
                db.Connection.ConnectionString = ConnectionString
                db.Connection.Open()
                db.Connection.ChangeDatabase(Catelog)
            Catch ex As Exception
                ErrorCode = 90
                Throw ex
            End Try
        End If

    End Sub

#End Region

#Region "Constructors"

	Public Sub New()

	End Sub

#End Region

#Region "IDisposable Support"

	' IDisposable
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		' disposedValue makes repeated Dispose calls do nothing. The catalog, DSN, user and
		' password are set to Nothing and ErrorCode goes back to 0.
		If Not Me.disposedValue Then
			If disposing Then
			End If

			Catelog = Nothing
			DSN = Nothing
			ErrorCode = 0
			Password = Nothing
			User = Nothing
		End If
		Me.disposedValue = True
	End Sub

	' This code added by Visual Basic to correctly implement the disposable pattern.
	Public Sub Dispose() Implements IDisposable.Dispose
		Me.Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

#End Region

#Region "Functions"

	''' <summary>
	''' MemberwiseClone makes a shallow copy, so the clone shares the strings and the cached ConnCls
	''' instance with the original.
	''' </summary>
	Public Function Clone() As Object Implements ICloneable.Clone
		Return MemberwiseClone()
	End Function

#End Region

#End Region

End Class
