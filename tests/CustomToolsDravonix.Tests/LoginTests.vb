Imports System.Net
Imports System.Net.Sockets

Public Class LoginTests

    ' A port where a server takes the connection and hangs up at once: every login there fails.
    Private Shared Function HangUpServer() As TcpListener
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim accept As Action = Nothing
        accept = Sub() l.BeginAcceptTcpClient(Sub(ar)
                                                  Try
                                                      l.EndAcceptTcpClient(ar).Close()
                                                      accept()
                                                  Catch ex As ObjectDisposedException
                                                  End Try
                                              End Sub, Nothing)
        accept()
        Return l
    End Function

    <Fact>
    Public Sub Login_RefusedByTheServer_RaisesNotConnected()
        Dim server = HangUpServer()
        Try
            Using login As New DravonixLogin()
                login.DSNList.Text = "127.0.0.1," & CType(server.LocalEndpoint, IPEndPoint).Port
                login.UserID = "sa" : login.Password = "wrong" : login.DefaultDatabase = "DYNAMICS"
                Dim raised As LoginEventArgs = Nothing
                AddHandler login.LoginButton_Clicked, Sub(s, e) raised = e
                login.pbLogin.PerformClick()
                Assert.StartsWith("Login failed", login.Controls.Find("lblStatus", True)(0).Text)
                Assert.NotNull(raised)
                Assert.False(raised.Connected)
                Assert.False(login.Connected)
            End Using
        Finally
            server.Stop()
        End Try
    End Sub
End Class
