''' <summary>Runs SmtpSink: SmtpSink.exe PORT FOLDER. It serves until the process is ended.</summary>
Module Program
    Sub Main(ByVal args As String())
        Dim sink As New SmtpSink(CInt(args(0)), args(1))
        sink.Start()
        Console.WriteLine("SMTP sink on 127.0.0.1:{0}, mail to {1}", sink.Port, args(1))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
