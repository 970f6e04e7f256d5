' Event data carrying an error message for a numeric field. Message is stored unchecked and stays
' Nothing until it is assigned.
Imports System.ComponentModel
Public Class NumericFieldEventArgs
    Inherits EventArgs

    Private _mstrmessage As String

    <Description("Message to display for this error")> Public Property Message() As String
        Get
            Return _mstrmessage
        End Get
        Set(ByVal value As String)
            _mstrmessage = value
        End Set
    End Property
End Class
