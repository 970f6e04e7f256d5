Imports System.ComponentModel
Imports TWO.Authentication
Imports TWO.Data

''' <summary>
''' Login panel: an ODBC data source or a server name, user, password and system database. Login
''' builds the connection, opens it against the server (which checks the login), reads the company
''' list from the system database (SY01500) and raises LoginButton_Clicked with Connected and the
''' connection; a refused login raises it with Connected = False and shows why.
''' </summary>
Namespace Global.TWO.CustomControls
Public Class DravonixLogin

    Private _companies As New List(Of String)
    Private _connection As TWO.Connection.Connection
    Private _lastDsn As String
    Private _lastUserID As String
    Private _lastPassword As String

    Public Event LoginButton_Clicked(ByVal sender As Object, ByVal e As LoginEventArgs)
    ' Cancel carries LoginEventArgs too (Connected = False), so one handler may take both events.
    Public Event CancelButton_Clicked(ByVal sender As Object, ByVal e As LoginEventArgs)
    Public Event DefaultDatabaseChanged As EventHandler
    Public Event LastDsnChanged As EventHandler
    Public Event LastUserIDChanged As EventHandler
    Public Event LastPasswordChanged As EventHandler

    Public Sub New()
        InitializeComponent()
        Try
            ddlDSN.Items.AddRange(Connectivity.ListODBCsources().Keys.ToArray())
        Catch ex As Exception
            ' No ODBC driver manager on this machine: a server name is typed instead.
        End Try
    End Sub

#Region "Properties"
    ''' <summary>Company databases (INTERID) of the system database, read at login.</summary>
    Public Property Companies() As List(Of String)
        Get
            Return _companies
        End Get
        Set(ByVal value As List(Of String))
            _companies = value
        End Set
    End Property

    Public Property ConnClass() As TWO.Connection.Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As TWO.Connection.Connection)
            _connection = value
        End Set
    End Property

    Public Property Connected() As Boolean

    Public Property ControlHeightTotal() As Integer

    Public Property ControlWidthTotal() As Integer

    ''' <summary>The system database (e.g. DYNAMICS) that holds the company list.</summary>
    Public Property DefaultDatabase() As String
        Get
            Return txtSysDatabase.Text
        End Get
        Set(ByVal value As String)
            txtSysDatabase.Text = value
        End Set
    End Property

    ''' <summary>The data-source box. A host's designer writes Nothing here; the box stays.</summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DSNList() As DevComponents.DotNetBar.Controls.ComboBoxEx
        Get
            Return ddlDSN
        End Get
        Set(ByVal value As DevComponents.DotNetBar.Controls.ComboBoxEx)
            If value IsNot Nothing Then ddlDSN = value
        End Set
    End Property

    ''' <summary>The data source of the last login; setting it fills the data-source box.</summary>
    Public Property LastDsn() As String
        Get
            Return _lastDsn
        End Get
        Set(ByVal value As String)
            _lastDsn = value
            ddlDSN.Text = value
        End Set
    End Property

    Public Property LastUserID() As String
        Get
            Return _lastUserID
        End Get
        Set(ByVal value As String)
            _lastUserID = value
            txtUserID.Text = value
        End Set
    End Property

    ''' <summary>The password of the last login, encrypted for the current user; setting it fills the password box.</summary>
    Public Property LastPassword() As String
        Get
            Return _lastPassword
        End Get
        Set(ByVal value As String)
            _lastPassword = value
            Try
                txtPassword.Text = Security.ConvertToUnsecureString(Security.ReturnDecryptedPassword(value))
            Catch ex As Exception
                ' Not written by this user: the password is typed again.
                txtPassword.Text = String.Empty
            End Try
        End Set
    End Property

    Public Property Password() As String
        Get
            Return txtPassword.Text
        End Get
        Set(ByVal value As String)
            txtPassword.Text = value
        End Set
    End Property

    ''' <summary>The company database to log in to; empty logs in to the system database.</summary>
    Public Property SelectedCompany() As String

    Public Property UserID() As String
        Get
            Return txtUserID.Text
        End Get
        Set(ByVal value As String)
            txtUserID.Text = value
        End Set
    End Property
#End Region

    Private Sub pbLogin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbLogin.Click
        Dim conn As New TWO.Connection.Connection
        conn.Server = ddlDSN.Text.Trim
        conn.User = UserID.Trim
        conn.Password = Security.ConvertToSecureString(Password)
        conn.SysDatabase = DefaultDatabase.Trim
        conn.Database = If(String.IsNullOrEmpty(SelectedCompany), conn.SysDatabase, SelectedCompany.Trim)
        Try
            Using db As New DynamicsDataContext(Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                conn.dbConnect(db)
                If Not String.Equals(conn.Database, conn.SysDatabase, StringComparison.OrdinalIgnoreCase) Then db.Connection.ChangeDatabase(conn.SysDatabase)
                Companies = db.SY01500s.Select(Function(c) c.INTERID.Trim).ToList()
                db.Connection.Close()
            End Using
            conn.Init()
            Connected = True
            lblStatus.Text = String.Empty
            LastDsn = conn.Server
            LastUserID = conn.User
            _lastPassword = Security.ReturnEncryptedPassword(conn.Password)
            RaiseEvent LastDsnChanged(Me, EventArgs.Empty)
            RaiseEvent LastUserIDChanged(Me, EventArgs.Empty)
            RaiseEvent LastPasswordChanged(Me, EventArgs.Empty)
            RaiseEvent DefaultDatabaseChanged(Me, EventArgs.Empty)
        Catch ex As Exception
            Connected = False
            lblStatus.Text = "Login failed: " & ex.Message
        End Try
        ConnClass = conn
        RaiseEvent LoginButton_Clicked(Me, New LoginEventArgs With {.Connected = Connected, .Connection = If(Connected, conn, Nothing)})
    End Sub

    Private Sub pbCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbCancel.Click
        Connected = False
        RaiseEvent CancelButton_Clicked(Me, New LoginEventArgs With {.Connected = False, .Connection = Nothing})
    End Sub

End Class
End Namespace
