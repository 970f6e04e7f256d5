' Loads one report-delivery setup row from the company's crystal documents master table into plain
' properties. It also lists the report names configured for a control id and expands placeholder
' tokens in text such as file names. Both getCRReportMasterInfo overloads and createReportList
' clone ConnCls and pass CompanyDataContext to CheckConnection before querying, so ConnCls must be
' set first. The lookups fill the properties only when a row matches; otherwise the object keeps
' whatever values it already had. replaceVariables reads no instance state and can be called on
' its own.
Imports EvtaNex

Public Class CRReportMasterRecord

    Private _reporttype As ReportTypes
    Private _controlid As String
    Private _reportname As String
    Private _outputtype As ECR.Common.Descriptor.CrystalOutputTypes
    Private _sourcefile As String
    Private _destinationfile As String
    Private _emaildocument As Boolean
    Private _autosendemail As Boolean
    Private _toaddress As String
    Private _ccaddress As String
    Private _bcaddress As String
    Private _connection As Connection
    ''' <summary>
    ''' Every query runs against this context. It can be swapped through CompanyDataContext, and
    ''' each lookup passes it to CheckConnection on a clone of ConnCls before using it.
    ''' </summary>
    Private _companydatacontext As New CompanyDataDataContext(String.Empty)
    Private _emailmessageid As String

    Public Property EmailMessageID() As String
        Get
            Return Me._emailmessageid
        End Get
        Set(ByVal value As String)
            Me._emailmessageid = value
        End Set
    End Property

    Friend Property CompanyDataContext() As CompanyDataDataContext
        Get
            Return Me._companydatacontext
        End Get
        Set(ByVal value As CompanyDataDataContext)
            Me._companydatacontext = value
        End Set
    End Property

    Public Property ConnCls() As Connection
        Get
            Return Me._connection
        End Get
        Set(ByVal value As Connection)
            Me._connection = value
        End Set
    End Property

    Public Property EmailBcAddress() As String
        Get
            Return Me._bcaddress
        End Get
        Set(ByVal value As String)
            Me._bcaddress = value
        End Set
    End Property

    Public Property EmailCcAddress() As String
        Get
            Return Me._ccaddress
        End Get
        Set(ByVal value As String)
            Me._ccaddress = value
        End Set
    End Property
    Public Property EmailToAddress() As String
        Get
            Return Me._toaddress
        End Get
        Set(ByVal value As String)
            Me._toaddress = value
        End Set
    End Property

    Public Property AutosendEmail() As Boolean
        Get
            Return Me._autosendemail
        End Get
        Set(ByVal value As Boolean)
            Me._autosendemail = value
        End Set
    End Property

    Public Property EmailDocument() As Boolean
        Get
            Return Me._emaildocument
        End Get
        Set(ByVal value As Boolean)
            Me._emaildocument = value
        End Set
    End Property

    Public Property DestinationFile() As String
        Get
            Return Me._destinationfile
        End Get
        Set(ByVal value As String)
            Me._destinationfile = value
        End Set
    End Property

    Public Property SourceFile() As String
        Get
            Return Me._sourcefile
        End Get
        Set(ByVal value As String)
            Me._sourcefile = value
        End Set
    End Property

    Public Property OutputType() As ECR.Common.Descriptor.CrystalOutputTypes
        Get
            Return Me._outputtype
        End Get
        Set(ByVal value As ECR.Common.Descriptor.CrystalOutputTypes)
            Me._outputtype = value
        End Set
    End Property
    Public Property ReportName() As String
        Get
            Return Me._reportname
        End Get
        Set(ByVal value As String)
            Me._reportname = value
        End Set
    End Property
    Public Property ControlID() As String
        Get
            Return Me._controlid
        End Get
        Set(ByVal value As String)
            Me._controlid = value
        End Set
    End Property
    Public Property ReportType() As ReportTypes
        Get
            Return Me._reporttype
        End Get
        Set(ByVal value As ReportTypes)
            Me._reporttype = value
        End Set
    End Property
    ''' <summary>
    ''' Filters on report type, trimmed card id, product id and Default_Report = 1, so only the row
    ''' flagged as default is picked. Take(1).Count is an existence check, and SingleOrDefault then
    ''' throws if several default rows match. Numeric flags become True for any nonzero value, and
    ''' ControlID keeps the card id exactly as passed in, untrimmed.
    ''' </summary>
    Public Sub getCRReportMasterInfo(ByVal nReportType As ReportTypes, ByVal nCardID As String, Optional ByVal nProductID As Integer = ProductID.BankReconcile)
        Try
            With CompanyDataContext
                Using nConn As Connection = Me.ConnCls.Clone ' it worksbecause the User and SecuredConnectionString are the same for both entities
                    nConn.CheckConnection(CompanyDataContext)
                    Dim prec = (From cmr In .TWO_Crystal_Documents_MSTRs Where cmr.Crystal_Report_Type = nReportType And cmr.EmailCardID = nCardID.Trim And cmr.Default_Report = 1 And cmr.EmailDictionaryID = nProductID)
                    ' With no matching row nothing is assigned, so every property keeps its
                    ' earlier value.
                    If prec.Take(1).Count > 0 Then

                        With prec.SingleOrDefault
                            Me.AutosendEmail = (.Auto_Send_Email <> 0)
                            Me.ControlID = nCardID
                            Me.DestinationFile = .Crystal_Destination_File
                            Me.EmailToAddress = .EmailToAddress
                            Me.EmailBcAddress = .EmailBccAddress
                            Me.EmailCcAddress = .EmailCcAddress
                            Me.EmailDocument = (.Email_Document <> 0)
                            Me.OutputType = .EmailDocumentFormat
                            Me.ReportName = .RPRTNAME
                            Me.ReportType = nReportType
                            Me.SourceFile = .Crystal_Source_File
                            ' EmailMessageID is trimmed, while the other text columns are copied
                            ' as stored.
                            Me.EmailMessageID = .EmailMessageID.Trim
                        End With
                    End If
                End Using
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same mapping as the report-type overload but matches on the trimmed report name and
    ''' does not require Default_Report, so it can load a non-default row. ReportType is left at its
    ''' current value.
    ''' </summary>
    Public Sub getCRReportMasterInfo(ByVal nReportName As String, ByVal nCardID As String, Optional ByVal nProductID As Integer = ProductID.BankReconcile)
        Try
            With CompanyDataContext
                Using nConn As Connection = Me.ConnCls.Clone
                    nConn.CheckConnection(CompanyDataContext)
                    ' Switches the context's own connection to the clone's database before
                    ' querying, a step the report-type overload does not take.
                    .Connection.ChangeDatabase(nConn.Database)
                    Dim prec = (From cmr In .TWO_Crystal_Documents_MSTRs Where cmr.RPRTNAME = nReportName.Trim And cmr.EmailCardID = nCardID.Trim And cmr.EmailDictionaryID = nProductID)
                    If prec.Take(1).Count > 0 Then
                        With prec.SingleOrDefault
                            Me.AutosendEmail = (.Auto_Send_Email <> 0)
                            Me.ControlID = nCardID
                            Me.DestinationFile = .Crystal_Destination_File
                            Me.EmailToAddress = .EmailToAddress
                            Me.EmailBcAddress = .EmailBccAddress
                            Me.EmailCcAddress = .EmailCcAddress
                            Me.EmailDocument = (.Email_Document <> 0)
                            Me.OutputType = .EmailDocumentFormat
                            Me.ReportName = .RPRTNAME
                            Me.ReportType = _reporttype
                            Me.SourceFile = .Crystal_Source_File
                            Me.EmailMessageID = .EmailMessageID.Trim
                        End With
                    End If
                End Using
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Function replaceVariables(ByVal nString As String, ByVal nDocumentID As String, ByVal nControlID As String, ByVal nDate As Date, Optional ByVal nPerformStringReplace As Boolean = False) As String
        Try
            Dim vStr As String = nString
            If vStr.Contains("[@") AndAlso vStr.Contains("]") Then
                Dim vStart As Integer = 1
                Dim vEnd As Integer = 0
                ' InStr is 1-based while Substring is 0-based, hence vStart - 1, and the length
                ' vEnd - (vStart - 1) includes the closing bracket. Replace swaps every copy of
                ' that segment at once, and the search resumes at vStart. Example: with month 3
                ' and day 7, "Stmt[@MMDD]" sends "MMDD" to the inner call, which returns "0307",
                ' leaving "Stmt0307" for the rest of the outer call.
                While InStr(vStart, vStr, "[@") > 0
                    vStart = InStr(vStart, vStr, "[@")
                    vEnd = InStr(vStart, vStr, "]")
                    vStr = vStr.Replace(vStr.Substring(vStart - 1, vEnd - (vStart - 1)), replaceVariables(vStr.Substring(vStart - 1, vEnd - (vStart - 1)).Replace("[@", "").Replace("]", ""), nDocumentID, nControlID, nDate, True))
                End While
            End If
            If nPerformStringReplace Then
                vStr = vStr.Replace("[", "").Replace("@", "").Replace("]", "")
                ' YYYY is replaced before YY so a four-letter year pattern is not read as two
                ' two-digit years. The two-digit year is the last two characters of the year.
                vStr = vStr.ToUpper.Replace("MM", nDate.Month.ToString.PadLeft(2, "0"))
                vStr = vStr.ToUpper.Replace("DD", nDate.Day.ToString.PadLeft(2, "0"))
                vStr = vStr.ToUpper.Replace("YYYY", nDate.Year.ToString.PadLeft(4, "0"))
                vStr = vStr.ToUpper.Replace("YY", nDate.Year.ToString.Substring(2, 2).PadLeft(2, "0"))
            Else
                ' Tokens are checked from longer to shorter: @DOCID before @ID, and the full date
                ' patterns before @YYYY, @YY, @MM and @DD, so a short token never consumes part of
                ' a longer one.
                If vStr.ToUpper.Contains("@DOCID") Then
                    vStr = vStr.ToUpper.Replace("@DOCID", nDocumentID.Trim)
                End If
                If vStr.ToUpper.Contains("@ID") Then
                    vStr = vStr.ToUpper.Replace("@ID", nControlID.Replace("/", "").Replace(".", ""))
                End If
                If vStr.ToUpper.Contains("@DATE") Then
                    ' @DATE uses the date's default string form for the current culture, with
                    ' slashes, dots, spaces and colons removed, so its layout depends on the
                    ' machine's culture settings.
                    vStr = vStr.ToUpper.Replace("@DATE", nDate.ToString.Replace("/", "").Replace(".", "").Replace(" ", "").Replace(":", ""))
                End If
                If vStr.ToUpper.Contains("@MMDDYYYY") Then
                    vStr = vStr.ToUpper.Replace("@MMDDYYYY", nDate.ToString("MMddyyyy"))
                End If
                If vStr.ToUpper.Contains("@DDMMYYYY") Then
                    vStr = vStr.ToUpper.Replace("@DDMMYYYY", nDate.ToString("ddMMyyyy"))
                End If
                If vStr.ToUpper.Contains("@YYYYDDMM") Then
                    vStr = vStr.ToUpper.Replace("@YYYYDDMM", nDate.ToString("yyyyddMM"))
                End If
                If vStr.ToUpper.Contains("@YYYYMMDD") Then
                    vStr = vStr.ToUpper.Replace("@YYYYMMDD", nDate.ToString("yyyyMMdd"))
                End If
                If vStr.ToUpper.Contains("@YYYY") Then
                    vStr = vStr.ToUpper.Replace("@YYYY", nDate.Year.ToString)
                End If
                If vStr.ToUpper.Contains("@YY") Then
                    vStr = vStr.ToUpper.Replace("@YY", nDate.Year.ToString.Substring(2, 2)).PadLeft(2, "0")
                End If
                If vStr.ToUpper.Contains("@MM") Then
                    vStr = vStr.ToUpper.Replace("@MM", nDate.Month.ToString.PadLeft(2, "0"))
                End If
                If vStr.ToUpper.Contains("@DD") Then
                    vStr = vStr.ToUpper.Replace("@DD", nDate.Day.ToString.PadLeft(2, "0"))
                End If
            End If
            ' StrConv ProperCase capitalizes the first letter of each word and lower-cases the
            ' rest, so "CASH REPORT" comes back as "Cash Report".
            Return StrConv(vStr, VbStrConv.ProperCase)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the trimmed report names configured for the trimmed control id, ordered by
    ''' description. When existsBankReportsMaster finds nothing, the new empty list is returned
    ''' rather than Nothing.
    ''' </summary>
    Public Function createReportList(ByVal nControlID As String) As List(Of String)
        Try
            Dim vlst As New List(Of String)
            With CompanyDataContext
                Using nConn As Connection = Me.ConnCls.Clone
                    nConn.CheckConnection(CompanyDataContext)
                    If .existsBankReportsMaster(nControlID.Trim) Then
                        vlst = (From r In .getBankReportsMaster(nControlID.Trim) Order By r.DSCRIPTN Select r.RPRTNAME.Trim).ToList
                    End If
                End Using
            End With
            Return vlst
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
