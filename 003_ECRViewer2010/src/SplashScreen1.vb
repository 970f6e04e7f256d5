''' <summary>
''' The small "please wait" window shown while a report loads or is generated. Show(message)
''' shows it with the message and paints it at once, since the caller's work follows on the same
''' thread; the caller closes it.
''' </summary>
Public Class SplashScreen1
    Inherits Form

    Private ReadOnly lblMessage As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedSingle
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(320, 80)
        Text = "Crystal Report Viewer"
        Controls.Add(lblMessage)
    End Sub

    Public Overloads Sub Show(ByVal message As String)
        lblMessage.Text = message
        Show()
        Refresh()
    End Sub
End Class
