' Loads a Crystal Reports report, logs it onto a database, fills its parameters and company
' formula fields, exports it to disk in one of ten formats, and then mails the file or shows it in
' a viewer window. Control flows from openFile through loadFile, setConnectionForReport, loadParms
' and populateCompanyData into exportReport. exportReport picks one exportReportXxx method, and
' each of those calls updateSendmailOptions, exports, and hands off to handleReport, which routes
' to SMTP, Outlook or ShowViewer. All of these share the one _reportDocument instance and the one
' myViewer form, and each export method except PDF closes and disposes the document unless the
' viewer was given it. Callers set DocumentID and ControlID before Filename, whose setter expands
' variables with their current values, and set OutputType, DestinationType and ConnClass before
' opening.
Imports TWO
Imports System
Imports System.IO
Imports System.Data
Imports System.Collections.Generic
Imports System.Net
Imports System.Net.Mail
Imports System.Diagnostics
Imports Microsoft
Imports Microsoft.VisualBasic.FileIO
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Xml

''' <summary>
''' ComClass makes the public properties and methods of this class available to COM clients, so
''' every setting is a plain property set before openFile runs.
''' </summary>
<ComClass()>
Public Class cmlCrystal

    ''' <summary>
    ''' Maps report parameter names to values. loadParms reads it, and populateParmDictionary fills
    ''' it from the two "|" separated strings.
    ''' </summary>
    Private _parmsDic As New Dictionary(Of String, String)
    Private _filename As String = String.Empty
    Private _outputtype As String = String.Empty
    Private _destinationType As Integer = 0
    Private _exporttofile As Boolean = False
    Private _crystalReportSource As String = String.Empty
    ''' <summary>
    ''' Created with the object and reused for every load. The export methods and Dispose close it,
    ''' so after one export it is only usable again once ShowViewer holds it or loadFile loads a new
    ''' source.
    ''' </summary>
    Private _reportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
    Private _reporttitle As String = String.Empty
    Private _userid As String = String.Empty
    Private _password As String = String.Empty
    Private _database As String = String.Empty
    Private _dsn As String = String.Empty
    Private _selectionFormula As String = String.Empty
    Private _useauthSecurity As Boolean = False
    Private _printtoscreen As Boolean = True
    Private _discardsaveddata As Boolean = True
    Private _controlid As String = String.Empty
    Private _documentid As String = String.Empty
    Private _exportPath As String = My.Computer.FileSystem.SpecialDirectories.Temp
    Private _exportOptions As ExportOptions
    Private _selectedNoFormat As Boolean = False
    ''' <summary>
    ''' Backs the SelectionFormula property, which the export methods and ShowViewer apply to the
    ''' report.
    ''' </summary>
    Private _selectionformula_cml As String
    ''' <summary>
    ''' Compared with TypeEmailClient.SMTP (0) in handleReport, so the default 0 means SMTP and any
    ''' other value means Outlook.
    ''' </summary>
    Private _emailclient As Integer = 0
    Private _emailrecipients As String = String.Empty
    Private _emailccrecipients As String = String.Empty
    Private _emailbccrecipients As String = String.Empty
    Private _emailsubject As String = String.Empty
    Private _emailMessage As String = String.Empty
    Private _logerrors As Boolean = False
    Private _autosend As Boolean
    Private _emailloglocation As String
    ''' <summary>
    ''' Its properties are read by reflection in populateCompanyData and written into formula fields
    ''' with matching names.
    ''' </summary>
    Private _companydata As New CRViewer.Company
    ''' <summary>
    ''' When True, setConnectionForReport also applies the connection to every table of the report
    ''' and its subreports.
    ''' </summary>
    Private _logontodb As Boolean = True
    Private _deletedestfileonexit As Boolean
    ''' <summary>
    ''' openFile sets it to a clone of the connection it was given, and ShowViewer clones it again
    ''' for the viewer, so it must be set before the viewer is shown.
    ''' </summary>
    Private _connClass As TWO.Connection.Connection
    Private _saveEmailAsDraft As Boolean
    Private _dictionarykeys As String
    Private _dictionaryvalues As String

    ''' <summary>
    ''' DestinationType holds these values; Init rejects anything outside 1 to 2, so the default 0
    ''' fails validation.
    ''' </summary>
    Enum TypeDestination
        eMail = 1
        File
    End Enum

    ''' <summary>
    ''' handleReport tests only for SMTP (0) and sends every other EmailClient value through
    ''' Outlook.
    ''' </summary>
    Enum TypeEmailClient
        SMTP
        Outlook
    End Enum

    ''' <summary>
    ''' The viewer window's names for the client values in SendMailOptions.EmailClient;
    ''' eNoActiveClient is 0, the value EmailClient has until it is set, and eSMTP is
    ''' TypeEmailClient.SMTP (0), the value the window and handleReport send by SMTP.
    ''' </summary>
    Enum eEmailClientType
        eNoActiveClient
        eSMTP = TypeEmailClient.SMTP
    End Enum

    ''' <summary>
    ''' OutputType holds one of these values as a string. exportReport compares it with CStr of each
    ''' member, so "4" selects PDF but "04", which passes Init's IsNumeric check, falls to the
    ''' invalid-type exception.
    ''' </summary>
    Enum TypeOutput
        Crystal = 1
        Excel
        ExcelData
        PDF
        RTF
        Text
        Word
        XML
        Tab
        Comma
    End Enum

    ''' <summary>
    ''' Nothing is set up here; every field starts from its declared default.
    ''' </summary>
    Public Sub New()
    End Sub

''' <summary>
''' openFile overwrites this with a clone of the connection it receives.
''' </summary>
Public Property ConnClass As TWO.Connection.Connection
    Get
	 Return _connClass
    End Get
	Set (ByVal value As TWO.Connection.Connection)
		_connClass = value
	End Set
End Property
''' <summary>
''' When True, a file destination ends after the export with no viewer, and
''' SendMailOptions.SaveToFile is set so mailed files are kept.
''' </summary>
Public Property [ExportToFile] As Boolean
    Get
	 Return _exporttofile
    End Get
	Set (ByVal value As Boolean)
		_exporttofile = value
	End Set
End Property
''' <summary>
''' openFile copies this to the viewer's DeleteDestinationFile, but handleReport later replaces that
''' value with Not SaveToFile.
''' </summary>
Public Property [DeleteDestinationFileOnExit] As Boolean
    Get
	 Return _deletedestfileonexit
    End Get
	Set (ByVal value As Boolean)
		_deletedestfileonexit = value
	End Set
End Property
Public Property [LogonToDB] As Boolean
    Get
	 Return _logontodb
    End Get
	Set (ByVal value As Boolean)
		_logontodb = value
	End Set
End Property
Public Property [CompanyData] As CRViewer.Company
    Get
	 Return _companydata
    End Get
	Set (ByVal value As CRViewer.Company)
		_companydata = value
	End Set
End Property
Public Property [SaveEmailAsDraft] As Boolean
    Get
	 Return _saveEmailAsDraft
    End Get
	Set (ByVal value As Boolean)
		_saveEmailAsDraft = value
	End Set
End Property
Public Property [DocumentID] As String
    Get
	 Return _documentid
    End Get
	Set (ByVal value As String)
		_documentid = value
	End Set
End Property
Public Property [EmailLogLocation] As String
    Get
	 Return _emailloglocation
    End Get
	Set (ByVal value As String)
		_emailloglocation = value
	End Set
End Property
''' <summary>
''' Setting this together with an empty CrystalReportSource makes loadFile use the supplied document
''' instead of loading one from a path.
''' </summary>
Public Property [ReportDocument] As CrystalDecisions.CrystalReports.Engine.ReportDocument
    Get
	 Return _reportDocument
    End Get
	Set (ByVal value As CrystalDecisions.CrystalReports.Engine.ReportDocument)
		_reportDocument = value
	End Set
End Property
Public Property [EmailClient] As Integer
    Get
	 Return _emailclient
    End Get
	Set (ByVal value As Integer)
		_emailclient = value
	End Set
End Property
Public Property [DiscardSavedData] As Boolean
    Get
	 Return _discardsaveddata
    End Get
	Set (ByVal value As Boolean)
		_discardsaveddata = value
	End Set
End Property
Public Property [ReportTitle] As String
    Get
	 Return _reporttitle
    End Get
	Set (ByVal value As String)
		_reporttitle = value
	End Set
End Property
''' <summary>
''' Both Nothing and "" count as unset in the export methods, because VB compares a Nothing string
''' as equal to an empty one.
''' </summary>
Public Property [SelectionFormula] As String
    Get
	 Return _selectionformula_cml
    End Get
	Set (ByVal value As String)
		_selectionformula_cml = value
	End Set
End Property
Public Property [AutoSendEmail] As Boolean
    Get
	 Return _autosend
    End Get
	Set (ByVal value As Boolean)
		_autosend = value
	End Set
End Property
Public Property [ControlID] As String
    Get
	 Return _controlid
    End Get
	Set (ByVal value As String)
		_controlid = value
	End Set
End Property
Public Property [LogErrors] As Boolean
    Get
	 Return _logerrors
    End Get
	Set (ByVal value As Boolean)
		_logerrors = value
	End Set
End Property
Public Property [EmailMessage] As String
    Get
	 Return _emailMessage
    End Get
	Set (ByVal value As String)
		_emailMessage = value
	End Set
End Property
Public Property [EmailSubject] As String
    Get
	 Return _emailsubject
    End Get
	Set (ByVal value As String)
		_emailsubject = value
	End Set
End Property
Public Property [CrystalReportSource] As String
    Get
	 Return _crystalReportSource
    End Get
	Set (ByVal value As String)
		_crystalReportSource = value
	End Set
End Property
Public Property [DestinationType] As Integer
    Get
	 Return _destinationType
    End Get
	Set (ByVal value As Integer)
		_destinationType = value
	End Set
End Property
Public Property [OutputType] As String
    Get
	 Return _outputtype
    End Get
	Set (ByVal value As String)
		_outputtype = value
	End Set
End Property
''' <summary>
''' The setter expands [@...] variables with the DocumentID, ControlID and time current at
''' assignment, so those two properties must already hold non-null values and the stamped time is
''' that of the set, not of the export.
''' </summary>
Public Property [Filename] As String
    Get
	 Return _filename
    End Get
	Set (ByVal value As String)
		' Example: with DocumentID "INV" and ControlID "12/3.4", "C:\out\[@DOCID]_[@ID].pdf"
		' becomes "C:\out\INV_1234.pdf"; text outside the brackets keeps its case because the
		' outer pass finds no bare token.
		value = replaceVariables(value, DocumentID.Trim(), ControlID.Trim(), Now)
		_filename = value
	End Set
