Imports DevComponents.DotNetBar

<Microsoft.VisualBasic.ComClass()> _
Public Class ProgressDialog
    Inherits Office2007Form

    Public Delegate Sub MessageDelegate(value As String)
    Public Delegate Sub QuitDelegate()

    Private _message As String
    Private _quitting As Boolean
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
        ' MessageUpdate and Quit.
        Application.Run(Me)
    End Sub

    Public Sub MessageUpdate(ByVal value As String)
        If Me.InvokeRequired Then
            Dim d As New MessageDelegate(AddressOf MessageUpdate)
            ' Invoke waits until the UI thread has applied the text.
            Me.Invoke(d, New Object() {value})
        Else
            Message = value
        End If
    End Sub
    Public Sub Quit()
        ' A Quit that comes before Progress has shown the form closes it as soon as it loads.
        _quitting = True
        If Me.InvokeRequired Then
            Dim d As New QuitDelegate(AddressOf Quit)
            Me.Invoke(d)
        ElseIf Me.IsHandleCreated Then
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
        If _quitting Then Me.BeginInvoke(New QuitDelegate(AddressOf Close))
    End Sub

End Class
