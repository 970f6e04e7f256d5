' Shows a Crystal report in a viewer and lets the user change the printer or page layout, or
' export the report in one of several formats and email it. Each export menu handler runs the same
' steps in a fixed order. GetMessageData collects message details if needed, ChangeFileExtension
' fixes the output file name in SendMailOpts.DiskOptions, VerifyEmailToSend checks recipients, and
' ExportReportData exports through cmlCrystal and sends the mail. The caller must set
' SendMailOpts, SMTP, ConnClass and SelectionFormula before an export. On close, the form can
' delete the file named by the DiskFileDestinationOptions property.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class frmViewerEmail

    Private _exportPath As String = My.Computer.FileSystem.SpecialDirectories.Temp
    ''' <summary>
    ''' Created up front, so form_close's Nothing check passes unless a caller assigns Nothing. Its
    ''' DiskFileName is the only file form_close deletes.
    ''' </summary>
    Private _diskFileDestinationOptions As New CrystalDecisions.Shared.DiskFileDestinationOptions
    Private _exportOptions As ExportOptions
    Private _selectedNoFormat As Boolean = False
    ''' <summary>
    ''' Shared message state (recipients, copy list, subject, body, client type and disk options),
    ''' read and changed by every export handler and by the message dialog.
    ''' </summary>
    Private _sendmailopts As New SendMailOptions
    ''' <summary>
    ''' Stays Nothing until the SMTP property is set. It is passed unchanged to cmlCrystal for
    ''' loading, export and the SMTP send.
    ''' </summary>
    Private _smtpopts As Smtp
    ''' <summary>
    ''' Defaults to False, so form_close deletes nothing unless a caller opts in.
    ''' </summary>
    Private _deletedestinationfile As Boolean

    Private _connClass As TWO.Connection.Connection
    Private _selectionFormula As String

#Region "Connection Class Property"

    'property for connection class
    Public Property SelectionFormula() As String
        Get
            Return _selectionFormula
        End Get
        Set(ByVal value As String)
            ' Copied onto the cmlCrystal exporter in ExportReportData; it is not applied to the
            ' report the viewer shows.
            _selectionFormula = value
        End Set
    End Property

    Public Property ConnClass() As TWO.Connection.Connection
        Get
            Return _connClass
        End Get
        Set(ByVal value As TWO.Connection.Connection)
            ' Used by ExportReportData both for loadFile and to build the connection info applied
            ' to the exported report and its subreports.
            _connClass = value
        End Set
    End Property

#End Region

#Region " Delete Destination File Property "

    Public Property DeleteDestinationFile() As Boolean
        Get
            Return _deletedestinationfile
        End Get
        Set(ByVal value As Boolean)
            ' Read only by form_close when the form has closed.
            _deletedestinationfile = value
        End Set
    End Property

#End Region

#Region " Get Properties "

    Public Property DiskFileDestinationOptions() As DiskFileDestinationOptions
        Get
            Return _diskFileDestinationOptions
        End Get
        Set(ByVal value As DiskFileDestinationOptions)
            ' Replacing this object changes which file form_close deletes; assigning Nothing turns
            ' deletion off.
            _diskFileDestinationOptions = value
        End Set
    End Property


    Public Property SMTP() As Smtp
        Get
            Return _smtpopts
        End Get
        Set(ByVal value As Smtp)
            ' Nothing until assigned; every export and send path hands this value to cmlCrystal.
            _smtpopts = value
        End Set
    End Property


    Public Property SendMailOpts() As SendMailOptions
        Get
            Return Me._sendmailopts
        End Get
        Set(ByVal value As SendMailOptions)
            ' Replacing the object swaps all recipients, message text, client type and disk
            ' options at once.
            Me._sendmailopts = value
        End Set
    End Property

#End Region

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

  
    ''' <summary>
    ''' ReportSource must hold a ReportDocument; the cast and the PrintOptions access are not
    ''' guarded here, so any other source fails before a dialog appears.
    ''' </summary>
    Private Sub PrinterSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrinterSetupToolStripMenuItem.Click

        Dim vrpt As ReportDocument = CType(CrystalReportViewerEmail.ReportSource, ReportDocument)
        Dim vPrintOpts As PrintOptions = vrpt.PrintOptions
        ' Seeds the shared dialog settings from the report, so the dialog opens on the report's
        ' current printer and layout.
        vPrintOpts.CopyTo(PrintDialog1.PrinterSettings, PageSetupDialog1.PageSettings)
        Dim vPrintDialog As New PrintDialog
        vPrintDialog.AllowCurrentPage = True
        vPrintDialog.AllowSelection = True
        vPrintDialog.AllowSomePages = True

        ' The report changes only on OK; on cancel the report options and PrintDialog1 stay as
        ' they were.
        If vPrintDialog.ShowDialog = DialogResult.OK Then
            vPrintOpts.CopyFrom(vPrintDialog.PrinterSettings, PageSetupDialog1.PageSettings)
            ' Cloned so PrintDialog1 keeps its own settings after vPrintDialog is disposed below.
            PrintDialog1.PrinterSettings = CType(vPrintDialog.PrinterSettings.Clone, System.Drawing.Printing.PrinterSettings)
            PrintDialog1.AllowCurrentPage = True
            PrintDialog1.AllowSelection = True
            PrintDialog1.AllowSomePages = True
            vPrintOpts.PrinterName = vPrintDialog.PrinterSettings.PrinterName
            ' Re-renders the report so the viewer shows pages laid out for the newly chosen
            ' printer.
            CrystalReportViewerEmail.RefreshReport()

        End If

        ' Reached on both the OK and the cancel path.
        vPrintDialog.Dispose()
    End Sub

   
    ''' <summary>
    ''' Uses the form's shared dialogs, so a printer chosen earlier in PrinterSetup is what the page
    ''' setup starts from.
    ''' </summary>
    Private Sub PageSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PageSetupToolStripMenuItem.Click

        Dim vRpt As ReportDocument = CType(CrystalReportViewerEmail.ReportSource, ReportDocument)
        Dim vPrintOpts As PrintOptions = vRpt.PrintOptions

        vPrintOpts.CopyTo(PrintDialog1.PrinterSettings, PageSetupDialog1.PageSettings)

        If PageSetupDialog1.ShowDialog() = DialogResult.OK Then
            ' Printer and page settings both come from PageSetupDialog1, which may carry printer
            ' changes made inside the page setup dialog.
            vPrintOpts.CopyFrom(PageSetupDialog1.PrinterSettings, PageSetupDialog1.PageSettings)
            ' Keeps the parameter values already entered, so the refresh does not prompt for them
            ' again.
            CrystalReportViewerEmail.ReuseParameterValuesOnRefresh = True
            ' Calls the control's Refresh, not RefreshReport as the printer handler does.
            CrystalReportViewerEmail.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Every export handler uses this order. GetMessageData runs first so recipients typed into the
    ''' dialog exist when VerifyEmailToSend checks them. ChangeFileExtension runs before
    ''' ExportReportData because the export reads the file name it writes. Any exception ends the
    ''' attempt with an error box, and nothing is sent.
    ''' </summary>
    Private Sub CrystalReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrystalReportToolStripMenuItem.Click
        Try
            Dim exporttype As cmlCrystal.TypeOutput = cmlCrystal.TypeOutput.Crystal
            GetMessageData()
            ChangeFileExtension(exporttype, SendMailOpts.DiskOptions.DiskFileName)
            ' VerifyEmailToSend returns True or throws, so on missing recipients the user sees its
            ' own message rather than this one.
            If VerifyEmailToSend() = False Then
                Throw New ApplicationException("Could not verify email structure.  Send mail aborted.")
            End If
            ExportReportData(exporttype)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as the Crystal handler; the output file gets the .xls extension.
    ''' </summary>
    Private Sub ExcelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelToolStripMenuItem.Click
        Try
            Dim exporttype As cmlCrystal.TypeOutput = cmlCrystal.TypeOutput.Excel
            GetMessageData()
            ChangeFileExtension(exporttype, SendMailOpts.DiskOptions.DiskFileName)
            If VerifyEmailToSend() = False Then
                Throw New ApplicationException("Could not verify email structure.  Send mail aborted.")
            End If
            ExportReportData(exporttype)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow, with the ExcelData output type. It also gets .xls, so it writes to the same name
    ''' an Excel export would.
    ''' </summary>
    Private Sub ExcelRecordsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelRecordsToolStripMenuItem.Click
        Try
            Dim exporttype As cmlCrystal.TypeOutput = cmlCrystal.TypeOutput.ExcelData
            GetMessageData()
            ChangeFileExtension(exporttype, SendMailOpts.DiskOptions.DiskFileName)
            If VerifyEmailToSend() = False Then
                Throw New ApplicationException("Could not verify email structure.  Send mail aborted.")
            End If
            ExportReportData(exporttype)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow; the output file gets .pdf.
    ''' </summary>
    Private Sub PDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PDFToolStripMenuItem.Click
        Try
            Dim exporttype As cmlCrystal.TypeOutput = cmlCrystal.TypeOutput.PDF
            GetMessageData()
            ChangeFileExtension(exporttype, SendMailOpts.DiskOptions.DiskFileName)
            If VerifyEmailToSend() = False Then
                Throw New ApplicationException("Could not verify email structure.  Send mail aborted.")
            End If
            ExportReportData(exporttype)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow; the output file gets .rtf.
    ''' </summary>
    Private Sub RTFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RTFToolStripMenuItem.Click
        Try
            Dim exporttype As cmlCrystal.TypeOutput = cmlCrystal.TypeOutput.RTF
            GetMessageData()
            ChangeFileExtension(exporttype, SendMailOpts.DiskOptions.DiskFileName)
            If VerifyEmailToSend() = False Then
                Throw New ApplicationException("Could not verify email structure.  Send mail aborted.")
            End If
            ExportReportData(exporttype)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow; the output file gets .xml.
    ''' </summary>
    Private Sub XMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XMLToolStripMenuItem.Click
        Try
            Dim exporttype As cmlCrystal.TypeOutput = cmlCrystal.TypeOutput.XML
            GetMessageData()
            ChangeFileExtension(exporttype, SendMailOpts.DiskOptions.DiskFileName)
            If VerifyEmailToSend() = False Then
                Throw New ApplicationException("Could not verify email structure.  Send mail aborted.")
            End If
            ExportReportData(exporttype)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow; the output file gets .txt, the same name a Text export uses.
    ''' </summary>
    Private Sub TabToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabToolStripMenuItem.Click
        Try
            Dim exporttype As cmlCrystal.TypeOutput = cmlCrystal.TypeOutput.Tab
            GetMessageData()
            ChangeFileExtension(exporttype, SendMailOpts.DiskOptions.DiskFileName)
            If VerifyEmailToSend() = False Then
                Throw New ApplicationException("Could not verify email structure.  Send mail aborted.")
            End If
            ExportReportData(exporttype)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow; the output file gets .csv.
    ''' </summary>
    Private Sub CommaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CommaToolStripMenuItem.Click
        Try
            Dim exporttype As cmlCrystal.TypeOutput = cmlCrystal.TypeOutput.Comma
            GetMessageData()
            ChangeFileExtension(exporttype, SendMailOpts.DiskOptions.DiskFileName)
            If VerifyEmailToSend() = False Then
                Throw New ApplicationException("Could not verify email structure.  Send mail aborted.")
            End If
            ExportReportData(exporttype)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow; the output file gets .txt, shared with the Tab export.
    ''' </summary>
    Private Sub TextToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextToolStripMenuItem.Click
        Try
            Dim exporttype As cmlCrystal.TypeOutput = cmlCrystal.TypeOutput.Text
            GetMessageData()
            ChangeFileExtension(exporttype, SendMailOpts.DiskOptions.DiskFileName)
            If VerifyEmailToSend() = False Then
                Throw New ApplicationException("Could not verify email structure.  Send mail aborted.")
            End If
            ExportReportData(exporttype)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same flow; the output file gets .doc.
    ''' </summary>
    Private Sub WordToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WordToolStripMenuItem.Click
        Try
            Dim exporttype As cmlCrystal.TypeOutput = cmlCrystal.TypeOutput.Word
            GetMessageData()
            ChangeFileExtension(exporttype, SendMailOpts.DiskOptions.DiskFileName)
            If VerifyEmailToSend() = False Then
                Throw New ApplicationException("Could not verify email structure.  Send mail aborted.")
            End If
            ExportReportData(exporttype)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Export Report data to send mail output
    ''' </summary>
    ''' <param name="exportType"></param>
    Private Sub ExportReportData(ByVal exportType As cmlCrystal.TypeOutput)
        ' Builds a fresh exporter for each call. It loads the file, connection, parameters and
        ' company data, writes the output in the chosen format, then mails it. The Finally block
        ' disposes the exporter whether the export and send succeed or not.
        Dim vExport As New cmlCrystal
        Try
            vExport.Filename = SendMailOpts.DiskOptions.DiskFileName
            ' Works on a clone, so the selection formula and connection changes made for the
            ' export are applied to a copy rather than the document the viewer displays.
            vExport.ReportDocument = CType(CType(CrystalReportViewerEmail.ReportSource, ReportDocument).Clone, ReportDocument)
            vExport.SelectionFormula = Me.SelectionFormula

            vExport.loadFile(Me.ConnClass, Me.SMTP)
            ' Parameters and company data are taken from the viewer's own document, not from the
            ' clone.
            vExport.loadParms(CType(CrystalReportViewerEmail.ReportSource, ReportDocument))

            'Set the connection info for the reportdocument object and it's subreports
            Dim connInfo As ConnectionInfo = vExport.setConnectionForReport(Me.ConnClass)

            'populate the company data table for reportDocument / sub reports
            vExport.populateCompanyData(connInfo, CType(CrystalReportViewerEmail.ReportSource, ReportDocument))

            ' Any type not listed falls back to PDF, matching the .pdf fallback in
            ' ChangeFileExtension.
            Select Case exportType
                Case cmlCrystal.TypeOutput.Comma
                    vExport.exportReportTextComma(SMTP)
                Case cmlCrystal.TypeOutput.Crystal
                    vExport.exportReportCrystal(SMTP)
                Case cmlCrystal.TypeOutput.Excel
                    vExport.exportReportExcel(SMTP)
                Case cmlCrystal.TypeOutput.ExcelData
                    vExport.exportReportExcelData(SMTP)
                Case cmlCrystal.TypeOutput.PDF
                    vExport.exportReportPDF(SMTP)
                Case cmlCrystal.TypeOutput.RTF
                    vExport.exportReportRTF(SMTP)
                Case cmlCrystal.TypeOutput.Tab
                    vExport.exportReportTextTab(SMTP)
                Case cmlCrystal.TypeOutput.Text
                    vExport.exportReportText(SMTP)
                Case cmlCrystal.TypeOutput.Word
                    vExport.exportReportWord(SMTP)
                Case cmlCrystal.TypeOutput.XML
                    vExport.exportReportXML(SMTP)
                Case Else
                    vExport.exportReportPDF(SMTP)
            End Select

            ' Only eNoActiveClient goes to the SMTP send; every other client value is handed to
            ' the Outlook path.
            If Me.SendMailOpts.EmailClient = cmlCrystal.eEmailClientType.eNoActiveClient Then
                cmlCrystal.SendMailOutSMTP(Me.SendMailOpts, Me.SMTP, False)
            Else
                cmlCrystal.SendMailOutOutlook(Me.SendMailOpts)
            End If

        Catch ex As Exception
            ' Rethrown to the calling menu handler, which shows the message in an error box.
            Throw ex
        Finally
            vExport.Dispose()
            vExport = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' User get a form to enter in optional email message
    ''' </summary>			  
    Private Sub GetMessageData()
        ' Shows the dialog only when no recipients are set. VB string equality treats Nothing as
        ' equal to String.Empty, so a Nothing Recipients also opens it. When recipients already
        ' exist, the stored subject and body are sent as they are.
        Dim vDetailForm As MessageForm
        Try
            If Me.SendMailOpts.Recipients = String.Empty Then
                Try
                    vDetailForm = New MessageForm
                    vDetailForm.txtSendTo.Text = Me.SendMailOpts.Recipients
                    vDetailForm.txtCarbonCopy.Text = Me.SendMailOpts.CarbonCopy
                    vDetailForm.txtMessageBody.DocumentText = Me.SendMailOpts.MailBodyMessage
                    vDetailForm.txtSubject.Text = Me.SendMailOpts.Subject
                    ' Preset to True so values are copied back only if the form clears the flag;
                    ' any other way of closing the dialog leaves SendMailOpts unchanged.
                    vDetailForm.Canceled = True
                    vDetailForm.ShowDialog()
                    If vDetailForm.Canceled = False Then
                        Me.SendMailOpts.Recipients = vDetailForm.txtSendTo.Text
                        Me.SendMailOpts.CarbonCopy = vDetailForm.txtCarbonCopy.Text
                        Me.SendMailOpts.MailBodyMessage = vDetailForm.txtMessageBody.DocumentText
                        Me.SendMailOpts.Subject = vDetailForm.txtSubject.Text
                    End If
                    vDetailForm.Close()
                Catch ex As Exception
                    ' Errors in the dialog step are shown and swallowed, so the caller goes on to
                    ' VerifyEmailToSend, which then rejects a still-empty recipient list.
                    MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    ' vDetailForm stays Nothing if the constructor throws, so the check avoids a
                    ' second exception here.
                    If vDetailForm IsNot Nothing Then vDetailForm.Dispose()
                End Try
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Verify the email structure to send output
    ''' </summary>
    ''' <returns></returns>
    Private Function VerifyEmailToSend() As Boolean
        ' Returns True or throws; it never returns False. It also switches an eNoActiveClient
        ' setting to eSMTP as a side effect. Recipients are checked only for null or empty, not
        ' passed through IsValidEmail.
        Try
            If Me.SendMailOpts.EmailClient = cmlCrystal.eEmailClientType.eNoActiveClient Then
                Me.SendMailOpts.EmailClient = cmlCrystal.eEmailClientType.eSMTP
            End If
            If String.IsNullOrEmpty(Me.SendMailOpts.Recipients) Then
                Throw New ApplicationException("There are no email recipients.  Email cannot be sent")
            End If
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' filename is ByVal, so the temp name substituted below does not reach the caller; the result
    ''' goes only to SendMailOpts.DiskOptions.DiskFileName. With an empty name, GetTempFileName
    ''' gives a path such as Temp\tmp1A2B.tmp, and a PDF export then writes Temp\tmp1A2B.pdf.
    ''' </summary>
    Private Sub ChangeFileExtension(ByVal fileType As cmlCrystal.TypeOutput, ByVal filename As String)
        Try
            If String.IsNullOrEmpty(filename) Then filename = My.Computer.FileSystem.GetTempFileName()
            Select Case fileType
                Case cmlCrystal.TypeOutput.Comma
                    ' Both arguments are strings, so this resolves to the String-returning
                    ' overload below, not back to this Sub.
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".csv", filename)
                Case cmlCrystal.TypeOutput.Crystal
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".rpt", filename)
                Case cmlCrystal.TypeOutput.Excel
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".xls", filename)
                ' ExcelData shares .xls with Excel, and Tab shares .txt with Text below.
                Case cmlCrystal.TypeOutput.ExcelData
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".xls", filename)
                Case cmlCrystal.TypeOutput.PDF
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".pdf", filename)
                Case cmlCrystal.TypeOutput.RTF
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".rtf", filename)
                Case cmlCrystal.TypeOutput.Tab
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".txt", filename)
                Case cmlCrystal.TypeOutput.Text
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".txt", filename)
                Case cmlCrystal.TypeOutput.Word
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".doc", filename)
                Case cmlCrystal.TypeOutput.XML
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".xml", filename)
                ' Unknown types get .pdf, consistent with the PDF fallback in ExportReportData.
                Case Else
                    Me.SendMailOpts.DiskOptions.DiskFileName = ChangeFileExtension(".pdf", filename)
            End Select
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Change the file extension to extension type
    ''' </summary>
    ''' <param name="ext"></param>
    ''' <param name="filename"></param>
    ''' <returns></returns>
    Private Function ChangeFileExtension(ByVal ext As String, ByVal filename As String) As String
        ' Only the last extension is replaced: "C:\out\a.b.rpt" with ".pdf" gives
        ' "C:\out\a.b.pdf". A bare name has an empty directory, so "report.rpt" becomes
        ' "report.pdf" with no path.
        Try
            Dim dir As String        'directory that filename lives in
            dir = System.IO.Path.GetDirectoryName(filename)
            Return System.IO.Path.Combine(dir, System.IO.Path.GetFileNameWithoutExtension(filename) + ext)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Sends with the current SendMailOpts without exporting, prompting or checking recipients. It
    ''' uses the same client rule as ExportReportData.
    ''' </summary>
    Private Sub SendNowToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SendNowToolStripMenuItem.Click
        If Me.SendMailOpts.EmailClient = cmlCrystal.eEmailClientType.eNoActiveClient Then
            cmlCrystal.SendMailOutSMTP(Me.SendMailOpts, Me.SMTP, False)
        Else
            cmlCrystal.SendMailOutOutlook(Me.SendMailOpts)
        End If
    End Sub

    ''' <summary>
    ''' verify valid email structure
    ''' </summary>
    ''' <param name="tEmail"></param>
    ''' <returns></returns>
    Friend Shared Function IsValidEmail(ByVal tEmail As String) As Boolean

        Try
            ' use built in .NET class to validate the email
            Dim regex As New System.Text.RegularExpressions.Regex("^[a-zA-Z][\w\.-]*[a-zA-Z0-9]@[a-zA-Z0-9][\w\.-]*[a-zA-Z0-9]\.[a-zA-Z][a-zA-Z\.]*[a-zA-Z]" & "$")
            If regex.IsMatch(tEmail) Then
                Return True
            Else
                regex = New System.Text.RegularExpressions.Regex("^[_a-z0-9-]+(\.[_a-z0-9-]+)*@[a-z0-9-]+(\.[a-z0-9-]+)*(\.[a-z]{2,4})$")
                Return regex.IsMatch(tEmail)
            End If
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#Region " Remove Blank Lines "

    ''' <summary>
    ''' Remove Blank Lines at beginning of report
    ''' </summary>
    ''' <param name="nFilename"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function removeBlankTextLines(ByVal nFilename As String) As Integer
        ' Rewrites the whole tab-delimited file, not only its start. Each record is parsed with
        ' whitespace trimming and quote removal, then rejoined with tabs, so a line reading "  a
        ' \t b" comes out as "a\tb". Records are staged in a temp file before they replace the
        ' original. It returns 0 whenever it does not throw.
        Dim tFirstEntry As Boolean
        Dim vTmpFileName As String = Nothing
        Try
            tFirstEntry = False ' set switch for detecting blank lines
            vTmpFileName = System.IO.Path.GetTempFileName
            Const vAppend As String = vbTab
            Using vStreamWriter As New System.IO.StreamWriter(vTmpFileName), vTextFieldParser As New Microsoft.VisualBasic.FileIO.TextFieldParser(nFilename)

                With vTextFieldParser
                    .SetDelimiters(vbTab)
                    .TextFieldType = FileIO.FieldType.Delimited
                    .TrimWhiteSpace = True
                    .HasFieldsEnclosedInQuotes = True
                    Dim vBuilder As New System.Text.StringBuilder
                    Dim vFields As String() = Nothing
                    While Not .EndOfData
                        Try

                            vBuilder = New System.Text.StringBuilder
                            vFields = .ReadFields ' read fields (current line)

                            ' A record whose first field equals CR LF is dropped from the output.
                            If vFields(0) = ControlChars.CrLf Then
                                Continue While
                            End If

                            ' Marks the first field so it is written without a leading tab; every
                            ' later field gets one.
                            tFirstEntry = True
                            For x As Integer = 1 To vFields.Length

                                If tFirstEntry = True Then
                                    vBuilder.Append(vFields(x - 1))
                                    tFirstEntry = False
                                Else
                                    vBuilder.Append(vAppend + vFields(x - 1))
                                End If
                            Next
                            'write text line in tmp file 
                            vStreamWriter.WriteLine(vBuilder)
                        Catch ex As Exception
                            'Continue through
                        End Try

                    End While

                    'close the tmp file
                    vStreamWriter.Close()
                End With
            End Using
            ' Runs only after the Using block has closed the parser, which still holds nFilename
            ' open until then. The copy then overwrites the original.
            System.IO.File.Copy(vTmpFileName, nFilename, True)
            System.IO.File.Delete(vTmpFileName)

        Catch ex As Exception
            ' On failure the temp file is removed. The original stays unchanged unless the failure
            ' came after the copy.
            If vTmpFileName IsNot Nothing AndAlso System.IO.File.Exists(vTmpFileName) Then System.IO.File.Delete(vTmpFileName)
            Throw ex
        End Try
        Return 0
    End Function

