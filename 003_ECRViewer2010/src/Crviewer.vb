' Wraps a Crystal Reports ReportDocument for COM clients. Callers set the connection, file and
' display properties, then call LoadReport to open the file, log every table onto the target
' database and fill company formula fields. After that, Show views or prints the report and Save
' writes it to disk. All of these work on the shared _reportDocument field, which the nested
' ParameterPrompts, ParameterTypes and TablesList classes also read in their loadReport functions.
' DSNtoConnStr separately turns an ODBC DSN into a SQL Server connection string wrapped in
' connClass, and the remaining functions are small helpers for dates, version text and password
' encryption.
Imports System.Reflection
Imports CrystalDecisions.CrystalReports.Engine
Imports two.Connection
Imports System.IO
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports Microsoft.Win32

<Microsoft.VisualBasic.ComClass(CRViewer.ClassId, CRViewer.InterfaceId, CRViewer.EventsId)> Partial Public Class CRViewer
    Private _reportSource As String
    ''' <summary>
    ''' Created with the instance and shared by LoadReport, Show, Save and the nested list classes;
    ''' replacing it through the ReportDocument property changes what all of them work on.
    ''' </summary>
    Private _reportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Private _reporttitle As String
    Private _userid As String
    Private _password As String
    Private _database As String
    Private _dsn As String
    Private _selectionFormula As String
    Private _useauthSecurity As Boolean
    Private _printtoscreen As Boolean
    Private _discardsaveddata As Boolean
    Private _companydata As New Company
    ''' <summary>
    ''' Defaults to True, so LoadReport rewrites table logons unless a caller turns this off first.
    ''' </summary>
    Private _logontodb As Boolean = True
    ''' <summary>
    ''' One viewer form per CRViewer; Show fills and displays this same form instance each time it
    ''' is called.
    ''' </summary>
    Private myForm As New frmViewer

    ''' <summary>
    ''' These three GUIDs are passed to the ComClass attribute on this class as its COM class,
    ''' interface and events identifiers.
    ''' </summary>
    Public Const ClassId As String = "30529101-50c5-435b-9c3f-94a6a8d8ea51"
    Public Const InterfaceId As String = "bb1a94a4-58c8-4420-ba30-0c6d0f6a8024"
    Public Const EventsId As String = "21c9d259-3c07-4cf2-8049-029295e54147"

    Public Property LogonToDB() As Boolean
        Get
            Return _logontodb
        End Get
        Set(ByVal value As Boolean)
            _logontodb = value
        End Set
    End Property
    Public Property CompanyData() As Company
        Get
            Return _companydata
        End Get
        Set(ByVal value As Company)
            _companydata = value
        End Set
    End Property
    Public Property DiscardSavedData() As Boolean
        Get
            Return _discardsaveddata
        End Get
        Set(ByVal value As Boolean)
            _discardsaveddata = value
        End Set
    End Property
    Public Property PrintToScreen() As Boolean
        Get
            Return _printtoscreen
        End Get
        Set(ByVal value As Boolean)
            _printtoscreen = value
        End Set
    End Property
    ''' <summary>
    ''' Asks the current document directly, so the result reflects the loaded file and not the
    ''' DiscardSavedData flag.
    ''' </summary>
    Public ReadOnly Property HasSavedData() As Boolean
        Get
            Return _reportDocument.HasSavedData
        End Get
    End Property

    ''' <summary>
    ''' Copied into ConnectionInfo.IntegratedSecurity by LoadReport; Show does not read it.
    ''' </summary>
    Public Property UseAthenticatedSec() As Boolean
        Get
            Return _useauthSecurity
        End Get
        Set(ByVal value As Boolean)
            _useauthSecurity = value
        End Set
    End Property
    ''' <summary>
    ''' Show and Save apply this only when it is not Nothing, and in a VB string comparison an empty
    ''' string also equals Nothing, so an empty formula leaves the report's own record selection in
    ''' place.
    ''' </summary>
    Public Property SelectionFormula() As String
        Get
            Return _selectionFormula
        End Get
        Set(ByVal value As String)
            _selectionFormula = value
        End Set
    End Property
    ''' <summary>
    ''' Used as the server name both in LoadReport's ConnectionInfo and in the Connection that Show
    ''' gives the viewer form.
    ''' </summary>
    Public Property DSN() As String
        Get
            Return _dsn
        End Get
        Set(ByVal value As String)
            _dsn = value
        End Set
    End Property
    Public Property Password() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property
    Public Property UserID() As String
        Get
            Return _userid
        End Get
        Set(ByVal value As String)
            _userid = value
        End Set
    End Property
    Public Property ReportTitle() As String
        Get
            Return _reporttitle
        End Get
        Set(ByVal value As String)
            _reporttitle = value
        End Set
    End Property
    ''' <summary>
    ''' Database name used for the logon and as the prefix of every table location rewritten by
    ''' SetDBLogonForReport.
    ''' </summary>
    Public Property GPDatabase() As String
        Get
            Return _database
        End Get
        Set(ByVal value As String)
            _database = value
        End Set
    End Property
    ''' <summary>
    ''' When this is empty or Nothing, LoadReport keeps whatever document ReportDocument already
    ''' holds instead of loading a file.
    ''' </summary>
    Public Property ReportSource() As String
        Get
            Return _reportSource
        End Get
        Set(ByVal value As String)
            _reportSource = value
        End Set
    End Property
    Public Property ReportDocument() As ReportDocument
        Get
            Return _reportDocument
        End Get
        Set(ByVal value As ReportDocument)
            _reportDocument = value
        End Set
    End Property


    ''' <summary>
    ''' The steps run in order: load the document, log its tables on, then fill company formulas,
    ''' because the later steps read the loaded definition. Any exception is shown in a message box
    ''' and swallowed after the splash closes, so the caller gets no error and the document may be
    ''' only partly set up.
    ''' </summary>
    Public Sub LoadReport()
        Dim spl As New SplashScreen1
        spl.Show("Loading Crystal Report...")
        Dim myConnectionInfo As New CrystalDecisions.Shared.ConnectionInfo
        Try
            If String.IsNullOrEmpty(ReportSource) Then
                ' This self-assignment leaves the current document unchanged, which lets a caller
                ' supply a ReportDocument object instead of a file path.
                _reportDocument = ReportDocument
            Else
                _reportDocument.Load(ReportSource)
            End If

            myConnectionInfo.ServerName = DSN
            myConnectionInfo.DatabaseName = GPDatabase
            myConnectionInfo.UserID = UserID
            myConnectionInfo.Password = Password
            myConnectionInfo.IntegratedSecurity = UseAthenticatedSec
            myConnectionInfo.AllowCustomConnection = True
            If LogonToDB Then
                SetDBLogonForReport(myConnectionInfo, _reportDocument)
            End If
            ' Runs whether or not LogonToDB is set.
            populateCompanyData(myConnectionInfo, _reportDocument)
        Catch ex As Exception
            MsgBox(ex.Message)
            spl.Close()
            spl.Dispose()
            Exit Sub
        End Try
        spl.Close()
        spl.Dispose()
    End Sub

    ''' <summary>
    ''' Logs on with ReportDocument.SetDatabaseLogon for the main report and for each subreport.
    ''' Unlike SetDBLogonForReport, it does not rewrite table locations or call VerifyDatabase.
    ''' </summary>
    Public Sub setDBLogonForReporta(ByVal myConnectionInfo As CrystalDecisions.Shared.ConnectionInfo, ByVal myReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)

        myReportDocument.SetDatabaseLogon(myConnectionInfo.UserID, myConnectionInfo.Password, myConnectionInfo.ServerName, myConnectionInfo.DatabaseName, True)

        Dim i As Integer = 0

        For i = 0 To myReportDocument.Subreports.Count - 1
            myReportDocument.Subreports.Item(i).SetDatabaseLogon(myConnectionInfo.UserID, myConnectionInfo.Password, myConnectionInfo.ServerName, myConnectionInfo.DatabaseName, True)
        Next

    End Sub

    ''' <summary>
    ''' Applies the connection to every table of the main report and of each subreport, then points
    ''' each table at DatabaseName.dbo.&lt;object&gt;. VerifyDatabase runs only after every location
    ''' has been rewritten.
    ''' </summary>
    Friend Shared Sub SetDBLogonForReport(ByVal myConnectionInfo As CrystalDecisions.Shared.ConnectionInfo, ByVal myReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)

        Dim myTables As CrystalDecisions.CrystalReports.Engine.Tables = myReportDocument.Database.Tables
        For Each myTable As CrystalDecisions.CrystalReports.Engine.Table In myTables
            Dim myTableLogonInfo As CrystalDecisions.Shared.TableLogOnInfo = myTable.LogOnInfo
            myTableLogonInfo.ConnectionInfo = myConnectionInfo
            myTable.ApplyLogOnInfo(myTableLogonInfo)

            ' Example with database Sales: a location that starts with Proc, or that equals the
            ' table name, say Orders, becomes Sales.dbo.Orders using the table name. Any other
            ' location, say vOrders on a table named Orders, is prefixed and becomes
            ' Sales.dbo.vOrders.
            If myTable.Location.ToString().StartsWith("Proc") Then
                myTable.Location = myConnectionInfo.DatabaseName & ".dbo." & myTable.Name
            ElseIf myTable.Location.ToString() = myTable.Name.ToString Then
                myTable.Location = myConnectionInfo.DatabaseName & ".dbo." & myTable.Name
            Else
                myTable.Location = myConnectionInfo.DatabaseName & ".dbo." & myTable.Location
            End If
        Next

        Dim i As Integer = 0
        For i = 0 To myReportDocument.Subreports.Count - 1
            Dim subDatabase As CrystalDecisions.CrystalReports.Engine.Database = myReportDocument.Subreports.Item(i).Database
            Dim subTables As CrystalDecisions.CrystalReports.Engine.Tables = subDatabase.Tables
            For Each myItem In subTables
                Dim myTableLogonInfo As CrystalDecisions.Shared.TableLogOnInfo = myItem.LogOnInfo
                ' Each subreport table gets its own cloned ConnectionInfo object rather than the
                ' one shared by the main-report tables.
                myTableLogonInfo.ConnectionInfo = myConnectionInfo.Clone
                myItem.ApplyLogOnInfo(myTableLogonInfo)
                myItem.LogOnInfo.ConnectionInfo = myConnectionInfo.Clone
                ' Same location rule as the main-report loop above.
                If myItem.Location.ToString.StartsWith("Proc") Then
                    myItem.Location = myConnectionInfo.DatabaseName & ".dbo." & myItem.Name
                ElseIf myItem.Location.ToString = myItem.Name.ToString Then
                    myItem.Location = myConnectionInfo.DatabaseName & ".dbo." & myItem.Name
                Else
                    myItem.Location = myConnectionInfo.DatabaseName & ".dbo." & myItem.Location
                End If
            Next
        Next
        myReportDocument.VerifyDatabase()
    End Sub

    ''' <summary>
    ''' Reads the DSN's server from HKLM\SOFTWARE\ODBC\ODBC.INI and the SQL Native Client driver
    ''' path from ODBCINST.INI, then builds a SqlClient connection string. Results, including
    ''' failures, come back in connClass: ErrNumber 0 with "Success", 1 when the driver path lacks
    ''' sqlncli.dll, or Err.Number after an exception, with ConnStr set to Nothing on each failure.
    ''' The registry reads run before the Try block, so errors there reach the caller as exceptions.
    ''' </summary>
    Shared Function DSNtoConnStr(ByVal nDSN As String,
                                 ByVal nUserID As String,
                                 ByVal nPassword As String,
                                 ByVal nDatabase As String) As connClass

        Dim mainRegKey As Microsoft.Win32.RegistryKey
        Dim driverRegKey As Microsoft.Win32.RegistryKey
        Dim tempServer As String
        Dim tempDriver As String
        ' The DSN is trimmed only for the key path, and the key is opened read-only.
        mainRegKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBC.INI\" & Trim(nDSN), False)
        driverRegKey = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\ODBC\ODBCINST.INI\SQL Native Client")
        tempServer = mainRegKey.GetValue("Server")
        tempDriver = driverRegKey.GetValue("Driver")
        mainRegKey.Close()
        driverRegKey.Close()
        Dim connObj As New connClass
        Try
            ' An empty database, DSN or server each raise an exception that the outer Catch turns
            ' into an error result.
            If String.IsNullOrEmpty(nDatabase) Then Throw New ArgumentNullException(nDatabase, "Database cannot be null or empty")
            If String.IsNullOrEmpty(nDSN) Then Throw New ArgumentNullException(nDatabase, "DSN cannot be null or empty")
            If String.IsNullOrEmpty(tempServer) Then Throw New ArgumentNullException(nDatabase, "The driver chosen does not support a sql server.")
            ' Only the SQL Native Client driver file is accepted; ErrNumber 1 reports this without
            ' an exception.
            If Not tempDriver.Contains("sqlncli.dll") Then
                connObj.ConnStr = Nothing
                connObj.ErrNumber = 1
                connObj.ErrMessage = "You must have the sql client driver installed on this machine for this application."
                Return connObj
            End If


            Dim sqlConnStr As New System.Data.SqlClient.SqlConnectionStringBuilder
            sqlConnStr("Server") = tempServer.Trim
            sqlConnStr("Database") = nDatabase.Trim
            ' SQL Server credentials are written only when both the password and the user ID are
            ' non-empty; otherwise neither is set.
            If String.IsNullOrEmpty(nPassword) Then
            Else
                If String.IsNullOrEmpty(nUserID) Then
                Else
                    'Us sql Server Security.
                    sqlConnStr("Integrated Security") = False
                    sqlConnStr.Password = nPassword.Trim
                    sqlConnStr.UserID = nUserID.Trim
                End If
            End If
            sqlConnStr("Persist Security Info") = False
            sqlConnStr("Application Name") = My.Application.Info.Title

            ' In VB an empty string equals Nothing, so an empty or missing password appends
            ' Integrated Security=SSPI. Example: user sa with an empty password gives a trusted
            ' connection with no user ID, while a password with an empty user ID gives neither
            ' credentials nor SSPI.
            If nPassword = Nothing Then 'Use trusted.
                connObj.ConnStr = sqlConnStr.ConnectionString
                connObj.ConnStr &= ";Integrated Security=SSPI"
            Else
                connObj.ConnStr = sqlConnStr.ConnectionString
            End If

            ' The inner Try only assigns properties; success returns from here with ErrNumber 0.
            Try
                connObj.Server = tempServer
                connObj.Database = nDatabase
                connObj.ErrMessage = "Success"
                connObj.ErrNumber = 0
                Return connObj

            Catch ex As Exception
                connObj.ErrMessage = ex.Message & " connStr=: " & connObj.ConnStr
                connObj.ErrNumber = Err.Number
                connObj.ConnStr = Nothing
                Return connObj
            End Try
        Catch ex As Exception
            connObj.ErrMessage = ex.Message & " connStr=: " & connObj.ConnStr
            connObj.ErrNumber = Err.Number
            connObj.ConnStr = Nothing
            Return connObj
        End Try
    End Function

    ''' <summary>
    ''' Builds a name-to-value map of CompanyFields. For every formula field of the report and its
    ''' subreports whose trimmed name is a CompanyFields name, it sets the formula text to the
    ''' matching Company property value in double quotes. The property name is the formula name with
    ''' every "Company" removed; if no such property exists, the formula is left unchanged.
    ''' </summary>
    Private Sub populateCompanyData(ByVal myConnectionInfo As CrystalDecisions.Shared.ConnectionInfo,
                                    ByVal myReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)

        Try
            ' Keys are enum member names, and TryGetValue uses the default case-sensitive
            ' comparer, so a formula named companycity does not match CompanyCity.
            Dim compVals = [Enum].GetValues(GetType(CompanyFields)).Cast(Of Integer).ToDictionary(Function(currentItem As Integer) [Enum].GetName(GetType(CompanyFields), currentItem))
            With myReportDocument
                For Each frmuFld As FormulaFieldDefinition In .DataDefinition.FormulaFields
                    Dim tmpInt As Integer = Nothing
                    If compVals.TryGetValue(frmuFld.Name.Trim, tmpInt) Then
                        Dim valProp As Reflection.PropertyInfo = Me.CompanyData.GetType().GetProperty(frmuFld.Name.Replace("Company", "").Trim)
                        Dim valForm As Object = [Enum].Parse(GetType(CompanyFields), frmuFld.Name.Trim, True)
                        If Not IsNothing(valProp) Then
                            ' Wrapping the value in ChrW(34) makes the text a Crystal string
                            ' literal: an ID of 12 gives the formula text "12" with the quotes.
                            frmuFld.Text = ChrW(34) & valProp.GetValue(CompanyData, Nothing) & ChrW(34)

                        End If

                    End If
                Next

                Dim repds As Subreports = .Subreports
                For Each subreport As ReportDocument In repds

                    For Each sFrmuFld As FormulaFieldDefinition In subreport.DataDefinition.FormulaFields
                        Dim tmpInt As Integer = Nothing
                        If compVals.TryGetValue(sFrmuFld.Name.Trim, tmpInt) Then
                            Dim valProp As Reflection.PropertyInfo = Me.CompanyData.GetType().GetProperty(sFrmuFld.Name.Replace("Company", "").Trim)
                            Dim valForm As Object = [Enum].Parse(GetType(CompanyFields), sFrmuFld.Name.Trim, True)
                            If Not IsNothing(valProp) Then
                                sFrmuFld.Text = ChrW(34) & valProp.GetValue(CompanyData, Nothing) & ChrW(34)

                            End If
                        End If
                        ' Every subreport formula named IsSubReport gets the text True, whether or
                        ' not it is a company field; the main report's formula of that name is not
                        ' touched.
                        If sFrmuFld.Name.Trim = "IsSubReport" Then
                            sFrmuFld.Text = "True"
                        End If

                    Next

                Next
            End With
        Catch ex As Exception
            ' Rethrows to LoadReport, whose Catch shows the message.
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Applies the stored selection, title and refresh options to the document, prepares the viewer
    ''' form's database connection and mail settings, then either displays the form or prints. It
    ''' reads _reportDocument as it stands, so LoadReport should run first. The splash closes in
    ''' Finally, and exceptions are not caught here, so they reach the caller.
    ''' </summary>
    Public Sub Show()
        Dim spl As New SplashScreen1
        spl.Show("Generating Crystal Report...")
        Try
        With Me
            If .SelectionFormula <> Nothing Then
                ._reportDocument.DataDefinition.RecordSelectionFormula = .SelectionFormula
                ' The form also gets its own copy of the formula, separate from the document.
                myForm.SelectionFormula = .SelectionFormula
            End If
            If .ReportTitle <> Nothing Then
                ._reportDocument.SummaryInfo.ReportTitle = .ReportTitle
            End If
            ' Refresh runs only when DiscardSavedData is set and the file actually has saved data.
            If .DiscardSavedData Then
                If ._reportDocument.HasSavedData Then
                    ._reportDocument.Refresh()
                End If
            End If
            ' The plain Password property is converted to a secure string for the form's
            ' connection, and Init is called on it before the form is shown.
            myForm.ConnClass = New Connection With {
                    .Database = GPDatabase,
                    .Server = DSN,
                    .Password = two.Authentication.Security.ConvertToSecureString(Password),
                    .User = UserID
                    }
            myForm.ConnClass.Init()
            myForm.SMTP = New Smtp()
            ' Mail defaults are an empty body and recipient list, the subject from ReportTitle,
            ' and saving to a temp file name, which GetTempFileName creates as an empty file. The
            ' send log goes to ECRLog.txt in the temp directory.
            myForm.SendMailOpts = New SendMailOptions() With {.MailBodyMessage = String.Empty,
                                                              .SaveToFile = True,
                                                              .Recipients = String.Empty,
                                                              .Subject = ReportTitle,
                                                              .DiskOptions = New DiskFileDestinationOptions With {.DiskFileName = My.Computer.FileSystem.GetTempFileName()},
                                                              .EmailSendLogLocation = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "ECRLog.txt")
                                                             }
            If .PrintToScreen Then
                myForm.CrystalReportViewerEmail.ReportSource = ._reportDocument
                myForm.Show()
                myForm.Refresh()
            Else
                ' One copy, not collated, pages 0 to 0, which Crystal treats as all pages; no form
                ' is shown in this branch.
                ._reportDocument.PrintToPrinter(1, False, 0, 0)
            End If
        End With
        Finally
        spl.Close()
        spl.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the document the same way as Show but leaves the form alone, then SaveAs writes the
    ''' report to nFilename. Saved data is included only when nSaveDataWithReport is True.
    ''' Exceptions are rethrown after the splash closes in Finally.
    ''' </summary>
    Public Sub Save(ByVal nFilename As String, ByVal nSaveDataWithReport As Boolean)
        Dim spl As New SplashScreen1
        spl.Show("Generating Crystal Report...")
        Try
            With Me
                If .SelectionFormula <> Nothing Then
                    ._reportDocument.DataDefinition.RecordSelectionFormula = .SelectionFormula
                End If
                If .ReportTitle <> Nothing Then
                    ._reportDocument.SummaryInfo.ReportTitle = .ReportTitle
                End If
                If .DiscardSavedData Then
                    If ._reportDocument.HasSavedData Then
                        ._reportDocument.Refresh()
                    End If
                End If

                ._reportDocument.SaveAs(nFilename, nSaveDataWithReport)
            End With
        Catch ex As Exception
            Throw ex
        Finally
            spl.Close()
            spl.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Clears references only. Later LoadReport, Show or Save calls on this instance have no
    ''' document to work on.
    ''' </summary>
    Public Sub Dispose()
        _reportDocument = Nothing
        _reportSource = Nothing
        _reporttitle = Nothing
        _useauthSecurity = Nothing
        _userid = Nothing
        _database = Nothing
        _dsn = Nothing
        _selectionFormula = Nothing
        _useauthSecurity = Nothing
        _printtoscreen = Nothing
        _selectionFormula = Nothing
        myForm = Nothing
    End Sub
    Function ShrtDateToLongDate(ByVal nDate As String) As String
        ' DateValue parses nDate by the current culture and ignores any time part, and the result
        ' is always in month/day/four-digit-year form. Text that is not a date raises an
        ' exception.
        Return Format(DateValue(nDate), "MM/dd/yyyy")
    End Function

    Function helpVersion() As String
        ' Get the Type for the executing assembly.
        Dim CurrentAssembly As [Assembly] = [Assembly].GetExecutingAssembly()

        ' Get the AssemblyName for that assembly.
        Dim CurrentName As AssemblyName = CurrentAssembly.GetName()

        Dim asmversion As Version = CurrentName.Version
        ' Minor is padded to two digits, so a minor of 5 prints as 05, while build and revision
        ' print unpadded.
        Return String.Format("Dll Version {0}.{1:00}.{2}.{3}", asmversion.Major, asmversion.Minor, asmversion.Build, asmversion.Revision)
    End Function

    Function encryptString(ByVal nString As String) As String
        Try
            ' The input is trimmed before conversion; Nothing input fails at Trim, and the
            ' exception is rethrown to the caller.
            Return TWO.Authentication.Security.ReturnEncryptedPassword(TWO.Authentication.Security.ConvertToSecureString(nString.Trim()))
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function


    ''' <summary>
    ''' The trimmed input is decrypted.
    ''' </summary>
    Function decryptString(ByVal nString As String) As String
        Try
            ' Does the reverse of encryptString: it decrypts to a secure string, then converts
            ' that back to plain text.
            Return TWO.Authentication.Security.ConvertToUnsecureString(TWO.Authentication.Security.ReturnDecryptedPassword(nString.Trim()))
        Catch ex As Exception
            Throw (ex)
        End Try
    End Function

End Class
