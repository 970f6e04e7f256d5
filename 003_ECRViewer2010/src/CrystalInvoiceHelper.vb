' Looks up the Crystal report source file for a configured report by reading generic report
' records from the company database. Callers set ConnCls, DictID, ReportName, ControlID and
' ReportType, then call getReportSource. It checks those values, builds a connection string from
' ConnCls and stores it in ConnectionString. It then returns the trimmed source path of the first
' matching record and copies that record's email settings into MessageID and AutoSendEmail.
' FormatSQLStrings separately wraps a value in single quotes for SQL text and refuses any value
' that already contains one.
Imports Microsoft.VisualBasic.ControlChars

Imports TWO.Connection
Imports System.Runtime.CompilerServices

<ComClass()>
Public Class CrystalInvoiceHelper

#Region "PROPERTIES"
    Const REPORTS_MASTER As String = "TWO04905"
    Const SOP_CRYSTALBATCH As String = "TWO_SOP_CrystalBatch"

    Dim _connectionclass As New Connection
    ''' <summary>
    ''' AutoSendEmail and MessageID are outputs: getReportSource overwrites them from the matched
    ''' record, so read them only after a call that returned a path.
    ''' </summary>
    Public Property AutoSendEmail As Boolean
    Public Property MessageID As String
    ''' <summary>
    ''' Passed unchanged to both existsGenericReport and getGenericReport, so the existence check
    ''' and the fetch use the same filter; 0 unless the caller sets it.
    ''' </summary>
    Public Property UseDefaultReport As Int32 = 0
    Public Property ControlID As String
    Public Property PrintToScreen As Boolean
    Public Property DictID As Integer
    Public Property ReportName As String
    Public Property ReportType As Integer
    Public Property TableName As String
    Public Property SopTypes As String
    Public Property BatchSource As String
    Public Property BatchNumber As String
    Dim _connectionstring As String = String.Empty
    Public Property ConnectionString As String
        Get
            Return _connectionstring
        End Get
        Set(value As String)
            _connectionstring = value
        End Set
    End Property
    Public Property ConnCls As Connection
        Get
            Return _connectionclass
        End Get
        Set(value As Connection)
            _connectionclass = value
        End Set
    End Property

#End Region

#Region "HELPER FUNCTIONS"


    ''' <summary>
    ''' Because we are using SQL dynamic methods, to prevent
    ''' injections, we must make sure that there are no single quotes
    ''' in the string.  Then we fill in our single quotes around
    ''' the string
    ''' </summary>
    ''' <returns></returns>
    Public Function FormatSQLStrings(nString As String) As String
        Dim ostr As String = nString

        ' InStr gives the 1-based position of the tick or 0 when there is none, and any nonzero
        ' value counts as True: "O'Neil" gives 2 and throws, while " ABC " becomes "'ABC'".
        If InStr(nString, "'") Then
            Throw New System.ArgumentException("Your string value includes a single tick mark.  You cannot pass in string with single tick marks")
        Else
            ostr = "'" & ostr.Trim() & "'"
        End If

        Return ostr
    End Function
#End Region

    ''' <summary>
    ''' Each required value is checked in turn, and the first one missing raises an
    ''' ArgumentException naming it. DictID and ReportType count as missing when 0.
    ''' </summary>
    Function getReportSource() As String

        If ConnCls Is Nothing Then
            Throw New System.ArgumentException("The ConnCls was not populated.")
        End If

        If DictID = 0 Then
            Throw New System.ArgumentException("The Dictionary ID was not populated.")
        End If

        If String.IsNullOrEmpty(ReportName) Then
            Throw New System.ArgumentException("The Report Name was not populated.")
        End If

        If String.IsNullOrEmpty(ControlID) Then
            Throw New System.ArgumentException("The Control ID was not populated.")
        End If

        If ReportType = 0 OrElse _ReportType = 0 Then
            Throw New System.ArgumentException("The Report type was not populated.")
        End If

        'Get The Connection String
        Dim connstr As String = TWO.Data.Connectivity.CreateConnectionString(ConnCls.Server, ConnCls.User, ConnCls.Password, ConnCls.Database, False)
        ' Passes the plain string through a secure-string form so ConnectionStringAddPassword can
        ' add ConnCls.Password, then converts the result back to plain text.
        connstr = TWO.Authentication.Security.ConvertToUnsecureString(TWO.Data.Connectivity.ConnectionStringAddPassword(TWO.Authentication.Security.ConvertToSecureString(connstr), ConnCls.Password))

        Try
            If String.IsNullOrEmpty(connstr) Then
                Throw New System.Exception("Could not create connection string.  ConStr=" + connstr)
            Else

                ' Kept on the instance so the caller can reuse the same connection string after
                ' this call.
                ConnectionString = connstr

                Dim companyDB As New CompanyDataDataContext(connstr)
                Try
                companyDB.Connection.ConnectionString = ConnectionString
                companyDB.Connection.Open()

                ' Switches to ConnCls.Database after opening, so both report queries run against
                ' that database.
                companyDB.Connection.ChangeDatabase(ConnCls.Database)

                ' When no record matches, the loop is skipped and control falls through to Return
                ' Nothing.
                If companyDB.existsGenericReport(ReportType,
                                                 ControlID,
                                                 ReportName,
                                                 DictID,
                                                 UseDefaultReport) Then

                    For Each rpt In companyDB.getGenericReport(ReportType,
                                                             ControlID,
                                                             ReportName,
                                                             DictID,
                                                             UseDefaultReport)

                        MessageID = rpt.EmailMessageID
                        AutoSendEmail = CBool(rpt.Auto_Send_Email)
                        ' Returns from inside the loop, so only the first matching record is used;
                        ' the Finally block still closes and disposes the context before the value
                        ' reaches the caller.
                        Return rpt.Crystal_Source_File.Trim

                    Next

                End If

                Finally
                companyDB.Connection.Close()
                companyDB.Connection.Dispose()
                companyDB.Dispose()
                End Try


            End If

            Return Nothing

        Catch ex As Exception
            Throw ex
        End Try

    End Function


End Class
