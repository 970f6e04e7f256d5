''' <summary>
''' Exposes this class to COM through the ComClass attribute with fixed class, interface and events
''' GUIDs; its one method only shows a message box.
''' </summary>
<Microsoft.VisualBasic.ComClass("23c851b7-e548-44b1-931c-178b584d5eb8", "6d150acb-4091-4fbd-af7d-bf10bd86b7ac", "ebd4275d-80ca-4e47-80ee-7523321bfef3")> _
Public Class ProgressClass

#Region "ComRegisterFunction"
#End Region

#Region "COM GUIDs"
    ''' <summary>
    ''' These three constants repeat the GUIDs given in the ComClass attribute, so changing one
    ''' requires changing the other.
    ''' </summary>
    Public Const ClassId As String = "23c851b7-e548-44b1-931c-178b584d5eb8"
    Public Const InterfaceId As String = "6d150acb-4091-4fbd-af7d-bf10bd86b7ac"
    Public Const EventsId As String = "ebd4275d-80ca-4e47-80ee-7523321bfef3"
#End Region

    Public Sub starthere()
        MsgBox("Don't actually call starthere, read starthere")
    End Sub

End Class