End Property
    Function replaceVariables(ByVal nString As String, ByVal nDocumentID As String, ByVal nControlID As String, ByVal nDate As Date, Optional ByVal nPerformStringReplace As Boolean = False) As String
        Try
            Dim normString As String = nString

            ' Both markers must appear somewhere for bracket processing to start; without them the
            ' string goes straight to the token replacements below.
            If normString.Contains("[@") AndAlso normString.Contains("]") Then
                Dim pos As Integer = 1
                Dim pos2 As Integer = 0
                ' The search resumes at the start of the token just replaced, which now holds its
                ' expansion, so the loop moves on to the next "[@" to the right.
                While InStr(pos, normString, "[@") > 0
                    pos = InStr(pos, normString, "[@")
                    pos2 = InStr(pos, normString, "]")
                    ' Substring takes the token including both brackets, for example "[@ID]". The
                    ' recursive call gets "@ID" without brackets and default False, and Replace
                    ' swaps every occurrence of that exact token at once.
                    normString = normString.Replace(normString.Substring(pos - 1, (pos2) - (pos - 1)), replaceVariables(normString.Substring(pos - 1, (pos2) - (pos - 1)).Replace("[", "").Replace("]", ""), nDocumentID, nControlID, nDate))
                End While
            End If
            ' In this branch the whole string is upper-cased by the first Replace, and brackets
            ' and @ signs are removed before the date letters are matched.
            If nPerformStringReplace Then
                normString = normString.Replace("[", "").Replace("@", "").Replace("]", "")

                ' MM is replaced before DD and YYYY before YY, so a four-letter year is not
                ' consumed as two YY pairs; month 3 gives "03" and day 5 gives "05".
                normString = normString.ToUpper.Replace("MM", nDate.Month.ToString.PadLeft(2, "0"))
                normString = normString.ToUpper.Replace("DD", nDate.Day.ToString.PadLeft(2, "0"))
                normString = normString.ToUpper.Replace("YYYY", nDate.Year.ToString.PadLeft(4, "0"))
                ' Takes characters 2 and 3 of the four-digit year, that is, its last two digits.
                normString = normString.ToUpper.Replace("YY", nDate.Year.ToString.Substring(2, 2).PadLeft(2, "0"))
            Else
                ' Longer tokens are tested before the shorter ones they start with, such as
                ' @MMDDYYYY before @MM and @YYYYMMDD before @YYYY and @YY. Otherwise @MM would
                ' match inside @MMDDYYYY and leave DDYYYY behind.
                If normString.ToUpper.Contains("@DOCID") Then
                    normString = normString.ToUpper.Replace("@DOCID", nDocumentID.Trim())
                End If
                If normString.ToUpper.Contains("@ID") Then
                    ' Like @DOCID, each replacement upper-cases the whole string, so the result
                    ' is upper case once any of these tokens matched. The @ID value comes from
                    ' nControlID with "/" and "." removed, so "12/3.4" becomes "1234".
                    normString = normString.ToUpper.Replace("@ID", nControlID.Replace("/", "").Replace(".", ""))
                End If
                If normString.ToUpper.Contains("@DATE") Then
                    ' Uses the current culture's default date and time text with "/", ".", spaces
                    ' and ":" removed, so the result depends on the machine's regional settings.
                    normString = normString.ToUpper.Replace("@DATE", nDate.ToString.Replace("/", "").Replace(".", "").Replace(" ", "").Replace(":", ""))
                End If
                If normString.ToUpper.Contains("@MMDDYYYY") Then
                    normString = normString.ToUpper.Replace("@MMDDYYYY", nDate.ToString("MMddyyyy"))
                End If
                If normString.ToUpper.Contains("@DDMMYYYY") Then
                    normString = normString.ToUpper.Replace("@DDMMYYYY", nDate.ToString("ddMMyyyy"))
                End If
                If normString.ToUpper.Contains("@YYYYDDMM") Then
                    normString = normString.ToUpper.Replace("@YYYYDDMM", nDate.ToString("yyyyddMM"))
                End If
                If normString.ToUpper.Contains("@YYYYMMDD") Then
                    normString = normString.ToUpper.Replace("@YYYYMMDD", nDate.ToString("yyyyMMdd"))
                End If
                If normString.ToUpper.Contains("@YYYY") Then
                    normString = normString.ToUpper.Replace("@YYYY", nDate.Year.ToString)
                End If
                If normString.ToUpper.Contains("@YY") Then
                    normString = normString.ToUpper.Replace("@YY", nDate.Year.ToString.Substring(2, 2)).PadLeft(2, "0")
                End If
                If normString.ToUpper.Contains("@MM") Then
                    normString = normString.ToUpper.Replace("@MM", nDate.Month.ToString.PadLeft(2, "0"c))
                End If
                If normString.ToUpper.Contains("@DD") Then
                    normString = normString.ToUpper.Replace("@DD", nDate.Day.ToString.PadLeft(2, "0"c))
                End If
            End If
            Return normString
        Catch ex As Exception
            Throw ex
        End Try
    End Function
''' <summary>
''' A ";" separated list. SendMailOutSMTP splits it into addresses, Outlook receives it unchanged,
''' and the export methods treat an empty value as having no recipients.
''' </summary>
Public Property [EmailRecipientString] As String
    Get
	 Return _emailrecipients
    End Get
	Set (ByVal value As String)
		_emailrecipients = value
	End Set
End Property
''' <summary>
''' Same ";" list format as EmailRecipientString, used for CC.
''' </summary>
Public Property [EmailCCRecipients] As String
    Get
	 Return _emailccrecipients
    End Get
	Set (ByVal value As String)
		_emailccrecipients = value
	End Set
End Property
''' <summary>
''' Same ";" list format as EmailRecipientString, used for BCC.
''' </summary>
Public Property [EmailBCRecipients] As String
    Get
	 Return _emailbccrecipients
    End Get
	Set (ByVal value As String)
		_emailbccrecipients = value
	End Set
End Property
''' <summary>
''' Replacing this dictionary discards entries already added by populateParmDictionary.
''' </summary>
Public Property [ParmDic] As Dictionary(Of String, String)
    Get
	 Return _parmsDic
    End Get
	Set (ByVal value As Dictionary(Of String, String))
		_parmsDic = value
	End Set
End Property
''' <summary>
''' A "|" separated list whose positions pair with DictionaryKeys in populateParmDictionary.
''' </summary>
Public Property [DictionaryValues] As String
    Get
	 Return _dictionaryvalues
    End Get
	Set (ByVal value As String)
		_dictionaryvalues = value
	End Set
End Property
''' <summary>
''' A "|" separated list of parameter names matched against the report's parameter definitions by
''' exact, case-sensitive name.
''' </summary>
Public Property [DictionaryKeys] As String
    Get
	 Return _dictionarykeys
    End Get
	Set (ByVal value As String)
		_dictionarykeys = value
	End Set
