''' <summary>
''' The version the progress windows show: this program's.
''' </summary>
Friend Class ProgressHelper
    Public ReadOnly Property Ver As Version
        Get
            Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
        End Get
    End Property
End Class

''' <summary>
''' The wait dialog (005's ProgressDialog) shown over a list of the main window while the list
''' fills; the caller runs Progress on a thread and ends it with Quit.
''' </summary>
Friend Class SmallProgress
    Inherits ProgressForm.ProgressDialog

    Public Sub New(ByVal parentForm As Form, ByVal list As ListView)
        MyBase.New()
        Me.Title = parentForm.Text
        Me.VersionInfo = New ProgressHelper().Ver
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Dim area = list.RectangleToScreen(list.ClientRectangle)
        Me.Location = New Point(area.Left + (area.Width - Me.Width) \ 2, area.Top + (area.Height - Me.Height) \ 2)
    End Sub
End Class
