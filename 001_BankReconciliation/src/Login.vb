Imports System.Reflection
Imports EvtaNex.ConfigProcessor
Imports EvtaNex
Imports EvtaNex.Logging
Imports EvtaNex.CustomControls

''' <summary>
''' Login form that hosts the DravonixLogin2 control, turns its login result into a Connection and
''' passes that result on through the LoginHandled event.
''' </summary>
Public Class Login
#Region " Private Member Variables "
    ''' <summary>
    ''' Set only when a login succeeds; otherwise it stays Nothing.
    ''' </summary>
    Private _connection As Connection
    Private _connected As Boolean

#End Region

#Region " Constructors and Destructors "
    Public Sub New()
        InitializeComponent()
        Me.InitComponent()
    End Sub
#End Region

#Region " Public Properties "
    Public Property ConnClass() As Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As Connection)
            _connection = value
        End Set
    End Property
    Public Property Connected() As Boolean
        Get
            Return _connected
        End Get
        Set(ByVal value As Boolean)
            _connected = value
        End Set
    End Property
#End Region

#Region " Private and Internal Methods "
    Public Sub InitComponent()
        ' Width is the larger of the control's total width plus 50 and 20% of the working-area
        ' width: a 400-pixel control on a 1920-pixel screen gives Max(450, 384) = 450. Height is
        ' the larger of 60% of the control's total height and 20% of the working-area height: a
        ' 500-pixel control on a 1040-pixel screen gives Max(300, 208) = 300.
        Me.Size = _
           New Size(CInt(Math.Max(DravonixLogin2.ControlWidthTotal + 50, Screen.PrimaryScreen.WorkingArea.Width * 0.2)), _
                CInt(Math.Max(DravonixLogin2.ControlHeightTotal * 0.6, Screen.PrimaryScreen.WorkingArea.Height * 0.2)))
    End Sub
    Private Sub Login_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Enter presses the control's login button and Escape presses its cancel button.
        Me.AcceptButton = DravonixLogin2.pbLogin
        Me.CancelButton = DravonixLogin2.pbCancel
    End Sub

    Private Sub Login_Closed(sender As Object, e As FormClosedEventArgs) Handles Me.Closed
        My.Settings.Save()
    End Sub

    Private Sub Login1_CancelButton_Clicked(sender As System.Object, e As System.EventArgs) Handles DravonixLogin2.CancelButton_Clicked

        Me.Close()
    End Sub
    ''' <summary>
    ''' This handler is also attached to CancelButton_Clicked, so a cancel click runs it as well as
    ''' Login1_CancelButton_Clicked.
    ''' </summary>
    Private Sub LoginButton_Clicked(ByVal s As Object, ByVal e As LoginEventArgs) Handles DravonixLogin2.LoginButton_Clicked, DravonixLogin2.CancelButton_Clicked

        Logger.WriteLine("starting {0}", MethodInfo.GetCurrentMethod.Name)
        Try
            If e.Connected Then
                ' All five connection fields are copied before Init is called with the application
                ' name.
                Me.ConnClass = New Connection
                Me.ConnClass.User = e.Connection.User
                Me.ConnClass.Password = e.Connection.Password
                Me.ConnClass.Server = e.Connection.Server
                Me.ConnClass.Database = e.Connection.Database
                Me.ConnClass.SysDatabase = e.Connection.SysDatabase
                Me.ConnClass.Init("ezBankRec")
                Me.Connected = e.Connected


                ' Subscribers get a separate Connection object built from ConnClass's values, not
                ' ConnClass itself.
                Dim rtnedLogin As New LoginEventArgs With {.Connected = e.Connected, _
                                                           .Connection = _
                                                           New Connection With {.User = Me.ConnClass.User,
                                                          .Database = Me.ConnClass.Database,
                                                          .Password = Me.ConnClass.Password,
                                                          .Server = Me.ConnClass.Server,
                                                          .SysDatabase = Me.ConnClass.SysDatabase}}

                ' The event is raised before Close, so handlers run while the form is still open.
                RaiseEvent LoginHandled(Me, rtnedLogin)

                Me.Close()
            Else
                ' On a failed login, subscribers get Connected False and no Connection.
                Dim rtnedLogin As New LoginEventArgs With {.Connected = e.Connected, .Connection = Nothing}
                Try
                    ' A myHandlerException thrown by a handler is swallowed here, other exceptions
                    ' are rethrown, and the Finally block closes the form in every case.
                    RaiseEvent LoginHandled(Me, rtnedLogin)
                Catch hex As frmBankRec.myHandlerException
                Catch ex As Exception
                    Throw ex
                Finally
                    Me.Close()
                End Try


            End If
        Catch hex As frmBankRec.myHandlerException
            ' A myHandlerException passes through unchanged; any other exception is wrapped in a
            ' new myHandlerException that keeps only its message.
            Throw hex
        Catch ex As Exception
            Throw New frmBankRec.myHandlerException(ex.Message)

        End Try
    End Sub


    Public Event LoginHandled(ByVal sender As Login, ByVal e As LoginEventArgs)

#End Region

    Private Sub Login_Shown(sender As Object, e As System.EventArgs)
        Me.DravonixLogin2.DSNList.Focus()
    End Sub
End Class
