' Holds the settings for emailing an exported report: the To, Cc and Bcc addresses, subject, body,
' export format, Crystal Reports disk destination options, and several flags. Each address list is
' stored internally as an ArrayList but read and written as one semicolon-delimited string. The
' setters split that string and trim each part, and the getters join the parts back together. Copy
' pushes a subset of these settings onto another instance through its public setters, so the
' target parses the address strings again and keeps its own lists.
Imports TWO.[Shared].Common
Imports CrystalDecisions.Shared
''' <summary>
''' The ComClass attribute exposes this class, its public properties and Copy to COM callers.
''' </summary>
<Microsoft.VisualBasic.ComClass()> Public Class SendMailOptions
    ''' <summary>
    ''' Each list holds trimmed address strings in the order they were given. Only the matching
    ''' string property fills or reads its list.
    ''' </summary>
    Private _recipientList As New ArrayList()
    Private _carboncopylist As New ArrayList()
    Private _blindcarboncopy As New ArrayList()
    Private _exportFormat As Short
    Private _diskoptions As DiskFileDestinationOptions
    Private _subject As String
    Private _mailBodyMessage As String
    Private _autosendemail As Boolean
    ''' <summary>
    ''' Starts at 0 until a caller sets it. This class gives no meaning to the number.
    ''' </summary>
    Private _emailclient As Integer = 0
    Private _emailsendloglocatioon As String
    Private _controlid As String
    Private _savetofile As Boolean
    Private _documentid As String
    Private _debugFakeSend As Boolean
    Private _saveEmailAsDraft As Boolean

    Public Property SaveEmailAsDraft As Boolean
        Get
            Return _saveEmailAsDraft
        End Get
        Set(value As Boolean)
            _saveEmailAsDraft = value
        End Set
    End Property

    Public Property DebugFakeSend As Boolean
        Get
            Return _debugFakeSend
        End Get
        Set(value As Boolean)
            _debugFakeSend = value
        End Set
    End Property
    Public Property DocumentID As String
        Get
            Return _documentid
        End Get
        Set(value As String)
            _documentid = value
        End Set
    End Property

    Public Property SaveToFile As Boolean
        Get
            Return _savetofile
        End Get
        Set(value As Boolean)
            _savetofile = value
        End Set
    End Property
    ''' <summary>
    ''' Reads as "a;b" when the list holds "a" and "b". The loop builds "a;b;", and Substring then
    ''' removes only the final semicolon. An empty list returns String.Empty.
    ''' </summary>
    Public Property BlindCarbonCopy As String
        Get
            Dim addresses As String = String.Empty
            For Each address As Object In _blindcarboncopy
                addresses &= address.ToString.Trim + ";"
            Next
            If Not String.IsNullOrEmpty(addresses) Then
                Return addresses.Trim.Substring(0, Len(addresses.Trim) - 1)
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            ' Clearing first means each assignment replaces the whole list instead of adding to
            ' it. Nothing or "" leaves the list empty.
            _blindcarboncopy.Clear()
            If String.IsNullOrEmpty(value) Then
                _blindcarboncopy.Clear()
            Else
                ' Split keeps empty segments, and none are removed. For example, "a; ;b;" stores
                ' "a", "", "b" and "", which reads back as "a;;b;".
                Dim recipientArray As String() = Split(value, ";")
                For Each recipientItm As String In recipientArray
                    _blindcarboncopy.Add(recipientItm.Trim)
                Next
            End If
        End Set

    End Property

    Public Property ControlID As String
        Get
            Return _controlid
        End Get
        Set(value As String)
            _controlid = value
        End Set
    End Property
    Public Property EmailSendLogLocation As String
        Get
            Return _emailsendloglocatioon
        End Get
        Set(value As String)
            _emailsendloglocatioon = value
        End Set
    End Property
    Public Property EmailClient As Integer
        Get
            Return _emailclient
        End Get
        Set(value As Integer)
            _emailclient = value
        End Set
    End Property
    Public Property AutoSend As Boolean
        Get
            Return _autosendemail
        End Get
        Set(value As Boolean)
            _autosendemail = value
        End Set
    End Property
    ''' <summary>
    ''' Joins and splits the same way as BlindCarbonCopy, but uses its own list.
    ''' </summary>
    Public Property CarbonCopy As String
        Get
            Dim addresses As String = String.Empty
            For Each address As Object In _carboncopylist
                addresses &= address.ToString.Trim + ";"
            Next
            If Not String.IsNullOrEmpty(addresses) Then
                Return addresses.Trim.Substring(0, Len(addresses.Trim) - 1)
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            _carboncopylist.Clear()
            If String.IsNullOrEmpty(value) Then
                _carboncopylist.Clear()
            Else
                Dim recipientArray As String() = Split(value, ";")
                For Each recipientItm As String In recipientArray
                    _carboncopylist.Add(recipientItm.Trim)
                Next
            End If
        End Set
    End Property
    Public Property MailBodyMessage As String
        Get
            Return _mailBodyMessage
        End Get
        Set(value As String)
            ' The value goes through IsNull, with String.Empty as the second argument, before it
            ' is stored. Subject is handled the same way.
            _mailBodyMessage = IsNull(Of String)(value, String.Empty)
        End Set
    End Property
    Public Property Subject As String
        Get
            Return _subject
        End Get
        Set(value As String)
            _subject = IsNull(Of String)(value, String.Empty)
        End Set
    End Property
    ''' <summary>
    ''' Holds a reference to the Crystal Reports disk destination settings object.
    ''' </summary>
    Public Property DiskOptions As DiskFileDestinationOptions
        Get
            Return _diskoptions
        End Get
        Set(value As DiskFileDestinationOptions)
            _diskoptions = value
        End Set
    End Property
    Public Property ExportFormat As Short
        Get
            Return _exportFormat
        End Get
        Set(value As Short)
            _exportFormat = value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same semicolon join and split as BlindCarbonCopy. For example, setting " x@y ; z@w
    ''' " stores "x@y" and "z@w", which read back as "x@y;z@w".
    ''' </summary>
    Public Property Recipients As String
        Get
            Dim addresses As String = String.Empty
            For Each address As Object In _recipientList
                addresses &= address.ToString.Trim + ";"
            Next
            If Not String.IsNullOrEmpty(addresses) Then
                Return addresses.Trim.Substring(0, Len(addresses.Trim) - 1)
            Else
                Return String.Empty
            End If
        End Get
        Set(value As String)
            _recipientList.Clear()
            If String.IsNullOrEmpty(value) Then
                _recipientList.Clear()
            Else
                Dim recipientArray As String() = Split(value, ";")
                For Each recipientItm As String In recipientArray
                    _recipientList.Add(recipientItm.Trim)
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' Copies only the nine properties assigned below. BlindCarbonCopy, DebugFakeSend, DocumentID,
    ''' SaveToFile, ControlID and EmailSendLogLocation keep whatever values the target already had.
    ''' </summary>
    Public Sub Copy(ByRef nSendMailCls As SendMailOptions)
        nSendMailCls.AutoSend = Me.AutoSend
        ' The address string is read through the getter here and split again by the target's
        ' setter, so the two instances never share an address list.
        nSendMailCls.CarbonCopy = Me.CarbonCopy
        ' DiskFileDestinationOptions is a class, so both instances end up pointing to the same
        ' options object. A change made through either one shows in the other.
        nSendMailCls.DiskOptions = Me.DiskOptions
        nSendMailCls.EmailClient = Me.EmailClient
        nSendMailCls.ExportFormat = Me.ExportFormat
        nSendMailCls.MailBodyMessage = Me.MailBodyMessage
        nSendMailCls.Recipients = Me.Recipients
        nSendMailCls.Subject = Me.Subject
        nSendMailCls.SaveEmailAsDraft = Me.SaveEmailAsDraft
    End Sub

End Class
