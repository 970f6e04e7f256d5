' Wraps an inner AccountNumberX1 box as a user control. Text reads and writes the inner box's
' text, and keystrokes into it are capped at MaxNumberOfChars (default 30). The inner box's
' TextChanged is re-raised as Text_Changed so callers can listen on this control instead.
' SeparatorChar is only stored and read back here.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.Controls
Public Class AccountNumber
#Region "Private Members"

    Private _maxnumberofchars As Integer = 30
    Private _seperatorChar As String
#End Region

#Region "Properties"
    Public Property SeparatorChar() As String
        Get
            Return _seperatorChar
        End Get
        Set(ByVal value As String)
            _seperatorChar = value
        End Set
    End Property

    Public Property MaxNumberOfChars() As Integer
        Get
            Return _maxnumberofchars
        End Get
        Set(ByVal value As Integer)
            _maxnumberofchars = value
        End Set
    End Property

    Public Overrides Property Text() As String
        Get
            Return AccountNumberX1.Text

        End Get
        Set(ByVal value As String)
            AccountNumberX1.Text = value

        End Set
    End Property

    '' handles

    Private Sub StringField_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles AccountNumberX1.KeyPress
        ' Passes the key to this control's own KeyPress listeners before the length check runs, so
        ' they also see keys that are rejected below.
        MyBase.OnKeyPress(e)
        ' Backspace and other control keys skip the cap, so text can still be deleted once it is
        ' full.
        If Char.IsControl(e.KeyChar) Then Return

        ''object has to be below this number
        If ((sender.text & e.KeyChar).length - sender.SelectionLength) > Me.MaxNumberOfChars Then
            Beep()
            e.Handled = True
        End If

    End Sub


    Public Class StringFieldEventArgs ' Class holding our event argument data.
        Inherits EventArgs

        Private _mstrmessage As String

        <Description("Message to display for this error")> _
        Public Property Message() As String
            Get
                Return (_mstrmessage)
            End Get
            Set(ByVal Value As String)
                _mstrmessage = Value
            End Set
        End Property

    End Class

    Public Event Text_Changed(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#Region "Events"

    Private Sub AccountNumberX1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AccountNumberX1.TextChanged
        ' The inner box is passed on as sender, not this control.
        RaiseEvent Text_Changed(sender, e)
    End Sub

#End Region
End Class
