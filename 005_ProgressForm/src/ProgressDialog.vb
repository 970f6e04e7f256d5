Imports DevComponents.DotNetBar

<Microsoft.VisualBasic.ComClass()> _
Public Class ProgressDialog
    Inherits Office2007Form

    Public Delegate Sub MessageDelegate(value As String)
    Public Delegate Sub QuitDelegate()

    Private _message As String
    Private _quitting As Boolean
    ' Progress and the caller's thread agree under _gate whether the form is shown; once it is,
    ' MessageUpdate and Quit wait for its Load (_loaded) and reach it only through its own thread.
    Private ReadOnly _gate As New Object
    Private _started As Boolean
    Private ReadOnly _loaded As New Threading.ManualResetEvent(False)
    Private _title As String
    Private _verioninfo As System.Version
    Public Property VersionInfo As System.Version
        Get
            Return _verioninfo
        End Get
        Set(ByVal value As System.Version)
            _verioninfo = value
            Version.Text = String.Format(Version.Text, value.Major, value.Minor, value.Build, value.Revision)
        End Set
    End Property
    Public Property Title As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
            ApplicationTitle.Text = value
        End Set
    End Property
    Public Property Message As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = value
            ProcessMsg.Text = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        CircularProgressItem1.IsRunning = True
        ' Add any initialization after the InitializeComponent() call.
        CircularProgressItem1.Start()
    End Sub

    Public Sub Progress()
        ' Blocks the calling thread until Quit closes the form, so other threads reach it through
        ' MessageUpdate and Quit. After a Quit the form is not shown.
        SyncLock _gate
            If _quitting Then Return
            _started = True
        End SyncLock
        Application.Run(Me)
    End Sub

    Public Sub MessageUpdate(ByVal value As String)
        SyncLock _gate
            ' Before Progress shows the form the text is set directly.
            If Not _started Then
                Message = value
                Return
            End If
        End SyncLock
        _loaded.WaitOne()
        If Me.InvokeRequired Then
            Dim d As New MessageDelegate(AddressOf MessageUpdate)
            ' Invoke waits until the UI thread has applied the text.
            Me.Invoke(d, New Object() {value})
        Else
            Message = value
        End If
    End Sub
    Public Sub Quit()
        SyncLock _gate
            _quitting = True
            If Not _started Then Return
        End SyncLock
        _loaded.WaitOne()
        If Me.InvokeRequired Then
            Dim d As New QuitDelegate(AddressOf Quit)
            Me.Invoke(d)
        Else
            Me.Close()
        End If
    End Sub

    Private Sub Progress_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Dim asm As System.Reflection.Assembly = _
                System.Reflection.Assembly.GetExecutingAssembly()
        Dim asmName As System.Reflection.AssemblyName = asm.GetName()
        Dim ver As System.Version = asmName.Version
        ' Replaces the designer's FixedDialog border when the form loads.
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Copyright.Text = "Fabrikam Software Ltd. Copyright ©  2009"
        _loaded.Set()
    End Sub

End Class
