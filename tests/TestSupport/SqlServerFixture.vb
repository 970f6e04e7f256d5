Imports System.Data.SqlClient
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' Starts the SQL Server stand-in (stubs/SqlServer, built beforehand) on a free port of 127.0.0.1 with a
''' fresh data folder and the schema: the system database DYNAMICS and the company database TWO, loaded
''' as scripts/sqlserver.sh loads them. Stops it and removes the folder on Dispose. Use it as an xunit
''' class fixture (IClassFixture(Of SqlServerFixture)).
''' </summary>
Public Class SqlServerFixture
    Implements IDisposable

    Public Const SystemDatabase As String = "DYNAMICS"
    Public Const CompanyDatabase As String = "TWO"

    Private ReadOnly _process As Process
    ''' <summary>
    ''' Lines from stdout and stderr arrive on two event threads, so every access to this list is
    ''' under SyncLock. It is read only to build the start-failure message.
    ''' </summary>
    Private ReadOnly _output As New List(Of String)

    Public ReadOnly Property Server As String = "127.0.0.1"
    Public ReadOnly Property Port As Integer
    Public ReadOnly Property User As String = "sa"
    ''' <summary>
    ''' These values are passed to the server as its --login and reused by ConnectionString and
    ''' Connect.
    ''' </summary>
    Public ReadOnly Property Password As String = "Stand-in1"
    Public ReadOnly Property DataFolder As String
    Public ReadOnly Property RepoRoot As String

    ''' <summary>The server as SqlClient's Data Source names it: "127.0.0.1,port".</summary>
    Public ReadOnly Property DataSource As String
        Get
            Return Server & "," & Port
        End Get
    End Property

    Public Sub New()
        ' The repo root must be found first, because the server DLL and the schema files are
        ' located from it.
        RepoRoot = FindRepoRoot()
        Dim dll = Path.Combine(RepoRoot, "stubs", "SqlServer", "bin", "Debug", "net10.0", "SqlServer.dll")
        If Not File.Exists(dll) Then Throw New FileNotFoundException("The SQL Server stand-in is not built (dotnet build stubs/SqlServer/SqlServer.csproj).", dll)
        Port = FreePort()
        DataFolder = Path.Combine(Path.GetTempPath(), "sqlserver-" & Guid.NewGuid().ToString("N"))

        ' Each path is quoted because the temp and repo folders can contain spaces. The schema
        ' files follow as one --sql pair each, in the order SchemaFiles yields them.
        Dim args As New List(Of String) From {"exec", Quote(dll), "--port", CStr(Port), "--data", Quote(DataFolder), "--login", Quote(User & ":" & Password)}
        For Each f In SchemaFiles()
            args.Add("--sql") : args.Add(Quote(f))
        Next
        Dim psi As New ProcessStartInfo("dotnet", String.Join(" ", args)) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .CreateNoWindow = True}
        ' The output handler sets this event on a line containing "listening on", and until then
        ' the constructor polls it every 100 ms.
        Dim ready As New ManualResetEvent(False)
        _process = New Process With {.StartInfo = psi}
        AddHandler _process.OutputDataReceived, Sub(s, e)
                                                    ' Data is Nothing when the output stream ends as the
                                                    ' process exits.
                                                    If e.Data Is Nothing Then Return
                                                    SyncLock _output : _output.Add(e.Data) : End SyncLock
                                                    If e.Data.Contains("listening on") Then ready.Set()
                                                End Sub
        AddHandler _process.ErrorDataReceived, Sub(s, e)
                                                   If e.Data IsNot Nothing Then SyncLock _output : _output.Add(e.Data) : End SyncLock
                                               End Sub
        _process.Start()
        _process.BeginOutputReadLine()
        _process.BeginErrorReadLine()
        Dim waited = Stopwatch.StartNew()
        ' Each 100 ms wait checks whether the process has exited or 60 seconds have passed. In
        ' either case the server is disposed and its captured output goes into the exception.
        Do Until ready.WaitOne(100)
            If _process.HasExited OrElse waited.Elapsed.TotalSeconds > 60 Then
                ' Dispose is called before throwing because a constructor that throws gives xunit
                ' no instance to dispose, so the process and folder would otherwise be left
                ' behind.
                Dispose()
                SyncLock _output
                    Throw New InvalidOperationException("The SQL Server stand-in did not start:" & Environment.NewLine & String.Join(Environment.NewLine, _output))
                End SyncLock
            End If
        Loop
    End Sub

    ''' <summary>A SqlClient connection string for a database of the stand-in.</summary>
    Public Function ConnectionString(Optional database As String = CompanyDatabase) As String
        ' SqlConnectionStringBuilder quotes the values where needed, and the database defaults to
        ' the company database.
        Return New SqlConnectionStringBuilder With {.DataSource = DataSource, .InitialCatalog = database, .UserID = User, .Password = Password}.ConnectionString
    End Function

    ''' <summary>006's connection to the company database of the stand-in, as the program's login leaves it.</summary>
    Public Function Connect() As TWO.Connection.Connection
        ' The password is converted to a SecureString for the Connection class, and SysDatabase
        ' names the system database alongside the company one.
        Return New TWO.Connection.Connection With {.Server = DataSource, .User = User,
            .Password = TWO.Authentication.Security.ConvertToSecureString(Password), .Database = CompanyDatabase,
            .SysDatabase = SystemDatabase}
    End Function

    ''' <summary>Runs a T-SQL script (batches separated by lines holding GO) in a database.</summary>
    Public Sub RunSql(sql As String, Optional database As String = CompanyDatabase)
        Using cn As New SqlConnection(ConnectionString(database))
            cn.Open()
            ' Multiline makes ^ and $ match at each line, so GO separates batches only on a line
            ' of its own, in any case and with spaces around it. For example, "A" + newline + "GO"
            ' + newline + "B" runs A and then B.
            For Each batch In Regex.Split(sql, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                ' Empty pieces, such as the one after a trailing GO, are skipped.
                If batch.Trim.Length = 0 Then Continue For
                ' All batches share one open connection, so session settings and temp tables from
                ' an earlier batch stay visible to later ones. A failing batch throws and stops
                ' the rest.
                Using cmd As New SqlCommand(batch, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>Runs a .sql seed file in a database.</summary>
    Public Sub RunSqlFile(path As String, Optional database As String = CompanyDatabase)
        RunSql(File.ReadAllText(path), database)
    End Sub

    ''' <summary>The schema files as scripts/sqlserver.sh loads them, each as DB=file by its "-- database:" line.</summary>
    Private Iterator Function SchemaFiles() As IEnumerable(Of String)
        ' The system and company schema come first, followed by the .sql files of the two project
        ' folders sorted ordinally, so numbered scripts run in name order. A missing folder is
        ' skipped.
        Dim files As New List(Of String) From {Path.Combine(RepoRoot, "stubs", "SqlServer", "schema", "system.sql"), Path.Combine(RepoRoot, "stubs", "SqlServer", "schema", "company.sql")}
        For Each part In {"003_ECRViewer2010", "001_BankReconciliation"}
            Dim d = Path.Combine(RepoRoot, part, "sql")
            If Directory.Exists(d) Then files.AddRange(Directory.GetFiles(d, "*.sql").OrderBy(Function(x) x, StringComparer.Ordinal))
        Next
        For Each f In files
            Dim first = File.ReadLines(f).FirstOrDefault()
            Dim m = Regex.Match(If(first, ""), "^--\s*database:\s*(\w+)")
            ' A first line of "-- database: system" gives the prefix DYNAMICS=, any other word
            ' after "database:" gives TWO=, and no marker line gives no prefix. For example, "--
            ' database: company" yields "TWO=" followed by the path.
            Yield If(m.Success AndAlso m.Groups(1).Value = "system", SystemDatabase & "=", If(m.Success, CompanyDatabase & "=", "")) & f
        Next
    End Function

    Private Shared Function Quote(s As String) As String
        Return """" & s & """"
    End Function

    Private Shared Function FreePort() As Integer
        ' Port 0 makes the OS pick a free loopback port, which is read back and then released.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim p = CType(l.LocalEndpoint, IPEndPoint).Port
        l.Stop()
        Return p
    End Function

    Private Shared Function FindRepoRoot() As String
        ' The search looks upward from the assembly folder, then the current directory, then the
        ' base directory, and returns the first folder that holds the solution file.
        For Each start In {Path.GetDirectoryName(GetType(SqlServerFixture).Assembly.Location), Environment.CurrentDirectory, AppDomain.CurrentDomain.BaseDirectory}
            Dim d = New DirectoryInfo(start)
            Do While d IsNot Nothing
                If File.Exists(Path.Combine(d.FullName, "EnterpriseApplications.slnx")) Then Return d.FullName
                d = d.Parent
            Loop
        Next
        Throw New DirectoryNotFoundException("No EnterpriseApplications.slnx above " & GetType(SqlServerFixture).Assembly.Location)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' HasExited and Kill throw InvalidOperationException when there is no running process
            ' to act on, and that case is ignored.
            If _process IsNot Nothing AndAlso Not _process.HasExited Then
                _process.Kill()
                _process.WaitForExit(5000)
            End If
        Catch ex As InvalidOperationException
        End Try
        ' Pooled connections to the killed server are cleared so that later connections in the
        ' process do not reuse dead sockets.
        SqlConnection.ClearAllPools()
        Try
            ' An IOException while deleting, such as from a file still held open, is ignored so
            ' that Dispose does not throw.
            If Directory.Exists(DataFolder) Then Directory.Delete(DataFolder, True)
        Catch ex As IOException
        End Try
    End Sub
End Class
