Imports TestSupport

''' <summary>
''' Mail and report lookup through the stand-in database, seeded as the example host's database is
''' (examples/ECRViewerHost/seed-*.sql).
''' </summary>
Public Class DatabaseJobTests
    Implements IClassFixture(Of SqlServerFixture), IDisposable

    Private ReadOnly db As SqlServerFixture
    Private ReadOnly here As String = Path.GetDirectoryName(GetType(DatabaseJobTests).Assembly.Location)
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "ecrdbtests-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The flag is Shared, so the seed scripts run once in the test process even though xunit makes
    ''' a new instance for each test.
    ''' </summary>
    Private Shared seeded As Boolean

    Public Sub New(ByVal fixture As SqlServerFixture)
        db = fixture
        If Not seeded Then
            ' The system database is seeded before the company one, and the flag is set only after
            ' both scripts succeed, so a failed seed is tried again by the next test.
            db.RunSqlFile(Path.Combine(here, "seed", "seed-system.sql"), SqlServerFixture.SystemDatabase)
            db.RunSqlFile(Path.Combine(here, "seed", "seed-company.sql"))
            seeded = True
        End If
        ' Each instance gets its own temp folder under a new GUID, and Dispose deletes it with its
        ' contents.
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(dir, True)
    End Sub

    ''' <summary>
    ''' Builds a MessageHelper on a fresh connection and checks that getMessage finds the SOPINVOICE
    ''' message, returning 0. It then sets dictionary 1, the open-document flag and the control ID
    ''' whose data fills the placeholders.
    ''' </summary>
    Private Function Template(ByVal controlID As String) As MessageHelper
        Dim message As New MessageHelper With {.ConnCls = db.Connect()}
        Assert.Equal(0, message.getMessage("SOPINVOICE"))
        message.DicID = 1
        message.OpenDocument = True
        message.ControlID = controlID
        Return message
    End Function

    <Fact>
    Public Sub ReportSourceFoundForTheDocument()
        Dim finder As New CrystalInvoiceHelper With {.ConnCls = db.Connect(), .ControlID = "AARONFIT0001", .ReportName = "SOPINVOICE",
            .ReportType = 1, .DictID = 1, .UseDefaultReport = 1}
        ' With UseDefaultReport 1, the finder returns the report path together with the message ID
        ' and auto-send flag stored with it. An unknown report name gives Nothing, and an empty
        ' one throws.
        Assert.Equal("reports/SOPInvoice.rpt", finder.getReportSource())
        Assert.Equal("SOPINVOICE", finder.MessageID.Trim())
        Assert.True(finder.AutoSendEmail)

        finder.ReportName = "SOPRETURN"
        Assert.Null(finder.getReportSource())
        finder.ReportName = ""
        Assert.Throws(Of ArgumentException)(Function() finder.getReportSource())
    End Sub

    <Fact>
    Public Sub SmtpSendOfTheFilledTemplate()
        Dim message = Template("STDINV2001")
        Dim subject = message.Subject.TrimEnd(), body = message.Body
        Assert.Equal("Invoice STDINV2001 for Aaron Fitz Electrical", subject)
        Assert.Contains("Dear Aaron Fitz Electrical,", body)
        Assert.Contains("Erin Jackson, phone (425) 555-0100, erin.jackson@fabrikam.example", body)

        ' Port 0 lets the sink pick a free port, which is read back through sink.Port for the Smtp
        ' settings. Stop runs in Finally, so a failed assertion does not leave the sink listening.
        Dim sink As New SmtpSink(0, Path.Combine(dir, "sink"))
        sink.Start()
        Try
            Dim mail As New cmlCrystal With {.CrystalReportSource = Path.Combine(here, "reports", "SOPInvoice.rpt"), .OutputType = CStr(CInt(cmlCrystal.TypeOutput.PDF)),
                .DocumentID = "3", .ControlID = "STDINV2001", .DestinationType = cmlCrystal.TypeDestination.eMail, .EmailClient = cmlCrystal.TypeEmailClient.SMTP, .AutoSendEmail = True,
                .ExportToFile = True, .EmailRecipientString = "customer@example.com", .EmailSubject = subject, .EmailMessage = body,
                .EmailLogLocation = Path.Combine(dir, "email.log")}
            ' The [@ID] token is set after the initializer and before Init, and the received
            ' attachment name, STDINV2001.pdf, shows that it becomes the control ID.
            mail.Filename = Path.Combine(dir, "[@ID].pdf")
            mail.Init()
            ReportJobTests.DismissingDialogs(Sub() mail.openFile(db.Connect(), New Smtp With {.SmtpServer = "127.0.0.1", .SmtpPort = CStr(sink.Port),
                .SentFromAddress = "billing@fabrikam.example", .SmtpUser = "", .SmtpPassword = ""}))
            Dim received = sink.Messages.Single()
            Assert.Contains("Subject: Invoice STDINV2001 for Aaron Fitz Electrical", received)
            Assert.Contains("Dear Aaron Fitz Electrical,", received)
            Assert.Contains("content-disposition: attachment; filename=STDINV2001.pdf", received)
        Finally
            sink.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub PlaceholdersWithoutDataStay()
        ' STDINV9999 has no seeded data, so both the {%...%} and the [%...%] placeholders are left
        ' as written.
        Dim message = Template("STDINV9999")
        Assert.Equal("Invoice {%Document Number%} for {%Customer Name%}", message.Subject.TrimEnd())
        Assert.Contains("[%Salesperson Name%], phone [%Salesperson Phone%]", message.Body)
        ' No Salesperson ID field is defined for another dictionary: the text stays.
        Dim other = Template("STDINV2001")
        other.DicID = 2
        Assert.Contains("[%Salesperson Name%], phone [%Salesperson Phone%]", other.Body)
    End Sub
End Class