#End Region

#Region " Form Close Event "

    ''' <summary>
    ''' Deletes the file only when all three hold: DeleteDestinationFile is True, the options object
    ''' exists, and the file exists. Errors are shown rather than raised, since the form has already
    ''' closed.
    ''' </summary>
    Public Sub form_close(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            If Me.DeleteDestinationFile = True Then
                If Me._diskFileDestinationOptions IsNot Nothing Then
                    If System.IO.File.Exists(Me._diskFileDestinationOptions.DiskFileName) = True Then
                        System.IO.File.Delete(Me._diskFileDestinationOptions.DiskFileName)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Lets the user edit recipients, copy list, subject and body at any time. GetMessageData, by
    ''' contrast, prompts only when there are no recipients.
    ''' </summary>
    Private Sub MessageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MessageToolStripMenuItem.Click
        Dim vDetailForm As MessageForm
        Try
            ' The body goes in through the constructor instead of being set on txtMessageBody as
            ' GetMessageData does.
            vDetailForm = New MessageForm(Me.SendMailOpts.MailBodyMessage)
            vDetailForm.txtSendTo.Text = Me.SendMailOpts.Recipients
            vDetailForm.txtCarbonCopy.Text = Me.SendMailOpts.CarbonCopy
            vDetailForm.txtSubject.Text = Me.SendMailOpts.Subject
            vDetailForm.Canceled = True
            vDetailForm.ShowDialog()
            ' As in GetMessageData, values are copied back only when the form has cleared
            ' Canceled.
            If vDetailForm.Canceled = False Then
                Me.SendMailOpts.Recipients = vDetailForm.txtSendTo.Text
                Me.SendMailOpts.CarbonCopy = vDetailForm.txtCarbonCopy.Text
                Me.SendMailOpts.MailBodyMessage = vDetailForm.txtMessageBody.DocumentText
                Me.SendMailOpts.Subject = vDetailForm.txtSubject.Text
            End If
            vDetailForm.Dispose()
            vDetailForm.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
