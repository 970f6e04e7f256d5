Imports System.Configuration
Imports System.Data.SqlClient
Imports ECRViewer2010
Imports Microsoft.Win32
Imports TWO.Authentication

''' <summary>
''' Does what the ERP does as ECRViewer2010's COM caller, with the settings in ECRViewerHost.exe.config:
''' finds the document's report, loads, logs on, saves, prints and previews it, lists its
''' parameters and tables, exports it to every format, and mails it with the message of
''' its e-mail template by SMTP and by Outlook, then opens the e-mail viewer window.
''' </summary>
Module Program
    ''' <summary>
    ''' Every setting below is read from appSettings by key; a key absent from the config file reads
    ''' as Nothing.
    ''' </summary>
    Private ReadOnly S As Specialized.NameValueCollection = ConfigurationManager.AppSettings

    <STAThread>
    Sub Main()
        ' As the ERP does, errors in its windows' events are reported and the window stays.
        AddHandler Application.ThreadException, Sub(o, e) Console.WriteLine("(window error: {0})", e.Exception.Message)
        ' A relative OutputFolder is resolved against the working directory, and CreateDirectory
        ' does nothing when the folder already exists, so reruns reuse it.
        Dim outDir = Path.GetFullPath(S("OutputFolder"))
        Directory.CreateDirectory(outDir)

        ' The ERP's DSN, as the ODBC administrator would have written it.
        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\ODBC\ODBC.INI\" & S("Dsn"))
            ' The key named by the Dsn setting is created when absent. Server takes DsnServer, and
            ' Driver takes the client DLL's path.
            key.SetValue("Server", S("DsnServer"))
            key.SetValue("Driver", "C:\Windows\system32\sqlncli.dll")
        End Using
        Using key = Registry.LocalMachine.CreateSubKey("SOFTWARE\ODBC\ODBCINST.INI\SQL Native Client")
            key.SetValue("Driver", "C:\Windows\system32\sqlncli.dll")
        End Using
        ' Server holds the DSN name, not a host, just as the login panel puts its data-source box
        ' text there. Init runs once the fields are set.
        Dim conn As New TWO.Connection.Connection With {.Server = S("Dsn"), .User = S("User"),
            .Password = Security.ConvertToSecureString(S("Password")), .Database = S("CompanyDatabase")}
        conn.Init()

        ' The report file for the customer's document.
        Dim finder As New CrystalInvoiceHelper With {.ConnCls = conn, .ControlID = S("CustomerID"), .ReportName = S("ReportName"),
            .ReportType = CInt(S("ReportType")), .DictID = CInt(S("DictID")), .UseDefaultReport = 1}
        ' The report path comes from the finder's settings. MessageID, printed next, is used later
        ' to pick the e-mail template.
        Dim source = finder.getReportSource()
        Console.WriteLine("E5 report file: {0} (message {1}, auto send {2})", source, finder.MessageID, finder.AutoSendEmail)
        If source Is Nothing Then Throw New ApplicationException("No report set up in TWO04905 for " & S("CustomerID"))
        source = Path.GetFullPath(source)

        ' Load, log on, save and print, then what the report asks for.
        Dim viewer As New CRViewer With {.ReportSource = source, .DSN = S("Dsn"), .UserID = S("User"), .Password = S("Password"),
            .GPDatabase = S("CompanyDatabase"), .ReportTitle = "Invoice " & S("DocumentNumber"),
            .SelectionFormula = "{SOP10100.SOPNUMBE} = '" & S("DocumentNumber") & "'"}
        viewer.CompanyData.Name = "Fabrikam, Inc."
        viewer.CompanyData.City = "Sammamish"
        viewer.LoadReport()
        Dim prompts As New CRViewer.ParameterPrompts, types As New CRViewer.ParameterTypes, tables As New CRViewer.TablesList
        prompts.loadReport(viewer) : types.loadReport(viewer) : tables.loadReport(viewer)
        ' Prompts and types are keyed alike: each parameter's key gives its prompt by position and
        ' its type by lookup.
        For i = 0 To prompts.Count - 1
            Console.WriteLine("E2 parameter {0}: ""{1}"" type {2}", prompts.KeyAt(i), prompts.ElementAt(i), types(prompts.KeyAt(i)))
        Next
        For i = 0 To tables.Count - 1
            Console.WriteLine("E2 table {0}", tables.Item(i))
        Next
        ' The document number is set as the @SOPNUMBE value only after the lists are printed, and
        ' before saving and printing.
        prompts.SetParmValue(viewer, "@SOPNUMBE", S("DocumentNumber"))
        viewer.Save(Path.Combine(outDir, "saved.rpt"), True)
        ' With PrintToScreen False, Show prints instead of previewing. The print folder in the
        ' message comes from CRYSTAL_PRINT_DIR, which this host only reads.
        viewer.PrintToScreen = False
        viewer.Show()
        Console.WriteLine("E1 saved {0}, printed to {1}", Path.Combine(outDir, "saved.rpt"), Environment.GetEnvironmentVariable("CRYSTAL_PRINT_DIR"))
        viewer.PrintToScreen = True
        viewer.Show()

        ' Every export format, the file named from tokens.
        Dim smtp = ReadSmtpSetup(conn)
        ' Each TypeOutput value gets its own export object built by NewExport, so no setting
        ' carries over between formats.
        For Each fmt As cmlCrystal.TypeOutput In [Enum].GetValues(GetType(cmlCrystal.TypeOutput))
            Dim export = NewExport(source, fmt)
            export.DestinationType = cmlCrystal.TypeDestination.File
            export.ExportToFile = True
            ' The extension table is indexed by the format's value less one: a value of 1 picks
            ' rpt and 4 picks pdf. So it has one entry for each value from 1 to 10.
            Dim ext = {"rpt", "xls", "xls", "pdf", "rtf", "txt", "doc", "xml", "txt", "csv"}(fmt - 1)
            export.Filename = Path.Combine(outDir, "[@DOCID]-[@ID]-" & fmt.ToString() & "-[@YYYY][@MM][@DD]." & ext)
            export.Init()
            export.openFile(conn, smtp)
            Console.WriteLine("E3 exported {0}", export.Filename)
        Next

        ' The message of the report's e-mail template, mailed by SMTP and by Outlook.
        Dim message As New MessageHelper With {.ConnCls = conn}
        ' A nonzero result from getMessage is treated as a missing template and stops the host.
        If message.getMessage(finder.MessageID) <> 0 Then Throw New ApplicationException("No e-mail template " & finder.MessageID)
        ' Dictionary, open-document flag and document number are set before Subject and Body are
        ' read below. That one subject and body then serve both mail clients.
        message.DicID = CInt(S("DictID"))
        message.OpenDocument = True
        message.ControlID = S("DocumentNumber")
        Dim subject = message.Subject, body = message.Body
        Console.WriteLine("E4 subject: {0}{1}E4 body: {2}", subject, vbCrLf, body)
        ' The same PDF report is mailed once by each client, each with AutoSendEmail set and with
        ' the client's name in the file name, so the two files stay apart.
        For Each client In {cmlCrystal.TypeEmailClient.SMTP, cmlCrystal.TypeEmailClient.Outlook}
            Dim mail = NewExport(source, cmlCrystal.TypeOutput.PDF)
            mail.DestinationType = cmlCrystal.TypeDestination.eMail
            mail.EmailClient = client
            mail.AutoSendEmail = True
            mail.ExportToFile = True
            mail.EmailRecipientString = S("MailTo")
            mail.EmailSubject = subject
            mail.EmailMessage = body
            mail.EmailLogLocation = Path.Combine(outDir, "email.log")
            mail.Filename = Path.Combine(outDir, "mail-" & client.ToString() & "-[@ID].pdf")
            mail.Init()
            mail.openFile(conn, smtp)
            Console.WriteLine("E4 mailed {0} by {1}", mail.Filename, client)
        Next

        ' The e-mail viewer window (Email menu, Send Now, Message).
        Dim window = NewExport(source, cmlCrystal.TypeOutput.PDF)
        ' This export keeps ExportToFile False and sets no e-mail client. Its openFile opens the
        ' e-mail viewer window named above.
        window.DestinationType = cmlCrystal.TypeDestination.File
        window.ExportToFile = False
        window.EmailRecipientString = S("MailTo")
        window.EmailSubject = subject
        window.EmailMessage = body
        window.EmailLogLocation = Path.Combine(outDir, "email.log")
        window.Filename = Path.Combine(outDir, "viewer-[@ID].pdf")
        window.Init()
        window.openFile(conn, smtp)

        ' The host pumps window messages until every form is closed, sleeping 20 ms between passes
        ' so the wait does not spin the processor. Closing the last window ends the run.
        Do While Application.OpenForms.Count > 0
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    Private Function NewExport(ByVal source As String, ByVal fmt As cmlCrystal.TypeOutput) As cmlCrystal
        ' OutputType is the format's numeric value as text. The two pipe-separated lists pair up
        ' by position: @SOPNUMBE with the document number, @SOPTYPE with the document type.
        Dim export As New cmlCrystal With {.CrystalReportSource = source, .OutputType = CStr(CInt(fmt)),
            .DocumentID = S("DocumentType"), .ControlID = S("DocumentNumber"),
            .DictionaryKeys = "@SOPNUMBE|@SOPTYPE", .DictionaryValues = S("DocumentNumber") & "|" & S("DocumentType")}
        export.CompanyData.Name = "Fabrikam, Inc."
        export.populateParmDictionary()
        Return export
    End Function

    ''' <summary>The SMTP account from the ERP's e-mail setup (TWO04900).</summary>
    Private Function ReadSmtpSetup(ByVal conn As TWO.Connection.Connection) As Smtp
        Using db As New SqlConnection(TWO.Data.Connectivity.CreateConnectionString(conn.Server, conn.User, conn.Password, conn.Database, False) & ";Password=" & S("Password"))
            db.Open()
            Dim cmd As New SqlCommand("SELECT SMTP_ServerID, SMTP_PortID, SMTP_UserID, SMTP_eMailAddress, SMTP_EnableSSL FROM TWO04900 WHERE SETUPKEY = @key", db)
            cmd.Parameters.AddWithValue("@key", 1)
            Using r = cmd.ExecuteReader()
                If Not r.Read() Then Throw New ApplicationException("No SMTP setup in TWO04900")
                ' Columns are read by position in the SELECT's order and text is trimmed.
                ' SmtpEnableSsl is True only when the stored value is 1.
                Return New Smtp With {.SmtpServer = r.GetString(0).Trim(), .SmtpPort = r.GetString(1).Trim(), .SmtpUser = r.GetString(2).Trim(),
                    .SentFromAddress = r.GetString(3).Trim(), .SmtpEnableSsl = CInt(r(4)) = 1, .SmtpPassword = ""}
            End Using
        End Using
    End Function
End Module
