' Dialog for reviewing an email before sending: it shows Message in an editable HTML body, checks
' the To and CC address boxes, and sets Canceled for the caller to read after the form closes.
' Message has to be set before Load runs, which the one-argument constructor does. Address
' checking relies on frmViewerEmail.IsValidEmail.
Imports System.Text.RegularExpressions
Imports System.ComponentModel
Imports Microsoft.VisualBasic.ControlChars
Public Class MessageForm

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Sub New(message As String)

        ' Set before InitializeComponent so the value is already in place when Load builds the
        ' body.
        Me.Message = message
        InitializeComponent()

    End Sub


    Public Property Message As String
    ''' <summary>
    ''' False after a successful Save and True after Cancel. Closing the form any other way leaves
    ''' it unchanged, which is False for a new form.
    ''' </summary>
    Public Property Canceled As Boolean


#Region "BUTTON EVENTS"
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            If txtSendTo.Text = String.Empty Then
                ' Thrown only to reach the local Catch, which shows the message and leaves the
                ' form open.
                Throw New Exception("The sender cannot be blank")
            Else
                Me.Canceled = False
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Canceled = True
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Handles both the To and CC boxes. An empty box passes validation.
    ''' </summary>
    Private Sub txtSendTo_Validating(sender As Object, e As CancelEventArgs) Handles txtSendTo.Validating, txtCarbonCopy.Validating
        Dim tb As TextBox
        Dim addrslist As String()
        Dim sAddress As String
        Try

            tb = CType(sender, TextBox)

            If tb.Text = String.Empty Then
                e.Cancel = False
                Exit Sub
            End If

            '---parse the To address---
            Dim spliter As String = ";|,"
            addrslist = Regex.Split(tb.Text.ToLower(), spliter)
            For Each sAddress In addrslist
                If Not frmViewerEmail.IsValidEmail(sAddress) Then
                    ' OK moves on to the next address. Cancel sets e.Cancel, which keeps focus in
                    ' the box, and the throw ends the loop so the error is shown once.
                    If MessageBox.Show(String.Concat(sAddress, " of " & tb.Text & " does not appear to be valid.  Continue?"), "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                        e.Cancel = True
                        Throw New Exception(tb.Text + " Is not a valid email address.")
                    End If
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    Private Sub MessageForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim xns As System.Xml.Linq.XNamespace
        Dim eHtml, eBody, eDiv, eId As System.Xml.Linq.XName
        Dim xRoot As System.Xml.Linq.XElement
        Dim oHtml As HtmlDocument

        ' The empty namespace makes the elements serialize without an xmlns attribute.
        xns = ""
        eHtml = xns.GetName("html")
        eBody = xns.GetName("body")
        eDiv = xns.GetName("div")
        eId = xns.GetName("id")

        Try
            ' Loads a blank page and pumps messages so that Document exists before OpenNew is
            ' called.
            txtMessageBody.Navigate("about:blank")
            Application.DoEvents()

            oHtml = txtMessageBody.Document.OpenNew(False)

            ' Message is added as text, so XElement escapes it: "<b>" is written as "&lt;b&gt;"
            ' and appears literally.
            xRoot = New System.Xml.Linq.XElement(eHtml)
            xRoot.Add(
                    New System.Xml.Linq.XElement(eBody,
                             New System.Xml.Linq.XElement(eDiv,
                                    New System.Xml.Linq.XAttribute(eId, "editable"),
                                    Message)))

            oHtml.Write(xRoot.ToString())

            ' Turning on design mode through the underlying ActiveX document makes the whole page
            ' editable.
            txtMessageBody.ActiveXInstance.Document.DesignMode = "On"

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
