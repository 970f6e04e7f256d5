' The tests show windows and close each other's dialogs: one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Load, print, parameters, export and the mail paths, through the library as its COM caller drives it.</summary>
Public Class ReportJobTests
    Implements IDisposable

    ''' <summary>
    ''' This temp folder belongs to one instance. The constructor creates it and Dispose deletes it
    ''' with its contents, and the print, export and mail output of each test is kept under it.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "ecrtests-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The report is read from the reports folder beside the test assembly.
    ''' </summary>
    Private ReadOnly report As String = Path.Combine(Path.GetDirectoryName(GetType(ReportJobTests).Assembly.Location), "reports", "SOPInvoice.rpt")
    ''' <summary>
    ''' The connection uses fixed values for the DSN ECRTESTDSN. No server is started in this class,
    ''' and the export and mail tests hand this connection to openFile.
    ''' </summary>
    Private ReadOnly conn As New TWO.Connection.Connection With {.Server = "ECRTESTDSN", .User = "sa",
        .Password = TWO.Authentication.Security.ConvertToSecureString("pw"), .Database = "TWO"}

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    Private Function NewExport(ByVal fmt As cmlCrystal.TypeOutput) As cmlCrystal
        ' Keys and values are pipe-separated lists paired by position, so @SOPNUMBE gets
        ' STDINV2001 and @SOPTYPE gets 3. The tests expect [@ID] in a file name to become
        ' STDINV2001, not the control ID with its slash and dot.
        Dim export As New cmlCrystal With {.CrystalReportSource = report, .OutputType = CStr(CInt(fmt)), .DocumentID = "3",
            .ControlID = "STD/INV.2001", .DictionaryKeys = "@SOPNUMBE|@SOPTYPE", .DictionaryValues = "STDINV2001|3"}
        export.CompanyData.Name = "Fabrikam"
        ' This is called after the keys, values and company name are set. The exports checked
        ' below show both the @SOPNUMBE value and the CompanyName formula it fed.
        export.populateParmDictionary()
        Return export
    End Function

    ''' <summary>Closes each message box the work shows (the library confirms sends with one).</summary>
    Friend Shared Sub DismissingDialogs(ByVal work As Action)
        ' A WinForms Timer ticks on the thread that runs work, so it fires only while work pumps
        ' messages, as a modal message box does. Each tick, every 200 ms, closes at most one modal
        ' form.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   ' Exit For ends the loop right after Close, because closing a
                                   ' form changes Application.OpenForms while it is being
                                   ' enumerated.
                                   If f.Modal Then f.Close() : Exit For
                               Next
                           End Sub
        t.Start()
        Try
            work()
        Finally
            ' The timer is stopped in Finally so that it cannot close dialogs belonging to a later
            ' test.
            t.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub LoadLogOnAndPrint()
        ' CRYSTAL_PRINT_DIR names the folder where the print output lands as .prn text, and Single
        ' below expects exactly one such file.
        Environment.SetEnvironmentVariable("CRYSTAL_PRINT_DIR", dir)
        Dim viewer As New CRViewer With {.ReportSource = report, .DSN = "ECRDSN", .UserID = "sa", .Password = "pw", .GPDatabase = "TWO",
            .ReportTitle = "Invoice STDINV2001", .SelectionFormula = "{SOP10100.SOPNUMBE} = 'STDINV2001'"}
        viewer.CompanyData.City = "Sammamish"
        viewer.LoadReport()
        viewer.Show()
        Dim printed = File.ReadAllText(Directory.GetFiles(dir, "*.prn").Single())
        Assert.Contains("Title: Invoice STDINV2001", printed)
        Assert.Contains("Table: SOP10100 | TWO.dbo.SOP10100 | logon server=ECRDSN database=TWO user=sa", printed)
        Assert.Contains("Table: SOPInvoiceHeader | TWO.dbo.SOPInvoiceHeader", printed)
        Assert.Contains("Formula: CompanyCity | ""Sammamish""", printed)
        Assert.Contains("  Formula: IsSubReport | True", printed)
    End Sub

    <Fact>
    Public Sub ParametersAndTablesForTheCaller()
        Dim viewer As New CRViewer With {.ReportSource = report, .DSN = "ECRDSN", .UserID = "sa", .Password = "pw", .GPDatabase = "TWO"}
        viewer.LoadReport()
        Dim prompts As New CRViewer.ParameterPrompts, types As New CRViewer.ParameterTypes, tables As New CRViewer.TablesList
        ' prompts.loadReport returns an empty string when it succeeds. All three collections are
        ' filled from the loaded viewer, so LoadReport must run first.
        Assert.Equal("", prompts.loadReport(viewer))
        types.loadReport(viewer)
        tables.loadReport(viewer)
        Assert.Equal("Enter the invoice number", prompts("@SOPNUMBE"))
        Assert.Equal(CInt(CRViewer.ParameterPrompts.ParmTypes.NumberField), types("@SOPTYPE"))
        ' Order matters: the expected list is compared item by item with the tables read by index,
        ' from 0 to Count - 1.
        Assert.Equal({"SOP10100", "RM00101", "SOPInvoiceHeader", "SOP10200"}, Enumerable.Range(0, tables.Count).Select(Function(i) CStr(tables.Item(i))))
    End Sub

    <Fact>
    Public Sub ExportNamesTheFileFromItsTokens()
        Dim export = NewExport(cmlCrystal.TypeOutput.PDF)
        export.DestinationType = cmlCrystal.TypeDestination.File
        export.ExportToFile = True
        ' [@docid] becomes DocumentID 3, [@ID] becomes STDINV2001, [@YYYY] the four-digit year,
        ' [@YY] the year's last two digits and [@YYYYMMDD] today's date. The out folder is never
        ' created here, so the export has to create it for the read below to succeed.
        export.Filename = Path.Combine(dir, "out", "inv-[@docid]-[@ID]-[@YYYY]-[@YY]-[@YYYYMMDD].pdf")
        export.Init()
        export.openFile(conn, New Smtp())
        Dim expected = Path.Combine(dir, "out", "inv-3-STDINV2001-" & Now.Year & "-" & (Now.Year Mod 100).ToString("00") & "-" & Now.ToString("yyyyMMdd") & ".pdf")
        ' Filename is read back after openFile and holds the resolved path with its tokens
        ' replaced.
        Assert.Equal(expected, export.Filename)
        Dim text = File.ReadAllText(expected)
        Assert.Contains("Format: PortableDocFormat", text)
        Assert.Contains("Parameter: @SOPNUMBE | Enter the invoice number | StringField | STDINV2001", text)
        Assert.Contains("Formula: CompanyName | ""Fabrikam""", text)
    End Sub

    <Fact>
    Public Sub EachFormatAndItsRules()
        Dim written = New Dictionary(Of cmlCrystal.TypeOutput, String)
        ' Each TypeOutput value is exported to its own file named after the value, and the text is
        ' kept by format for the checks that follow.
        For Each fmt As cmlCrystal.TypeOutput In [Enum].GetValues(GetType(cmlCrystal.TypeOutput))
            Dim export = NewExport(fmt)
            export.DestinationType = cmlCrystal.TypeDestination.File
            export.ExportToFile = True
            export.Filename = Path.Combine(dir, fmt.ToString() & ".out")
            export.Init()
            export.openFile(conn, New Smtp())
            written(fmt) = File.ReadAllText(export.Filename)
        Next
        Assert.Contains("Format: ExcelRecord", written(cmlCrystal.TypeOutput.ExcelData))
        Assert.Contains("Format: WordForWindows", written(cmlCrystal.TypeOutput.Word))
        ' The tab export is rewritten without the quotes round its fields.
        Assert.Contains("Format" & vbTab & "TabSeperatedText", written(cmlCrystal.TypeOutput.Tab))
        Assert.DoesNotContain("""Format""", written(cmlCrystal.TypeOutput.Tab))
        Assert.Contains("""Format"",""CharacterSeparatedValues""", written(cmlCrystal.TypeOutput.Comma))

        ' Not kept as a file, the export is shown in the viewer, its report still open.
        Dim shown = NewExport(cmlCrystal.TypeOutput.Excel)
        shown.DestinationType = cmlCrystal.TypeDestination.File
        shown.Filename = Path.Combine(dir, "shown.xls")
        shown.Init()
        shown.openFile(conn, New Smtp())
        ' Single expects exactly one open frmViewerEmail. It is closed before the next step so
        ' that the later lookup in this class still finds only one.
        Dim viewer = Application.OpenForms.OfType(Of frmViewerEmail)().Single()
        Assert.True(CType(viewer.Controls.OfType(Of CrystalDecisions.Windows.Forms.CrystalReportViewer)().Single().ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).IsLoaded)
        viewer.Close()

        ' An e-mail destination without recipients exports nothing; output types outside 1-10 are refused.
        Dim noMail = NewExport(cmlCrystal.TypeOutput.Word)
        noMail.DestinationType = cmlCrystal.TypeDestination.eMail
        noMail.Filename = Path.Combine(dir, "nomail.doc")
        noMail.Init()
        noMail.openFile(conn, New Smtp())
        Assert.False(File.Exists(noMail.Filename))
        Dim bad = NewExport(cmlCrystal.TypeOutput.PDF)
        ' Init is not called for this export, so the range check on 11 happens in openFile, which
        ' throws a plain Exception naming the value.
        bad.OutputType = "11"
        bad.DestinationType = cmlCrystal.TypeDestination.File
        bad.Filename = Path.Combine(dir, "bad.pdf")
        Assert.Equal("File output type invalid: 11", Assert.Throws(Of Exception)(Sub() bad.openFile(conn, New Smtp())).Message)
        ' A name instead of a number fails earlier, in Init, with an ArgumentException.
        bad.OutputType = "PDF"
        Assert.Throws(Of ArgumentException)(Sub() bad.Init())
    End Sub

    <Fact>
    Public Sub OutlookSendIsWrittenToItsFolder()
        ' OUTLOOK_MAIL_DIR gives the folder where the Outlook send is written, and the message
        ' lands in its sent subfolder, which must hold exactly one file.
        Environment.SetEnvironmentVariable("OUTLOOK_MAIL_DIR", Path.Combine(dir, "outlook"))
        Dim mail = NewExport(cmlCrystal.TypeOutput.RTF)
        mail.DestinationType = cmlCrystal.TypeDestination.eMail
        mail.EmailClient = cmlCrystal.TypeEmailClient.Outlook
        mail.AutoSendEmail = True
        mail.EmailRecipientString = "customer@example.com"
        mail.EmailCCRecipients = "sales@example.com"
        mail.EmailSubject = "Invoice STDINV2001"
        mail.EmailMessage = "Your invoice"
        mail.EmailLogLocation = Path.Combine(dir, "email.log")
        ' [@ID] resolves to STDINV2001, which is why the sent message names its attachment
        ' STDINV2001.rtf.
        mail.Filename = Path.Combine(dir, "[@ID].rtf")
        mail.Init()
        mail.openFile(conn, New Smtp())
        Dim sent = File.ReadAllText(Directory.GetFiles(Path.Combine(dir, "outlook", "sent")).Single())
        Assert.Contains("Subject: Invoice STDINV2001", sent)
        Assert.Contains("Cc: sales@example.com", sent)
        Assert.Contains("name=STDINV2001.rtf", sent)
        ' Sent without ExportToFile, the exported file is deleted.
        Assert.False(File.Exists(mail.Filename))
    End Sub

    <Fact>
    Public Sub ViewerOpenedForSmtp_EmailMenuPdfGoesBySmtp()
        ' The Outlook folder is set only so that the last check can prove SMTP was used: after the
        ' send, that folder must not exist.
        Environment.SetEnvironmentVariable("OUTLOOK_MAIL_DIR", Path.Combine(dir, "outlook"))
        Dim sink As New SmtpSink(0, Path.Combine(dir, "sink"))
        sink.Start()
        Try
            Dim mail = NewExport(cmlCrystal.TypeOutput.PDF)
            mail.DestinationType = cmlCrystal.TypeDestination.eMail
            ' AutoSendEmail is left unset, so openFile opens the viewer rather than sending, and
            ' the mail goes out only when the Email > PDF menu item is clicked.
            mail.EmailClient = cmlCrystal.TypeEmailClient.SMTP
            mail.EmailRecipientString = "customer@example.com"
            mail.EmailSubject = "Invoice STDINV2001"
            mail.EmailLogLocation = Path.Combine(dir, "email.log")
            mail.Filename = Path.Combine(dir, "[@ID].pdf")
            mail.Init()
            mail.openFile(conn, New Smtp With {.SmtpServer = "127.0.0.1", .SmtpPort = CStr(sink.Port), .SentFromAddress = "billing@fabrikam.example", .SmtpUser = "", .SmtpPassword = ""})
            Dim viewer = Application.OpenForms.OfType(Of frmViewerEmail)().Single()
            Dim email = viewer.MainMenuStrip.Items.OfType(Of ToolStripMenuItem)().Single(Function(i) i.Text = "Email")
            ' PerformClick runs the send on this thread, so the confirmation box it shows is
            ' closed by DismissingDialogs.
            DismissingDialogs(Sub() email.DropDownItems.OfType(Of ToolStripMenuItem)().Single(Function(i) i.Text = "PDF").PerformClick())
            viewer.Close()

            Assert.Contains("filename=STDINV2001.pdf", sink.Messages.Single())
            Assert.False(Directory.Exists(Path.Combine(dir, "outlook")))
        Finally
            sink.Stop()
        End Try
    End Sub
End Class
