''' <summary>
''' The SMTP account that SendMailOutSMTP sends through: server, port, user, password, SSL and
''' sender address, the values the caller keeps in its e-mail setup (TWO04900). SmtpPort is text,
''' as stored there, and is converted when the mail is sent.
''' </summary>
Public Class Smtp
    Public Property SmtpServer As String
    Public Property SmtpPort As String
    Public Property SmtpUser As String
    Public Property SmtpPassword As String
    Public Property SmtpEnableSsl As Boolean
    Public Property SentFromAddress As String
End Class
