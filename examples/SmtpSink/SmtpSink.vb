Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' A small SMTP server on 127.0.0.1 that accepts every mail and keeps it: each message's text
''' (headers and MIME body, as sent) is written to Folder as NNNN.eml and added to Messages.
''' It speaks enough SMTP for System.Net.Mail (EHLO/HELO, MAIL, RCPT, DATA, RSET, NOOP, QUIT);
''' it offers no AUTH or STARTTLS, so a client sends without logging on.
''' </summary>
Public Class SmtpSink
    ''' <summary>
    ''' The listener is bound to the loopback address, so only clients on this machine can connect.
    ''' </summary>
    Private ReadOnly _listener As TcpListener
    Private ReadOnly _folder As String
    ''' <summary>
    ''' Each received message's text, in arrival order. Client threads add to it under a lock on the
    ''' list itself.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)

    Public Sub New(ByVal port As Integer, ByVal folder As String)
        _listener = New TcpListener(IPAddress.Loopback, port)
        _folder = folder
        Directory.CreateDirectory(folder)
    End Sub

    ''' <summary>
    ''' Read after Start: when the sink was built with port 0, the endpoint then shows the port the
    ''' system picked.
    ''' </summary>
    Public ReadOnly Property Port As Integer
        Get
            Return CType(_listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        _listener.Start()
        ' Accepting runs on a background thread, so Start returns at once and the thread does not
        ' keep the process alive.
        Dim t As New Thread(AddressOf AcceptLoop) With {.IsBackground = True}
        t.Start()
    End Sub

    Public Sub [Stop]()
        _listener.Stop()
    End Sub

    ''' <summary>
    ''' Stop makes the blocked AcceptTcpClient throw, and the catches end the loop quietly.
    ''' </summary>
    Private Sub AcceptLoop()
        Try
            Do
                Dim client = _listener.AcceptTcpClient()
                Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
                t.Start()
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim stream = client.GetStream()
            Dim reader As New StreamReader(stream, Encoding.ASCII)
            Dim writer As New StreamWriter(stream, Encoding.ASCII) With {.NewLine = vbCrLf, .AutoFlush = True}
            writer.WriteLine("220 localhost SMTP sink")
            Do
                Dim line = reader.ReadLine()
                If line Is Nothing Then Exit Do
                ' The verb is the first space-separated word, upper-cased. For example, mail
                ' FROM:<x> gives MAIL, which falls to the plain 250 reply.
                Dim verb = line.Split(" "c)(0).ToUpperInvariant()
                Select Case verb
                    Case "EHLO", "HELO"
                        writer.WriteLine("250 localhost")
                    Case "DATA"
                        writer.WriteLine("354 End data with <CR><LF>.<CR><LF>")
                        Dim text As New StringBuilder
                        Do
                            Dim d = reader.ReadLine()
                            ' A lone dot ends the data, and a closed stream ends it too. A line
                            ' that begins with two dots loses one, so ..x is stored as .x.
                            If d Is Nothing OrElse d = "." Then Exit Do
                            text.Append(If(d.StartsWith(".."), d.Substring(1), d)).Append(vbCrLf)
                        Loop
                        SyncLock Messages
                            Messages.Add(text.ToString())
                            ' Count is taken after the Add inside the lock, so the first message
                            ' is 0001.eml and two clients never share a number.
                            File.WriteAllText(Path.Combine(_folder, Messages.Count.ToString("0000") & ".eml"), text.ToString())
                        End SyncLock
                        writer.WriteLine("250 OK: queued")
                    Case "QUIT"
                        writer.WriteLine("221 Bye")
                        Exit Do
                    Case Else
                        writer.WriteLine("250 OK")
                End Select
            Loop
        End Using
    End Sub
End Class