End Property
''' <summary>
''' Validates the settings needed before opening. It throws ArgumentException for an empty or
''' non-numeric OutputType, a DestinationType other than 1 or 2, and an empty Filename when the
''' destination is a file.
''' </summary>
Public Sub Init()
		If String.IsNullOrEmpty(OutputType) Then
			Throw New ArgumentException("Output Type cannot be null or empty")
		End If
		If Not IsNumeric(OutputType) Then
			Throw New ArgumentException("Output Type must be a number between " & CStr(TypeOutput.Crystal) & " and " & CStr(TypeOutput.Comma))
		End If
		If CInt(OutputType) < 1 And CInt(OutputType) > 10 Then
			Throw New ArgumentException("Output Type must be a number between " & CStr(TypeOutput.Crystal) & " and " & CStr(TypeOutput.Comma))
		End If
		' DestinationType must be set before Init, since its default 0 is below
		' TypeDestination.eMail.
		If DestinationType < TypeDestination.eMail Or DestinationType > TypeDestination.File Then
			Throw New ArgumentException("Destination type must be a number between " & CStr(TypeDestination.eMail) & " and " & CStr(TypeDestination.File))
		End If
		' Filename is checked after the variables were expanded by its setter.
		If DestinationType = TypeDestination.File AndAlso String.IsNullOrEmpty(Filename) Then
			Throw New ArgumentException("Filename cannot be null or empty if destination type is file.")
		End If
		EmailMessage = EmailMessage
	End Sub

	''' <summary>
	''' If CrystalReportSource is empty, the document assigned through ReportDocument is kept as is.
	''' Otherwise any report already loaded is closed and the path is loaded into the same instance,
	''' so the other members keep working with one object.
	''' </summary>
	Public Sub loadFile(ByVal nConnCls As TWO.Connection.Connection, ByVal nSmtpCls As Smtp)
		'Opens up the Crystal Report
		Try
			If String.IsNullOrEmpty(CrystalReportSource) Then
				_reportDocument = ReportDocument
			Else
				' Closing first releases the earlier report before the instance takes a new one.
				If ReportDocument.IsLoaded Then
					ReportDocument.Close()
				End If
				_reportDocument.Load(CrystalReportSource)
			End If
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Builds a ConnectionInfo from the connection object, converting its secure-string password to
	''' plain text. With LogonToDB on, it applies the result to all tables. The returned object is
	''' what openFile passes on to populateCompanyData.
	''' </summary>
	Public Function setConnectionForReport(ByVal nConnCls As TWO.Connection.Connection) As CrystalDecisions.Shared.ConnectionInfo
		Try
			'Sets the connection for the Crystal Report
			Dim myConnectionInfo As New ConnectionInfo

			' Any failure while filling these fields, not only the password conversion, is
			' rethrown with the "Password Decryption Attempt" prefix.
			Try
				With myConnectionInfo
					.ServerName = nConnCls.Server
					.DatabaseName = nConnCls.Database
					.UserID = nConnCls.User
					.Password = TWO.Authentication.Security.ConvertToUnsecureString(nConnCls.Password)
					.AllowCustomConnection = True
				End With
			Catch ex As Exception
				Throw New Exception("Password Decryption Attempt: " & ex.Message)
			End Try
			If LogonToDB Then
				SetDBLogonForReport(myConnectionInfo, ReportDocument)
			End If
			Return myConnectionInfo
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Main entry point. It loads the report, connects it, sets parameters and company fields, and
	''' exports. Load failures are appended to ErrorLog.txt in the current working directory before
	''' they are rethrown.
	''' </summary>
	Public Sub openFile(ByVal nConnCls As TWO.Connection.Connection, ByVal nSmtpCls As Smtp)
		'Opens up the Crystal Report to be viewed or exported
		myViewer.DeleteDestinationFile = DeleteDestinationFileOnExit

        ' The splash stays up while the report loads and exports, and is closed at the end of the
        ' method.
        Dim newSplash As New ECRViewer2010.SplashScreen1
        newSplash.Show("Loading Crystal Report...")

		Try
			loadFile(nConnCls, nSmtpCls)
		Catch ex As Exception
			Dim newaddition As String = "ErrorLog.txt"
			Dim modStr() As String = New String() {vbCr & "=== Openfile error === ", ex.Message, vbCr & ControlChars.Tab, ex.StackTrace, vbCrLf}
			IO.File.AppendAllText(newaddition, String.Concat(modStr))
			Throw ex
		End Try

		' The order matters: the database logon must be in place before parameters and formulas
		' are applied and the export queries data. ConnClass must be set before exportReport,
		' because ShowViewer clones it.
		Try
			Dim myConnectionInfo As ConnectionInfo = setConnectionForReport(nConnCls)

			ConnClass = nConnCls.Clone()
			loadParms(ReportDocument)
            populateCompanyData(myConnectionInfo, ReportDocument)
            exportReport(nSmtpCls)

        Catch ex As Exception
            Throw ex
        Finally
        End Try
		newSplash.Close()
		newSplash.Dispose()
	End Sub

	''' <summary>
	''' Chooses the export method by comparing OutputType as a string with each TypeOutput value,
	''' and throws for any string that matches none of them.
	''' </summary>
	Public Sub exportReport(ByVal nSmtpCls As Smtp)
		Try
			Select Case OutputType
				Case CStr(TypeOutput.PDF)
					exportReportPDF(nSmtpCls)
				Case CStr(TypeOutput.Excel)
					exportReportExcel(nSmtpCls)
				Case CStr(TypeOutput.ExcelData)
					exportReportExcelData(nSmtpCls)
				Case CStr(TypeOutput.RTF)
					exportReportRTF(nSmtpCls)
				Case CStr(TypeOutput.Word)
					exportReportWord(nSmtpCls)
				Case CStr(TypeOutput.XML)
					exportReportXML(nSmtpCls)
				Case CStr(TypeOutput.Text)
					exportReportText(nSmtpCls)
				Case CStr(TypeOutput.Comma)
					exportReportTextComma(nSmtpCls)
				Case CStr(TypeOutput.Tab)
					exportReportTextTab(nSmtpCls)
				Case CStr(TypeOutput.Crystal)
					exportReportCrystal(nSmtpCls)
				Case Else
					Throw New Exception("File output type invalid: " & OutputType)
			End Select
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Applies credentials through the document-level SetDatabaseLogon call to the main report and
	''' to each subreport by index, without changing table locations.
	''' </summary>
	Public Sub setDBLogonForReportA(ByVal myConnectionInfo As CrystalDecisions.Shared.ConnectionInfo, ByVal myReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)
		myReportDocument.SetDatabaseLogon(myConnectionInfo.UserID, myConnectionInfo.Password, myConnectionInfo.ServerName, myConnectionInfo.DatabaseName)
		Dim index As Integer = 0
		For index = 0 To myReportDocument.Subreports.Count - 1
			myReportDocument.Subreports(index).SetDatabaseLogon(myConnectionInfo.UserID, myConnectionInfo.Password, myConnectionInfo.ServerName, myConnectionInfo.DatabaseName)
		Next
	End Sub

	''' <summary>
	''' For every table in the main report and then in each subreport, applies the connection and
	''' rewrites the table's Location to database.dbo.name. Errors are appended to ErrorLog.txt and
	''' rethrown unchanged by the bare Throw.
	''' </summary>
	Private Sub SetDBLogonForReport(ByVal myConnectionInfo As ConnectionInfo, ByVal myReportDocument As ReportDocument)
		' The table collection is read outside the Try, so a failure reaching it is not logged
		' here.
		Dim myTables As Tables = myReportDocument.Database.Tables
		Try
			For Each myTable As Table In myTables
				Dim myTableLogonInfo As TableLogOnInfo = myTable.LogOnInfo
				myTableLogonInfo.ConnectionInfo = myConnectionInfo
				myTable.ApplyLogOnInfo(myTableLogonInfo)

				' Example with database "Sales": a stored procedure location "Proc(x)" becomes
				' "Sales.dbo." plus the table name. A table whose location equals its name
				' "Orders" becomes "Sales.dbo.Orders". A location "vOrders" that differs from the
				' name becomes "Sales.dbo.vOrders".
				If myTable.Location.ToString.StartsWith("Proc") Then
					myTable.Location = myConnectionInfo.DatabaseName + ".dbo." + myTable.Name
				Else
					If myTable.Location.ToString = myTable.Name.ToString Then
						myTable.Location = myConnectionInfo.DatabaseName + ".dbo." + myTable.Name
					Else
						myTable.Location = myConnectionInfo.DatabaseName + ".dbo." + myTable.Location
					End If
				End If
			Next
			' Subreports have their own table collections, which the main report's loop does not
			' reach, so each is processed with the same rules.
			For index As Integer = 0 To myReportDocument.Subreports.Count - 1
				Dim subDatabase As CrystalDecisions.CrystalReports.Engine.Database = myReportDocument.Subreports(index).Database
				Dim subTables As Tables = subDatabase.Tables
				For Each myTable In subTables
					Dim myTableLogonInfo As CrystalDecisions.Shared.TableLogOnInfo = myTable.LogOnInfo
					myTableLogonInfo.ConnectionInfo = myConnectionInfo
					myTable.ApplyLogOnInfo(myTableLogonInfo)
					If myTable.Location.ToString.StartsWith("Proc") Then
						myTable.Location = myConnectionInfo.DatabaseName & ".dbo." & myTable.Name
					Else
						If myTable.Location.ToString = myTable.Name.ToString Then
							myTable.Location = myConnectionInfo.DatabaseName & ".dbo." & myTable.Name
						Else
							myTable.Location = myConnectionInfo.DatabaseName & ".dbo." & myTable.Location
						End If
					End If
				Next
			Next
		Catch oEx_com As Runtime.InteropServices.COMException
			Dim InnerEx As String = String.Empty, StackTrace As String = String.Empty
			If oEx_com.InnerException IsNot Nothing Then
				InnerEx = oEx_com.InnerException.Message
			End If
			If oEx_com.StackTrace IsNot Nothing Then
				StackTrace = oEx_com.StackTrace
			End If
			File.AppendAllText("ErrorLog.txt", String.Format("{0} === CrystalReportsException === {0}{1}, {0}InnerEx: {2} {0}Stack Trace: {3}", vbCr, oEx_com.Message, InnerEx, StackTrace))
			Throw
		Catch oEx As CrystalDecisions.Shared.CrystalReportsException
			Dim InnerEx As String = String.Empty, StackTrace As String = String.Empty
			If oEx.InnerException IsNot Nothing Then
				InnerEx = oEx.InnerException.Message
			End If
			If oEx.StackTrace IsNot Nothing Then
				StackTrace = oEx.StackTrace
			End If
			File.AppendAllText("ErrorLog.txt", String.Format("{0} === CrystalReportsException === {0}{1}, {0}InnerEx: {2} {0}Stack Trace: {3}", vbCr, oEx.Message, InnerEx, StackTrace))
			Throw
		Catch ex As Exception
			Dim InnerEx As String = String.Empty, StackTrace As String = String.Empty
			If ex.InnerException IsNot Nothing Then
				InnerEx = ex.InnerException.Message
			End If
			If ex.StackTrace IsNot Nothing Then
				StackTrace = ex.StackTrace
			End If
			File.AppendAllText("ErrorLog.txt", String.Format("{0} === CrystalReportsException === {0}{1}, {0}InnerEx: {2} {0}Stack Trace: {3}", vbCr, ex.Message, InnerEx, StackTrace))
			Throw
		End Try
	End Sub
	''' <summary>
	''' Walks the report's parameter definitions in order and sets each one that has an entry in
	''' ParmDic. Parameters without an entry are left unchanged, and dictionary entries with no
	''' matching parameter are ignored.
	''' </summary>
	Sub loadParms(ByVal nReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)
		Dim myParmDefs = nReportDocument.DataDefinition.ParameterFields
		Try
			Dim myParmVal As String = String.Empty 'this is to populate the paramdic with
			'Loop through the order of ParameterDefinitions
			For index As Integer = 0 To myParmDefs.Count - 1
				' The lookup uses the untrimmed parameter name with the dictionary's
				' case-sensitive default comparer, while the trimmed name and trimmed value are
				' what get set.
				If ParmDic.TryGetValue(myParmDefs(index).Name, myParmVal) Then
					nReportDocument.SetParameterValue(myParmDefs(index).Name.Trim, myParmVal.Trim)
				End If
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Fills formula fields named after CompanyFields members with string literals taken from
	''' CompanyData, in the main report and every subreport. It also sets each subreport's
	''' IsSubReport formula to True.
	''' </summary>
	Friend Sub populateCompanyData(ByVal myConnectionInfo As CrystalDecisions.Shared.ConnectionInfo, ByVal myReportDocument As CrystalDecisions.CrystalReports.Engine.ReportDocument)
		Try

			' Maps each CompanyFields member name to its value, so formula names can be checked
			' against the enum with one lookup.
			Dim _companyFields As Dictionary(Of String, Integer) = [Enum].GetValues(GetType(CompanyFields)).Cast(Of Integer)().ToDictionary(Function(currentItem) [Enum].GetName(GetType(CompanyFields), currentItem))

			Dim myFieldDefsFormulaFields As CrystalDecisions.CrystalReports.Engine.FormulaFieldDefinitions
			myFieldDefsFormulaFields = myReportDocument.DataDefinition.FormulaFields
			For Each myField As CrystalDecisions.CrystalReports.Engine.FormulaFieldDefinition In myFieldDefsFormulaFields
				Dim myValue As Integer = 0

				If _companyFields.TryGetValue(myField.Name.Trim, myValue) Then
					' The property name is the formula name with every "Company" removed: a
					' formula "CompanyPhone" reads CompanyData.Phone. If no such property exists,
					' the formula is left unchanged.
					Dim prop As Reflection.PropertyInfo = CompanyData.GetType().GetProperty(myField.Name.Replace("Company", "").Trim)
					Dim myCompanyfield As Object = [Enum].Parse(GetType(CompanyFields), myField.Name.Trim, True)
					If Not IsNothing(prop) Then
						' The value is wrapped in double quotes to form a Crystal string literal.
						' A Nothing value concatenates as empty, giving "".
						myField.Text = """" & prop.GetValue(CompanyData, Nothing) & """"
					End If
				End If
			Next

			For Each subreport As CrystalDecisions.CrystalReports.Engine.ReportDocument In myReportDocument.Subreports
				'Subreport formula('s)
				Dim myFieldDefsFormulaFieldsSub As CrystalDecisions.CrystalReports.Engine.FormulaFieldDefinitions
				myFieldDefsFormulaFieldsSub = subreport.DataDefinition.FormulaFields

				For Each myFieldSub As CrystalDecisions.CrystalReports.Engine.FormulaFieldDefinition In myFieldDefsFormulaFieldsSub
					Dim myValue As Integer = 0

					If _companyFields.TryGetValue(myFieldSub.Name.Trim, myValue) Then
						Dim prop As Reflection.PropertyInfo = CompanyData.GetType().GetProperty(myFieldSub.Name.Replace("Company", "").Trim)
						Dim myCompanyfield As Object = [Enum].Parse(GetType(CompanyFields), myFieldSub.Name.Trim, True)
						If Not IsNothing(prop) Then
							myFieldSub.Text = """" & prop.GetValue(CompanyData, Nothing) & """"
						End If
					End If

					' Only subreports reach this, so a formula named IsSubReport reads True there
					' and keeps its designed text in the main report.
					If myFieldSub.Name.Trim = "IsSubReport" Then
						myFieldSub.Text = "True"
					End If
				Next
			Next
		Catch ex As Exception
			Throw ex
		End Try
	End Sub

	''' <summary>
	''' Exports as PDF. Unlike the other formats, an email destination with no recipients is
	''' switched to a file destination instead of skipped, and the document is not closed here.
	''' </summary>
	Public Sub exportReportPDF(ByVal nSmtp As Smtp)
		Dim mySendMailOptions As New SendMailOptions
		Dim myReportDoc As ReportDocument = ReportDocument
		Dim myPrintOptions As PrintOptions = myReportDoc.PrintOptions
		'sets the PDF format options.
		Dim myPdfFormatOptions As PdfFormatOptions = CrystalDecisions.Shared.ExportOptions.CreatePdfFormatOptions
		Dim myDiskOptions As New DiskFileDestinationOptions
		Dim myPdfRtfWordFormatOptions As PdfRtfWordFormatOptions = CrystalDecisions.Shared.ExportOptions.CreatePdfRtfWordFormatOptions
		' Copies the mail settings from this object into a fresh SendMailOptions that travels with
		' the exported file to handleReport.
		updateSendmailOptions(mySendMailOptions)
		' Filename was already expanded when it was set, so the path here is final.
		myDiskOptions.DiskFileName = Filename


		'Do we need to set the selection formula?
		If SelectionFormula <> Nothing Then
			myReportDoc.DataDefinition.RecordSelectionFormula = SelectionFormula
		End If

		'If there are no recipients, an email destination becomes a file destination
		If String.IsNullOrEmpty(mySendMailOptions.Recipients) Then
			If DestinationType = TypeDestination.eMail Then
				' This assignment changes the object's DestinationType for later calls too, and
				' handleReport then shows the viewer unless ExportToFile is set.
				DestinationType = TypeDestination.File
			End If
		End If

		Try
			' When the report has no records, nothing below runs: no folder, no file, no mail and
			' no viewer, and the method returns quietly.
			Dim hasData As Boolean = myReportDoc.HasRecords
			'sets the destination options.

			If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then
				If hasData Then
					IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
				End If
			End If

			If hasData Then
				' An older file at the same path is removed before the export writes it.
				If IO.File.Exists(myDiskOptions.DiskFileName) Then
					IO.File.Delete(myDiskOptions.DiskFileName)
				End If
				mySendMailOptions.ExportFormat = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
				mySendMailOptions.DiskOptions = myDiskOptions
				' _exportOptions is the document's own ExportOptions object, so these assignments
				' configure the document directly before Export.
				_exportOptions = myReportDoc.ExportOptions
				_exportOptions.ExportDestinationOptions = myDiskOptions
				_exportOptions.ExportFormatOptions = myPdfRtfWordFormatOptions
				_exportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
				_exportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
				myReportDoc.Export(_exportOptions)


				Console.WriteLine("File saved to " & Filename & " for report: " & CrystalReportSource)
				' Unlike the other formats, the PDF path does not close or dispose the document
				' afterwards, even when handleReport does not show it in the viewer.
				If handleReport(mySendMailOptions, myReportDoc, nSmtp) = False Then
					Throw New Exception("Error determining where to output report.")
				End If
			End If
		Catch ex As Exception
			Throw ex
		Finally
		End Try
	End Sub
	''' <summary>
	''' Exports as an Excel workbook. An email destination with no recipients returns before the
	''' Try, so nothing is exported and the Finally cleanup does not run.
	''' </summary>
	Public Sub exportReportExcel(ByVal nSmtp As Smtp)
		Dim mySendMailOptions As New SendMailOptions
		Dim myReportDoc As ReportDocument = ReportDocument
		Dim myPrintOptions As PrintOptions = myReportDoc.PrintOptions
		'sets the Excel format options.
		Dim myExcelFormatOptions As ExcelFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateExcelFormatOptions
		Dim myDiskOptions As New DiskFileDestinationOptions
		Dim myFFExcel As ExcelFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateExcelFormatOptions
		updateSendmailOptions(mySendMailOptions)
		myDiskOptions.DiskFileName = Filename
		'Do we need to set the selection formula?
		If SelectionFormula <> Nothing Then
			myReportDoc.DataDefinition.RecordSelectionFormula = SelectionFormula
		End If

		'An email destination without recipients is not exported
		If String.IsNullOrEmpty(mySendMailOptions.Recipients) Then
			If DestinationType = TypeDestination.eMail Then
				Exit Sub
			End If
		End If
		Try
			Dim hasData As Boolean = myReportDoc.HasRecords
			'sets the destination options.

			If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then
				If hasData Then
					IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
				End If
			End If

			If hasData Then
				If IO.File.Exists(myDiskOptions.DiskFileName) Then
					IO.File.Delete(myDiskOptions.DiskFileName)
				End If
				' SendMailOptions records the format and file so the viewer and mail code know
				' what was produced.
				mySendMailOptions.ExportFormat = CrystalDecisions.Shared.ExportFormatType.Excel
				mySendMailOptions.DiskOptions = myDiskOptions
				_exportOptions = myReportDoc.ExportOptions
				_exportOptions.ExportDestinationOptions = myDiskOptions
				_exportOptions.ExportFormatOptions = myFFExcel
				_exportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.Excel
				_exportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
				myReportDoc.Export(_exportOptions)
				Console.WriteLine("File saved to " & Filename & " for report: " & CrystalReportSource)
				If handleReport(mySendMailOptions, myReportDoc, nSmtp) = False Then
					Throw New Exception("Error determining where to output report.")
				End If
			End If
		Catch ex As Exception
			Throw ex
		Finally
			' myReportDoc refers to the same ReportDocument held by the property, so this closes
			' and disposes that shared instance, unless the viewer shows it.
			If myViewer.CrystalReportViewerEmail.ReportSource IsNot myReportDoc Then
				myReportDoc.Close()
				myReportDoc.Dispose()
			End If
		End Try
	End Sub

	''' <summary>
	''' Exports with ExcelRecord, the data-only spreadsheet form, otherwise following the same steps
	''' as exportReportExcel.
	''' </summary>
	Public Sub exportReportExcelData(ByVal nSmtp As Smtp)
		Dim mySendMailOptions As New SendMailOptions
		Dim myReportDoc As ReportDocument = ReportDocument
		Dim myPrintOptions As PrintOptions = myReportDoc.PrintOptions
		'sets the Excel format options.
		Dim myExcelFormatOptions As ExcelFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateExcelFormatOptions
		Dim myDiskOptions As New DiskFileDestinationOptions
		Dim myFFExcel As ExcelFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateExcelFormatOptions
		updateSendmailOptions(mySendMailOptions)
		myDiskOptions.DiskFileName = Filename
		'Do we need to set the selection formula?
		If SelectionFormula <> Nothing Then
			myReportDoc.DataDefinition.RecordSelectionFormula = SelectionFormula
		End If

		'An email destination without recipients is not exported
		If String.IsNullOrEmpty(mySendMailOptions.Recipients) Then
			If DestinationType = TypeDestination.eMail Then
				Exit Sub
			End If
		End If
		Try
			Dim hasData As Boolean = myReportDoc.HasRecords
			'sets the destination options.

			If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then
				If hasData Then
					IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
				End If
			End If

            If hasData Then
                If IO.File.Exists(myDiskOptions.DiskFileName) Then
                    IO.File.Delete(myDiskOptions.DiskFileName)
                End If
                mySendMailOptions.ExportFormat = CrystalDecisions.Shared.ExportFormatType.ExcelRecord
                mySendMailOptions.DiskOptions = myDiskOptions
                _exportOptions = myReportDoc.ExportOptions
                _exportOptions.ExportDestinationOptions = myDiskOptions
                _exportOptions.ExportFormatOptions = myFFExcel
                _exportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.ExcelRecord
                _exportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
				myReportDoc.Export(_exportOptions)

                Console.WriteLine("File saved to " & Filename & " for report: " & CrystalReportSource)
				If handleReport(mySendMailOptions, myReportDoc, nSmtp) = False Then
					Throw New Exception("Error determining where to output report.")
				End If
			End If
		Catch ex As Exception
			Throw ex
		Finally
			If myViewer.CrystalReportViewerEmail.ReportSource IsNot myReportDoc Then
				myReportDoc.Close()
				myReportDoc.Dispose()
			End If
		End Try
	End Sub
	''' <summary>
	''' Exports as editable RTF, following the same steps as the other disk exports.
	''' </summary>
	Public Sub exportReportRTF(ByVal nSmtp As Smtp)
		Dim mySendMailOptions As New SendMailOptions
		Dim myReportDoc As ReportDocument = ReportDocument
		Dim myPrintOptions As PrintOptions = myReportDoc.PrintOptions
		'sets the RTF format options.
		Dim myEditableRTFExportFormatOptions As EditableRTFExportFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateEditableRTFExportFormatOptions
		Dim myDiskOptions As New DiskFileDestinationOptions
		Dim myFFRtf As EditableRTFExportFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateEditableRTFExportFormatOptions
		updateSendmailOptions(mySendMailOptions)
		myDiskOptions.DiskFileName = Filename
		'Do we need to set the selection formula?
		If SelectionFormula <> Nothing Then
			myReportDoc.DataDefinition.RecordSelectionFormula = SelectionFormula
		End If

		'An email destination without recipients is not exported
		If String.IsNullOrEmpty(mySendMailOptions.Recipients) Then
			If DestinationType = TypeDestination.eMail Then
				Exit Sub
			End If
		End If
		Try
			Dim hasData As Boolean = myReportDoc.HasRecords
			'sets the destination options.

			If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then
				If hasData Then
					IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
				End If
			End If

			If hasData Then
				If IO.File.Exists(myDiskOptions.DiskFileName) Then
					IO.File.Delete(myDiskOptions.DiskFileName)
				End If
				mySendMailOptions.ExportFormat = CrystalDecisions.Shared.ExportFormatType.EditableRTF
				mySendMailOptions.DiskOptions = myDiskOptions
				_exportOptions = myReportDoc.ExportOptions
				_exportOptions.ExportDestinationOptions = myDiskOptions
				_exportOptions.ExportFormatOptions = myFFRtf
				_exportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.EditableRTF
				_exportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
				myReportDoc.Export(_exportOptions)
				Console.WriteLine("File saved to " & Filename & " for report: " & CrystalReportSource)
				If handleReport(mySendMailOptions, myReportDoc, nSmtp) = False Then
					Throw New Exception("Error determining where to output report.")
				End If
			End If
		Catch ex As Exception
			Throw ex
		Finally
			If myViewer.CrystalReportViewerEmail.ReportSource IsNot myReportDoc Then
				myReportDoc.Close()
				myReportDoc.Dispose()
			End If
		End Try
	End Sub
	''' <summary>
	''' Exports as a Word document using PdfRtfWordFormatOptions, following the same steps as the
	''' other disk exports.
	''' </summary>
	Public Sub exportReportWord(ByVal nSmtp As Smtp)
		Dim mySendMailOptions As New SendMailOptions
		Dim myReportDoc As ReportDocument = ReportDocument
		Dim myPrintOptions As PrintOptions = myReportDoc.PrintOptions
		'sets the Word format options.
		Dim myPdfRtfWordFormatOptions As PdfRtfWordFormatOptions = CrystalDecisions.Shared.ExportOptions.CreatePdfRtfWordFormatOptions
		Dim myDiskOptions As New DiskFileDestinationOptions
		Dim myPdfRtfWordFormatOptions2 As PdfRtfWordFormatOptions = CrystalDecisions.Shared.ExportOptions.CreatePdfRtfWordFormatOptions
		updateSendmailOptions(mySendMailOptions)
		myDiskOptions.DiskFileName = Filename


		'Do we need to set the selection formula?
		If SelectionFormula <> Nothing Then
			myReportDoc.DataDefinition.RecordSelectionFormula = SelectionFormula
		End If

		'An email destination without recipients is not exported
		If String.IsNullOrEmpty(mySendMailOptions.Recipients) Then
			If DestinationType = TypeDestination.eMail Then
				Exit Sub
			End If
		End If


		Try

			Dim hasData As Boolean = myReportDoc.HasRecords
			'sets the destination options.

			If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then
				If hasData Then
					IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
				End If
			End If

			If hasData Then
				If IO.File.Exists(myDiskOptions.DiskFileName) Then
					IO.File.Delete(myDiskOptions.DiskFileName)
				End If
				mySendMailOptions.ExportFormat = CrystalDecisions.Shared.ExportFormatType.WordForWindows
				mySendMailOptions.DiskOptions = myDiskOptions
				_exportOptions = myReportDoc.ExportOptions
				_exportOptions.ExportDestinationOptions = myDiskOptions
				_exportOptions.ExportFormatOptions = myPdfRtfWordFormatOptions2
				_exportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.WordForWindows
				_exportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
				myReportDoc.Export(_exportOptions)

				Console.WriteLine("File saved to " & Filename & " for report: " & CrystalReportSource)
				If handleReport(mySendMailOptions, myReportDoc, nSmtp) = False Then
					Throw New Exception("Error determining where to output report.")
				End If
			End If

		Catch ex As Exception
			Throw ex
		Finally
			If myViewer.CrystalReportViewerEmail.ReportSource IsNot myReportDoc Then
				myReportDoc.Close()
				myReportDoc.Dispose()
			End If
		End Try
	End Sub
	''' <summary>
	''' Exports as XML, following the same steps as the other disk exports.
	''' </summary>
	Public Sub exportReportXML(ByVal nSmtp As Smtp)
		Dim mySendMailOptions As New SendMailOptions
		Dim myReportDoc As ReportDocument = ReportDocument
		Dim myPrintOptions As PrintOptions = myReportDoc.PrintOptions
		'sets the XML format options.
		Dim myXMLExportFormatOptions As XmlExportFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateXmlExportFormatOptions
		Dim myDiskOptions As New DiskFileDestinationOptions
		Dim myFFXml As XmlExportFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateXmlExportFormatOptions
		updateSendmailOptions(mySendMailOptions)
		myDiskOptions.DiskFileName = Filename


		'do we need to set the selection formula?
		If SelectionFormula <> Nothing Then
			myReportDoc.DataDefinition.RecordSelectionFormula = SelectionFormula
		End If

		'An email destination without recipients is not exported
		If String.IsNullOrEmpty(mySendMailOptions.Recipients) Then
			If DestinationType = TypeDestination.eMail Then
				Exit Sub
			End If
		End If

		Try

			Dim hasData As Boolean = myReportDoc.HasRecords
			If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then
				If hasData Then
					IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
				End If
			End If

			'sets the destination options.
			If hasData Then
				If IO.File.Exists(myDiskOptions.DiskFileName) Then
					IO.File.Delete(myDiskOptions.DiskFileName)
				End If
				mySendMailOptions.ExportFormat = CrystalDecisions.Shared.ExportFormatType.Xml
				mySendMailOptions.DiskOptions = myDiskOptions
				_exportOptions = myReportDoc.ExportOptions
				_exportOptions.ExportDestinationOptions = myDiskOptions
				_exportOptions.ExportFormatOptions = myFFXml
				_exportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.Xml
				_exportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
				myReportDoc.Export(_exportOptions)
				Console.WriteLine("File saved to " & Filename & " for report: " & CrystalReportSource)
				If handleReport(mySendMailOptions, myReportDoc, nSmtp) = False Then
					Throw New Exception("Error determining where to output report.")
				End If
			End If
		Catch ex As Exception
			Throw ex
		Finally
			If myViewer.CrystalReportViewerEmail.ReportSource IsNot myReportDoc Then
				myReportDoc.Close()
				myReportDoc.Dispose()
			End If
		End Try
	End Sub
	''' <summary>
	''' Exports in Crystal's own report format; no ExportFormatOptions are assigned for this type.
	''' </summary>
	Public Sub exportReportCrystal(ByVal nSmtp As Smtp)
		Dim mySendMailOptions As New SendMailOptions
		Dim myReportDoc As ReportDocument = ReportDocument
		Dim myPrintOptions As PrintOptions = myReportDoc.PrintOptions
		Dim myDiskOptions As DiskFileDestinationOptions = CrystalDecisions.Shared.ExportOptions.CreateDiskFileDestinationOptions
		Dim myRPTDiskOptions As New DiskFileDestinationOptions
		updateSendmailOptions(mySendMailOptions)
		myRPTDiskOptions.DiskFileName = Filename

		'do we need to set the selection formula?
		If SelectionFormula <> Nothing Then
			myReportDoc.DataDefinition.RecordSelectionFormula = SelectionFormula
		End If

		'An email destination without recipients is not exported
		If String.IsNullOrEmpty(mySendMailOptions.Recipients) Then
			If DestinationType = TypeDestination.eMail Then
				Exit Sub
			End If
		End If

		Try
			Dim hasData As Boolean = myReportDoc.HasRecords
			'sets the destination options.
			If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then
				If hasData Then
					IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
				End If
			End If
			If hasData Then
				If IO.File.Exists(myRPTDiskOptions.DiskFileName) Then
					IO.File.Delete(myRPTDiskOptions.DiskFileName)
				End If
				mySendMailOptions.ExportFormat = ExportFormatType.CrystalReport
				mySendMailOptions.DiskOptions = myRPTDiskOptions
				_exportOptions = myReportDoc.ExportOptions
				_exportOptions.ExportDestinationOptions = myRPTDiskOptions
				_exportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.CrystalReport
				_exportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
				myReportDoc.Export(_exportOptions)
				Console.WriteLine("File saved to " & Filename & " for report: " & CrystalReportSource)
				If handleReport(mySendMailOptions, myReportDoc, nSmtp) = False Then
					Throw New Exception("Error determining where to output report.")
				End If
			End If
		Catch ex As Exception
			Throw ex
		Finally
			If myViewer.CrystalReportViewerEmail.ReportSource IsNot myReportDoc Then
				myReportDoc.Close()
				myReportDoc.Dispose()
			End If
		End Try
	End Sub
	''' <summary>
	''' Exports as tab-separated text and then runs stripQuotes on the file, so fields are written
	''' without surrounding double quotes.
	''' </summary>
	Public Sub exportReportTextTab(ByVal nSmtp As Smtp)
		Dim mySendMailOptions As New SendMailOptions
		Dim myReportDoc As ReportDocument = ReportDocument
		Dim myPrintOptions As PrintOptions = myReportDoc.PrintOptions
		'sets the text format options.
		Dim myTextFormatOptions As TextFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateTextFormatOptions
		Dim myDiskOptions As New DiskFileDestinationOptions
		Dim myFFTab As TextFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateTextFormatOptions
		updateSendmailOptions(mySendMailOptions)
		myDiskOptions.DiskFileName = Filename

		'do we need to set the selection formula?
		If SelectionFormula <> Nothing Then
			myReportDoc.DataDefinition.RecordSelectionFormula = SelectionFormula
		End If

		'An email destination without recipients is not exported
		If String.IsNullOrEmpty(mySendMailOptions.Recipients) Then
			If DestinationType = TypeDestination.eMail Then
				Exit Sub
			End If
		End If

		Try
			Dim hasData As Boolean = myReportDoc.HasRecords

			'sets the destination options.
			If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then
				If hasData Then
					IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
				End If
			End If
			If hasData Then
				If IO.File.Exists(myDiskOptions.DiskFileName) Then
					IO.File.Delete(myDiskOptions.DiskFileName)
				End If

				mySendMailOptions.ExportFormat = CrystalDecisions.Shared.ExportFormatType.TabSeperatedText
				mySendMailOptions.DiskOptions = myDiskOptions
				Dim ef As New CrystalDecisions.Shared.TextFormatOptions
				' These options are set on a new TextFormatOptions object, which is the one passed
				' to the export; myFFTab is not used.
				ef.CharactersPerInch = 12
				ef.LinesPerPage = -1

				_exportOptions = myReportDoc.ExportOptions
				_exportOptions.ExportDestinationOptions = myDiskOptions

				_exportOptions.ExportFormatOptions = ef
				_exportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.TabSeperatedText
				_exportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
				myReportDoc.Export(_exportOptions)
				' stripQuotes returns 0 whenever it returns, so a failure there arrives as an
				' exception rather than through this check.
				If stripQuotes(myDiskOptions.DiskFileName) <> 0 Then
					Throw New Exception("There was an error stripping the quotes off the tab fields")
				End If
				Console.WriteLine("File saved to " & Filename & " for report: " & CrystalReportSource)
				If handleReport(mySendMailOptions, myReportDoc, nSmtp) = False Then
					Throw New Exception("Error determining where to output report.")
				End If
			End If
		Catch ex As Exception
			Throw ex
		Finally
			If myViewer.CrystalReportViewerEmail.ReportSource IsNot myReportDoc Then
				myReportDoc.Close()
				myReportDoc.Dispose()
			End If
		End Try
	End Sub
	''' <summary>
	''' Exports as comma-separated values using default CSV options, following the same steps as the
	''' other disk exports.
	''' </summary>
	Public Sub exportReportTextComma(ByVal nSmtp As Smtp)
		Dim mySendMailOptions As New SendMailOptions
		Dim myReportDoc As ReportDocument = ReportDocument
		Dim myPrintOptions As PrintOptions = myReportDoc.PrintOptions
		'sets the CSV format options.
		Dim myCSVFormatOptions As CharacterSeparatedValuesFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateCharacterSeparatedValuesFormatOptions
		Dim myDiskOptions As New DiskFileDestinationOptions
		Dim myFFcsv As CharacterSeparatedValuesFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateCharacterSeparatedValuesFormatOptions
		updateSendmailOptions(mySendMailOptions)
		myDiskOptions.DiskFileName = Filename

		'do we need to set the selection formula?
		If SelectionFormula <> Nothing Then
			myReportDoc.DataDefinition.RecordSelectionFormula = SelectionFormula
		End If

		'An email destination without recipients is not exported
		If String.IsNullOrEmpty(mySendMailOptions.Recipients) Then
			If DestinationType = TypeDestination.eMail Then
				Exit Sub
			End If
		End If

		Try
			Dim hasData As Boolean = myReportDoc.HasRecords

			'sets the destination options.
			If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then
				If hasData Then
					IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
				End If
			End If

			If hasData Then
				If IO.File.Exists(myDiskOptions.DiskFileName) Then
					IO.File.Delete(myDiskOptions.DiskFileName)
				End If

				mySendMailOptions.ExportFormat = CrystalDecisions.Shared.ExportFormatType.CharacterSeparatedValues
				mySendMailOptions.DiskOptions = myDiskOptions
				_exportOptions = myReportDoc.ExportOptions
				_exportOptions.ExportDestinationOptions = myDiskOptions
				_exportOptions.ExportFormatOptions = myFFcsv
				_exportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.CharacterSeparatedValues
				_exportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
				myReportDoc.Export(_exportOptions)

				Console.WriteLine("File saved to " & Filename & " for report: " & CrystalReportSource)
				If handleReport(mySendMailOptions, myReportDoc, nSmtp) = False Then
					Throw New Exception("Error determining where to output report.")
				End If
			End If
		Catch ex As Exception
			Throw ex
		Finally
			If myViewer.CrystalReportViewerEmail.ReportSource IsNot myReportDoc Then
				myReportDoc.Close()
				myReportDoc.Dispose()
			End If
		End Try
	End Sub
	''' <summary>
	''' Exports as plain text with 12 characters per inch and LinesPerPage 0, and always closes and
	''' disposes the document in Finally.
	''' </summary>
	Public Sub exportReportText(ByVal nSmtp As Smtp)
		Dim mySendMailOptions As New SendMailOptions
		Dim myReportDoc As ReportDocument = _reportDocument
		Dim myPrintOptions As PrintOptions = myReportDoc.PrintOptions
		'sets the text format options.
		Dim myTextFormatOptions As TextFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateTextFormatOptions
		Dim myDiskOptions As New DiskFileDestinationOptions
		Dim myFFText As TextFormatOptions = CrystalDecisions.Shared.ExportOptions.CreateTextFormatOptions
		updateSendmailOptions(mySendMailOptions)
		myDiskOptions.DiskFileName = Filename

		'An email destination without recipients is not exported
		If String.IsNullOrEmpty(mySendMailOptions.Recipients) Then
			If DestinationType = TypeDestination.eMail Then
				Exit Sub
			End If
		End If

		Try
			Dim hasData As Boolean = _reportDocument.HasRecords
			'sets the destination options.
			If Not IO.Directory.Exists(IO.Path.GetDirectoryName(Filename)) Then
				If hasData Then
					IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(Filename))
				End If
			End If

			If hasData Then
				If IO.File.Exists(myDiskOptions.DiskFileName) Then
					IO.File.Delete(myDiskOptions.DiskFileName)
				End If

				mySendMailOptions.ExportFormat = CrystalDecisions.Shared.ExportFormatType.Text
				mySendMailOptions.DiskOptions = myDiskOptions

				Dim ef As New CrystalDecisions.Shared.TextFormatOptions
				ef.CharactersPerInch = 12
				ef.LinesPerPage = 0

				_exportOptions = myReportDoc.ExportOptions
				_exportOptions.ExportDestinationOptions = myDiskOptions

				_exportOptions.ExportFormatOptions = ef
				_exportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.Text
				_exportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
				myReportDoc.Export(_exportOptions)

				Console.WriteLine("File saved to " & Filename & " for report: " & CrystalReportSource)
				If handleReport(mySendMailOptions, myReportDoc, nSmtp) = False Then
					Throw New Exception("Error determining where to output report.")
				End If
			End If
		Catch ex As Exception
			Throw ex
		Finally
			_reportDocument.Close()
			_reportDocument.Dispose()
		End Try
	End Sub
	''' <summary>
	''' Copies the object's mail settings into the SendMailOptions instance passed in. The export
	''' methods call it first, so the recipient check they make right after sees these values.
	''' </summary>
	Private Sub updateSendmailOptions(ByVal nSendMailOptions As SendMailOptions)
		'Sets the send mail options from the persistent value on the cmlCrystal object
		Try
			With nSendMailOptions
				.Subject = EmailSubject
				.MailBodyMessage = EmailMessage
				.Recipients = EmailRecipientString
				.CarbonCopy = EmailCCRecipients
				.BlindCarbonCopy = EmailBCRecipients
				.AutoSend = AutoSendEmail
				.EmailClient = EmailClient
				.EmailSendLogLocation = EmailLogLocation
				.ControlID = ControlID
				' DocumentID is trimmed here but ControlID is passed as set.
				.DocumentID = DocumentID.Trim
				If ExportToFile Then
					.SaveToFile = True
				Else
					.SaveToFile = False
				End If
				.SaveEmailAsDraft = SaveEmailAsDraft
			End With
		Catch ex As Exception
			Throw ex
		End Try
	End Sub
	''' <summary>
	''' Decides what follows an export. Email by SMTP either sends at once and closes the document,
	''' or opens the viewer. Email by any other client goes through Outlook. A file destination
	''' opens the viewer unless ExportToFile is set. It returns True whenever it does not throw.
	''' </summary>
	Private Function handleReport(ByVal nSendmailOptions As SendMailOptions, ByVal nReportSource As CrystalDecisions.CrystalReports.Engine.ReportDocument, ByVal nSmtp As Smtp) As Boolean
		'## Mail and Save
		Try
			myViewer.DiskFileDestinationOptions = nSendmailOptions.DiskOptions
			' This replaces the DeleteDestinationFile value openFile copied from
			' DeleteDestinationFileOnExit, so SaveToFile decides it for every export.
			myViewer.DeleteDestinationFile = Not nSendmailOptions.SaveToFile
			If DestinationType = TypeDestination.eMail Then
				If EmailClient = TypeEmailClient.SMTP Then
					If nSendmailOptions.AutoSend Then
						' False for nSilentMode makes SendMailOutSMTP show a confirmation box
						' after sending.
						SendMailOutSMTP(nSendmailOptions, nSmtp, False)
						nReportSource.Close()
						nReportSource.Dispose()
					Else
						Me.ShowViewer(nSendmailOptions, nSmtp)
					End If
				Else
					SendMailOutOutlook(nSendmailOptions)
				End If
			ElseIf DestinationType = TypeDestination.File Then
				' With ExportToFile set, the exported file is the whole result, so nothing else
				' happens.
				If ExportToFile Then
				Else
					Me.ShowViewer(nSendmailOptions, nSmtp)
				End If
			End If
			Return True
		Catch ex As Exception
			Throw ex
		End Try
	End Function
	'Strips out those pesky double-quotes around TAB ouput.
	Public Function stripQuotes(ByVal nFilename As String) As Integer
		Dim _firstTime As Boolean = False
		Dim _tmpFile As String
		Dim _writer As StreamWriter
		Try
			_firstTime = False
			_tmpFile = System.IO.Path.GetTempFileName
			' The output goes to a temporary file first, since the source is still open in the
			' parser while it is read.
			_writer = New StreamWriter(_tmpFile)
			Using parser As FileIO.TextFieldParser = New FileIO.TextFieldParser(nFilename)
				parser.SetDelimiters(vbTab)
				parser.TextFieldType = FieldType.Delimited
				parser.TrimWhiteSpace = True
				parser.HasFieldsEnclosedInQuotes = True
				Dim _line As New System.Text.StringBuilder
				Dim _currentLine() As String = Nothing
				Dim _columncount As Integer
				Do While Not parser.EndOfData
					' A record the parser rejects is dropped from the output and reading continues
					' with the next one.
					Try
						_line = New Text.StringBuilder
						_currentLine = parser.ReadFields
						' _firstTime marks the first field of a record so it is written without a
						' leading tab.
						_firstTime = True

						For _columncount = 1 To _currentLine.Length
							If _firstTime Then
								_line.Append(_currentLine(_columncount - 1))
								_firstTime = False
							Else
								_line.Append(vbTab + _currentLine(_columncount - 1))
							End If
						Next
						_writer.WriteLine(_line)
					Catch ex As Exception
					End Try
				Loop
				' The writer is closed before the copy so all buffered lines reach the temporary
				' file.
				_writer.Close()
			End Using

			' The temporary file overwrites the original, and then the temporary copy is deleted.
			File.Copy(_tmpFile, nFilename, True)
			File.Delete(_tmpFile)

		Catch ex As Exception
			Throw ex
		End Try
		Return 0
	End Function
	''' <summary>
	''' Same tab-delimited rewrite as stripQuotes, except that records whose first field equals
	''' vbCrLf are skipped.
	''' </summary>
	Public Function removeBlankTextLines(ByVal nFilename As String) As Integer
		Dim _firstTime As Boolean = False
		Dim _tmpFile As String
		Dim _writer As StreamWriter
		Try
			_firstTime = False
			_tmpFile = System.IO.Path.GetTempFileName
			_writer = New StreamWriter(_tmpFile)
			Using parser As FileIO.TextFieldParser = New FileIO.TextFieldParser(nFilename)
				parser.SetDelimiters(vbTab)
				parser.TextFieldType = FieldType.Delimited
				parser.TrimWhiteSpace = True
				parser.HasFieldsEnclosedInQuotes = True
				Dim _line As New System.Text.StringBuilder
				Dim _currentLine() As String = Nothing
				Dim _columncount As Integer
				Do While Not parser.EndOfData
					Try
						_line = New Text.StringBuilder
						_currentLine = parser.ReadFields
						If _currentLine(0) = vbCrLf Then
							Continue Do
						End If
						_firstTime = True

						For _columncount = 1 To _currentLine.Length
							If _firstTime Then
								_line.Append(_currentLine(_columncount - 1))
								_firstTime = False
							Else
								_line.Append(vbTab + _currentLine(_columncount - 1))
							End If
						Next
						_writer.WriteLine(_line)
					Catch ex As Exception
					End Try
				Loop
				_writer.Close()
			End Using

			File.Copy(_tmpFile, nFilename, True)
			File.Delete(_tmpFile)

		Catch ex As Exception
			Throw ex
		End Try
		Return 0
	End Function

	''' <summary>
	''' Builds and sends an HTML mail with the exported file attached, then appends a line to the
	''' email log. Errors are logged and shown in a message box but not rethrown, so the caller
	''' continues after a failed send.
	''' </summary>
	Public Shared Sub SendMailOutSMTP(ByVal nSendMailOpts As SendMailOptions, ByRef nSmtp As Smtp, Optional ByVal nSilentMode As Boolean = True)
		Try
			Dim message As New System.Net.Mail.MailMessage

			message.Subject = nSendMailOpts.Subject
			' On a String, Count is the character count, so this only tests for a non-empty list.
			' Each ";" part is added as one address, and an empty part, such as after a trailing
			' ";", makes Add throw into the Catch.
			If nSendMailOpts.Recipients.Count > 0 Then
				For Each recipient In nSendMailOpts.Recipients.Split(";")
					message.[To].Add(recipient)
				Next
			End If
			If nSendMailOpts.CarbonCopy.Count > 0 Then
				For Each recipient In nSendMailOpts.CarbonCopy.Split(";")
					message.CC.Add(recipient)
				Next
			End If
			If nSendMailOpts.BlindCarbonCopy.Count > 0 Then
				For Each recipient In nSendMailOpts.BlindCarbonCopy.Split(";")
					message.Bcc.Add(recipient)
				Next
			End If
			message.From = New MailAddress(nSmtp.SentFromAddress)
			message.IsBodyHtml = True
			message.Body = nSendMailOpts.MailBodyMessage
			' The attachment reads the file written by the export, so this must run after Export
			' has finished.
			message.Attachments.Add(New System.Net.Mail.Attachment(nSendMailOpts.DiskOptions.DiskFileName))

			Dim mySmtpClient As SmtpClient = New System.Net.Mail.SmtpClient(nSmtp.SmtpServer)
			mySmtpClient.EnableSsl = nSmtp.SmtpEnableSsl
			mySmtpClient.Credentials = New System.Net.NetworkCredential(nSmtp.SmtpUser, nSmtp.SmtpPassword)
			' SmtpPort is converted with CInt, so a non-numeric port throws into the Catch before
			' anything is sent.
			mySmtpClient.Port = CInt(nSmtp.SmtpPort)



			' With DebugFakeSend set, the message is not sent, but the log line below still
			' records it as sent.
			If Not nSendMailOpts.DebugFakeSend Then
				mySmtpClient.Send(message)
			End If
			' Disposing the attachments releases the attached file so it can later be deleted or
			' overwritten.
			message.Attachments.Dispose()
			message.Dispose()

			File.AppendAllText(nSendMailOpts.EmailSendLogLocation, "eMail for # " + nSendMailOpts.ControlID + " was sent to: " + nSendMailOpts.Recipients.ToString + vbCrLf)

			If nSilentMode = False Then
				MsgBox("=== Mail Sent === Email sent to " + nSendMailOpts.Recipients.ToString + " for report: " + nSendMailOpts.DiskOptions.DiskFileName + vbCrLf, MsgBoxStyle.Information, "Email Sent")
			End If

			If nSendMailOpts.AutoSend Then
			End If
		Catch ex As Exception
			File.AppendAllText(nSendMailOpts.EmailSendLogLocation, "eMail for " + nSendMailOpts.ControlID + " failed to be sent to: " + nSendMailOpts.Recipients.ToString + vbCrLf)
			MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
		End Try
	End Sub
	''' <summary>
	''' Creates an Outlook mail item through COM automation with the exported file attached. It
	''' sends it, saves it as a draft or displays it, depending on AutoSend and SaveEmailAsDraft.
	''' Unlike the SMTP path, errors are logged, shown and then rethrown.
	''' </summary>
	Public Shared Sub SendMailOutOutlook(ByRef nSendMailOptions As SendMailOptions)
		'sends mail out the outlook
		'prepares Outlook

		Try
			Dim oApp As Microsoft.Office.Interop.Outlook.Application
			' The item is held as Object, so its members are bound at run time.
			Dim oMsg As Object
			oApp = New Microsoft.Office.Interop.Outlook.Application

			oMsg = oApp.CreateItem(Microsoft.Office.Interop.Outlook.OlItemType.olMailItem)

			oMsg.Subject = nSendMailOptions.Subject

			' Outlook takes the ";" separated strings as they are, with no splitting here.
			oMsg.To = nSendMailOptions.Recipients

			oMsg.CC = nSendMailOptions.CarbonCopy

			oMsg.BCC = nSendMailOptions.BlindCarbonCopy

			oMsg.BodyFormat = Microsoft.Office.Interop.Outlook.OlBodyFormat.olFormatHTML
			oMsg.htmlbody = "<HTML><BODY>" + nSendMailOptions.MailBodyMessage + "</BODY></HTML>"

			oMsg.Attachments.Add(nSendMailOptions.DiskOptions.DiskFileName, 1, 1, nSendMailOptions.DiskOptions.DiskFileName)

			If nSendMailOptions.AutoSend Then
				If Not nSendMailOptions.DebugFakeSend Then
					oMsg.send()
				End If
				' After an automatic send the exported file is deleted unless SaveToFile asked to
				' keep it.
				If nSendMailOptions.SaveToFile = False Then
					IO.File.Delete(nSendMailOptions.DiskOptions.DiskFileName)
				End If
			Else
				If nSendMailOptions.SaveEmailAsDraft Then
					oMsg.Save()
				Else
					oMsg.Display()
				End If
			End If
			' This line is written for drafts and displayed messages too, not only for sent ones.
			File.AppendAllText(nSendMailOptions.EmailSendLogLocation, "eDocument for Control # " + nSendMailOptions.ControlID + " was sent to: " + nSendMailOptions.Recipients.ToString + vbCrLf)
		Catch ex As Exception
			File.AppendAllText(nSendMailOptions.EmailSendLogLocation, "eDocument for Control # " + nSendMailOptions.ControlID + " failed to be sent to: " + nSendMailOptions.Recipients.ToString + vbCrLf)
			MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Throw ex
		Finally
		End Try
	End Sub

	''' <summary>
	''' Returns True if the string, prefixed with an XML declaration, reads to the end without
	''' error. It returns False for XmlException and the two argument exceptions and rethrows
	''' anything else. Input that carries its own declaration fails, because a second declaration is
	''' not allowed after the first.
	''' </summary>
	Public Shared Function TryParseXml(ByVal xml As String) As Boolean
		Try
			Dim myInfo As String = "<?xml version='1.0'?>" & xml
			Dim myConformanceSettings As New XmlReaderSettings()
			With myConformanceSettings
				.CheckCharacters = False
				' Auto conformance lets the reader accept fragments as well as whole documents.
				.ConformanceLevel = System.Xml.ConformanceLevel.Auto
				.IgnoreComments = True
				.IgnoreWhitespace = True
				.ValidationType = ValidationType.DTD
			End With
			Using xmlIn As XmlReader = XmlReader.Create(New StringReader(myInfo), myConformanceSettings)
				' Reading every node is what performs the check; the content itself is discarded.
				Do While (xmlIn.Read())

				Loop
			End Using
			Return True
		Catch xmlEx As XmlException
			Return False
		Catch invalidArgEx As CrystalDecisions.CrystalReports.Engine.InvalidArgumentException
			Return False
		Catch argEx As ArgumentException
			Return False
		Catch ex As Exception
			Throw ex
		End Try
	End Function

	''' <summary>
	''' Prepares the shared ReportDocument and gives it to the viewer window, along with the mail
	''' options, SMTP settings, a clone of ConnClass and the selection formula. It shows the window
	''' non-modally and returns at once.
	''' </summary>
	Public Sub ShowViewer(ByVal nSendmailOpts As SendMailOptions, ByVal nSMTP As Smtp)

        Dim newSplash As New ECRViewer2010.SplashScreen1
        newSplash.Show("Generating Crystal Report...")

		If SelectionFormula <> Nothing Then
			ReportDocument.DataDefinition.RecordSelectionFormula = SelectionFormula
		End If

		'Set the report's title
		If ReportTitle <> Nothing Then
			ReportDocument.SummaryInfo.ReportTitle = ReportTitle
		End If

		'To discard the saved data
		If DiscardSavedData AndAlso ReportDocument.HasSavedData Then
			ReportDocument.Refresh()
		End If

		myViewer.SendMailOpts = nSendmailOpts
		myViewer.SMTP = nSMTP
		' ConnClass is set by openFile; calling this without it would fail here.
		myViewer.ConnClass = ConnClass.Clone()
		myViewer.SelectionFormula = SelectionFormula

		' Once the viewer holds this document, the export methods' Finally blocks see it as the
		' ReportSource and leave it open.
		myViewer.CrystalReportViewerEmail.ReportSource = ReportDocument

		myViewer.Show()
		myViewer.Refresh()
		newSplash.Close()
		newSplash.Dispose()
	End Sub
	''' <summary>
	''' Splits DictionaryKeys and DictionaryValues on "|" and pairs them by position. For example,
	''' keys "A|B" and values "1|2" add A=1 and B=2. Unequal counts throw before anything is added.
	''' </summary>
	Sub populateParmDictionary()
		If String.IsNullOrEmpty(DictionaryKeys) Then
			Throw New ArgumentException("Dictionary Keys array string is empty or null")
		End If
		If String.IsNullOrEmpty(DictionaryValues) Then
			Throw New ArgumentException("Dictionary Values array string is empty or null")
		End If
		Dim keys() As String = DictionaryKeys.Split("|")
		Dim values() As String = DictionaryValues.Split("|")
		If keys.Count <> values.Count Then
			Throw New ArgumentException("The number of keys does not equal the number of values provided.")
		End If
		Dim parmCount As Integer = 0
		For Each key In keys
			' Entries are added to the existing ParmDic, so a key already present, from the same
			' list or an earlier call, makes Add throw ArgumentException partway through.
			ParmDic.Add(key, values(parmCount))
			parmCount += 1
		Next

	End Sub
	Sub OpenEmailLog(ByVal nFilename As String)
		' Opens the log file with whatever application the system associates with its file type.
		Process.Start(nFilename)
	End Sub
	''' <summary>
	''' Closes the report and clears the fields. Assigning Nothing to a Boolean or Integer field
	''' resets it to False or 0. myViewer and the other fields not listed keep their values.
	''' </summary>
	Sub Dispose()
		_reportDocument.Close()
		_crystalReportSource = Nothing
		_database = Nothing
		_destinationType = Nothing
		_dictionarykeys = Nothing
		_dictionaryvalues = Nothing
		_discardsaveddata = Nothing
		_dsn = Nothing
		_emailccrecipients = Nothing
		_emailclient = Nothing
		_emailMessage = Nothing
		_emailrecipients = Nothing
		_emailsubject = Nothing
		_exportOptions = Nothing
		_exportPath = Nothing
		_filename = Nothing
		_logerrors = Nothing
		_outputtype = Nothing
		_parmsDic = Nothing
		_password = Nothing
		_printtoscreen = Nothing
		_reportDocument = Nothing
		_reporttitle = Nothing
		_selectedNoFormat = Nothing
		_selectionFormula = Nothing
		_selectionformula_cml = Nothing
		_useauthSecurity = Nothing
		_userid = Nothing
	End Sub
	''' <summary>
	''' The single viewer form, created with this object, is shared by openFile, handleReport,
	''' ShowViewer and every export method, whose cleanup compares its ReportSource with the
	''' document.
	''' </summary>
	Dim myViewer As New ECRViewer2010.frmViewerEmail
End Class
