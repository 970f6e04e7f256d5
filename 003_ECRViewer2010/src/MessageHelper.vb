Imports cmlCrystal
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
''' <summary>
''' ComClass exposes the public members to COM clients and itself applies ClassInterfaceType.None,
''' so only the generated interface is visible to them.
''' </summary>
<ComClass()> Public Class MessageHelper
    ''' <summary>
    ''' This is the name of the system database that holds the placeholder field definitions.
    ''' </summary>
    Const DYNAMICS As String = "DYNAMICS"
    ''' <summary>
    ''' A default Connection is created here so that ConnCls is never Nothing. Callers replace it
    ''' through ConnCls before getMessage.
    ''' </summary>
    Private _connectionclass As TWO.Connection.Connection = New TWO.Connection.Connection
    Private _messageid As String
    Private _seriesid, _documentid As Integer
    Private _subject, _body As String
    Private _messagefrom As String
    Private _replytoaddress As String
    Private _connectionstring As String
    Private _dicid As Integer
    Private _opendocument As Boolean
    Private _controlid As String
    Public Property ConnectionString() As String
        Get
            Return _connectionstring
        End Get
        Set(value As String)
            _connectionstring = value
        End Set
    End Property
    Public Property ReplyToAddress() As String
        Get
            Return _replytoaddress
        End Get
        Set(value As String)
            _replytoaddress = value
        End Set
    End Property
    Public Property MessageFrom() As String
        Get
            Return _messagefrom
        End Get
        Set(value As String)
            _messagefrom = value
        End Set
    End Property

    ''' <summary>
    ''' Set the message body before setting values
    ''' </summary>
    Public Property Body() As String
        Get
            ' The filled text is written back to _body, so placeholders are resolved on the first
            ' read only, and later reads return the stored result without querying again.
            ' SeriesID, DocumentID, DicID, OpenDocument and ControlID must be set before the first
            ' read. An empty ControlID throws once the text holds a placeholder.
            If existsVariablesInString(_body) Then
                _body = replaceVariables(_body, SeriesID, DocumentID, DicID, OpenDocument, ControlID)
            End If
            If existsCustomVariablesInString(_body) Then
                _body = replaceCustomVariables(_body, SeriesID, DocumentID, DicID, OpenDocument, ControlID)
            End If
            Return _body
        End Get
        Set(value As String)
            _body = value
        End Set
    End Property
    ''' <summary>
    ''' Set the message subject before setting values
    ''' </summary>
    Public Property Subject() As String
        Get
            If existsVariablesInString(_subject) Then
                _subject = replaceVariables(_subject, SeriesID, DocumentID, DicID, OpenDocument, ControlID)
            End If
            If existsCustomVariablesInString(_subject) Then
                _subject = replaceCustomVariables(_subject, SeriesID, DocumentID, DicID, OpenDocument, ControlID)
            End If
            Return _subject
        End Get
        Set(value As String)
            _subject = value
        End Set
    End Property
    Public Property ControlID() As String
        Get
            Return _controlid
        End Get
        Set(value As String)
            _controlid = value
        End Set
    End Property
    Public Property OpenDocument As Boolean
        Get
            Return _opendocument
        End Get
        Set(value As Boolean)
            _opendocument = value
        End Set
    End Property
    Public Property DicID As Integer
        Get
            Return _dicid
        End Get
        Set(value As Integer)
            _dicid = value
        End Set
    End Property
    ''' <summary>
    ''' This property set is REQUIRED.
    ''' </summary>
    Public Property DocumentID As Integer
        Get
            Return _documentid
        End Get
        Set(value As Integer)
            _documentid = value
        End Set
    End Property
    ''' <summary>
    ''' This property set is REQUIRED.
    ''' </summary>
    Public Property SeriesID As Integer
        Get
            Return _seriesid
        End Get
        Set(value As Integer)
            _seriesid = value
        End Set
    End Property
    Public Property MessageID As String
        Get
            Return _messageid
        End Get
        Set(value As String)
            _messageid = value
        End Set
    End Property
    Public Property ConnCls() As TWO.Connection.Connection
        Get
            Return _connectionclass
        End Get
        Set(value As TWO.Connection.Connection)
            _connectionclass = value
        End Set
    End Property

#Region " Public Methods "

    ''' <summary>
    ''' Call the function first to populate variables
    ''' </summary>
    ''' <returns>0 if execution is successful or 1 if a message record is not found</returns>
    Public Function getMessage(ByVal nMessageID) As Integer
        Dim strConStr As String
        Try
            ' An empty message ID returns 0, the same value as success, without loading any setup.
            If String.IsNullOrEmpty(nMessageID) Then
                getMessage = 0
                Exit Function
            End If

            'create connection string
            strConStr = TWO.Data.Connectivity.GetConnectStrFromDsn(ConnCls.Server, ConnCls.User, ConnCls.Password, ConnCls.Database, False)

            strConStr = TWO.Authentication.Security.ConvertToUnsecureString(TWO.Data.Connectivity.ConnectionStringAddPassword(TWO.Authentication.Security.ConvertToSecureString(strConStr), ConnCls.Password))
            Dim dc As New CompanyDataDataContext()

            If String.IsNullOrEmpty(strConStr) Then
                Throw New Exception("Could not create connection string.  ConStr=" & strConStr)
            End If

            ' The company connection string is kept in ConnectionString before the data context
            ' opens with it.
            ConnectionString = strConStr
            dc.Connection.ConnectionString = ConnectionString
            dc.Connection.Open()

            'change database
            dc.Connection.ChangeDatabase(ConnCls.Database)

            ' If several setup rows match, the values of the last row are kept.
            If dc.existsMessageSetup(nMessageID) Then
                For Each item In dc.getMessageSetup(nMessageID)
                    With item
                        ReplyToAddress = .EmailReplyToAddress
                        MessageFrom = .EmailMessageFrom
                        ' Body and Subject store the raw template here. Placeholders are filled
                        ' when the properties are read.
                        Body = .EmailMessageBody
                        Subject = .EmailMessageSubject
                        ' getMessage sets DocumentID and SeriesID from the setup. DicID,
                        ' OpenDocument and ControlID must still be set by the caller.
                        DocumentID = .EmailDocumentID
                        SeriesID = .EmailSeriesID
                    End With
                Next
            Else
                ' A value of 1 means no setup exists for the message ID, and none of the
                ' properties are changed.
                dc.Connection.Close()
                dc.Connection.Dispose()
                dc.Dispose()
                Return 1
            End If
            dc.Connection.Close()
            dc.Connection.Dispose()
            dc.Dispose()
            getMessage = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <param name="nString">The String to check for variables</param>
    Public Function existsVariablesInString(ByVal nString) As Boolean
        ' The comparison is binary, so it is case-sensitive. A Nothing or empty string has no
        ' match and gives False.
        If InStr(nString, "{%", CompareMethod.Binary) > 0 Then
            existsVariablesInString = True
        Else
            existsVariablesInString = False
        End If

    End Function
    Public Function existsCustomVariablesInString(ByVal nString) As Boolean
        ' Custom placeholders use "[%" and "%]", so they are told apart from the "{%" field
        ' placeholders handled by replaceVariables.
        If InStr(nString, "[%", CompareMethod.Binary) > 0 Then
            existsCustomVariablesInString = True
        Else
            existsCustomVariablesInString = False
        End If
    End Function
    ''' <param name="nString">The string to be searched.</param>
    ''' <param name="nSeriesID">Identifier of the Series:  1=Sales; 2=Purchases; 3=Inventory; 5=POP Receivings; 6=Fixed Assets; 9=Project Series.</param>
    ''' <param name="nDictID">(If nOpenDoc is True, specify DICID from SY.DBO.SY033001; Otherwise, specify DICID from DYNAMICS.dbo.EFSYSTEMS.dbo.EFINTSYSFIELDNAMES) The dictionary identifier of the source Company Database that is configured for the Series specified in nSeriesID.</param>
    ''' <param name="nDocumentID">The document identifier of the source Company Database that is configured for the Series and Dictionary specified in nSeriesID and nDictID.  Example of a few Document ID's:  Sales = 1; Invoicing = 7; Receivables = 2.</param>
    ''' <param name="nOpenDoc">If True, the source Document's open or work table is read; otherwise its history table is read.</param>
    ''' <param name="nControlID">The record value that the field's condition is compared with.</param>
    ''' <remarks>{%FIELDNAM%} variables are supported in this method the Field Name must match the variable name listed in the DYNAMICS.dbo.EfIntSysFieldNames table</remarks>
    Public Function replaceVariables(ByVal nString As String, ByVal nSeriesID As Integer, ByVal nDocumentID As Integer, ByVal nDictID As Integer, ByVal nOpenDoc As Boolean, ByVal nControlID As String) As String
        If String.IsNullOrEmpty(nString) Then
            Return ""
        End If
        ' The control ID is checked only after an empty text has returned "", so empty text never
        ' needs a control ID.
        If String.IsNullOrEmpty(nControlID) Then
            Throw New ArgumentException("The Control ID cannot be null or empty")
        End If
        Dim dID As New Dictionary(Of String, String) 'list of all variable names and values
        Dim retStr As String 'string containing {%%} given back to the class
        retStr = nString
        Dim x, y As Integer
        Dim nCount As Integer = 1
        Dim rCount As Integer = 1
        Dim inside As String = String.Empty
        Dim varTable As String = String.Empty
        Dim varColumn As String = String.Empty
        Dim oString As String = String.Empty
        Dim nString2 As String = String.Empty
        Try
            Dim sysdc As New SystemDataDataContext
            Dim conStr As String
            ' Field definitions are read from the DYNAMICS system database through sysdc. Values
            ' are read from the company database through cn, which uses the same credentials
            ' switched to ConnCls.Database.
            conStr = TWO.Data.Connectivity.CreateConnectionString(ConnCls.Server, ConnCls.User, ConnCls.Password, DYNAMICS, False)
            conStr = TWO.Authentication.Security.ConvertToUnsecureString(TWO.Data.Connectivity.ConnectionStringAddPassword(TWO.Authentication.Security.ConvertToSecureString(conStr), ConnCls.Password))

            If String.IsNullOrEmpty(conStr) Then
                Throw New Exception("Could not create connection string.  ConStr=" & conStr)
            End If

            ' ConnectionString always holds the connection string built last, so after a
            ' replacement it points at DYNAMICS rather than the company database.
            ConnectionString = conStr
            sysdc.Connection.ConnectionString = ConnectionString
            sysdc.Connection.Open()
            sysdc.Connection.ChangeDatabase(DYNAMICS)

            Dim switchCom As String
            switchCom = TWO.Authentication.Security.ConvertToUnsecureString(TWO.Data.Connectivity.ConnectionStringDBSwitch(TWO.Authentication.Security.ConvertToSecureString(conStr), ConnCls.Database))

            Dim cn As New SqlClient.SqlConnection
            Dim comm As New SqlClient.SqlCommand

            cn.ConnectionString = switchCom
            cn.Open()
            cn.ChangeDatabase(ConnCls.Database)
            comm.Connection = cn

            'read string for {% and %}
            Try
                ' The search runs over the untouched nString, not retStr, so replacing values
                ' never shifts the positions still to be read. nCount moves past each "%}" so the
                ' next search starts after it.
                Do While InStr(nCount, nString, "{%", CompareMethod.Binary) > 0
                    y = InStr(nCount, nString, "{%", CompareMethod.Binary)
                    x = InStr(nCount, nString, "%}", CompareMethod.Binary)
                    ' InStr is 1-based and Substring is 0-based. For "Hi {%CUSTNAME%}", y = 4 and
                    ' x = 14, so the start is 5 and the length is 13 - 6 + 1 = 8, giving
                    ' "CUSTNAME". Every "{%" needs a later "%}" for the length to be positive.
                    inside = nString.Substring(y + 2 - 1, (x - 1) - (y + 2) + 1)
                    nCount = x + 2
                    'check if fieldname variable is a fieldname used for variable with {% %} variable opener
                    If sysdc.existsFieldVariable(nSeriesID, nDocumentID, nDictID, inside) Then
                        For Each item In sysdc.getFieldNameVars(nSeriesID, nDocumentID, nDictID, inside)
                            With item
                                ' An open document without an OpenTable reads the work table and
                                ' WorkColumn. An open document with an OpenTable reads that table
                                ' with HistOpenColumn. Otherwise the history table is read, also
                                ' with HistOpenColumn.
                                If nOpenDoc And String.IsNullOrEmpty(.OpenTable) Then
                                    varTable = .WorkTable.Trim
                                    varColumn = .WorkColumn.Trim
                                ElseIf nOpenDoc And Not String.IsNullOrEmpty(.OpenTable) Then
                                    varTable = .OpenTable.Trim
                                    varColumn = .HistOpenColumn.Trim
                                Else
                                    varTable = .HistoryTable.Trim
                                    varColumn = .HistOpenColumn.Trim
                                End If
                                Dim dr As SqlClient.SqlDataReader = Nothing
                                ' The Condition text is appended as stored, followed by the
                                ' parameter, so it must end where a value is expected, as in a
                                ' WHERE clause with a trailing comparison. Only the control ID is
                                ' passed as a parameter. Table, column and condition come from the
                                ' field-name setup rows.
                                nString2 = "select " & varColumn & " from " & ConnCls.Database & ".dbo." & varTable & " " & .Condition.Trim & " @ControlID"
                                comm.CommandText = nString2
                                ' One command object is reused for every lookup, so the parameter
                                ' from the previous query must be cleared first.
                                comm.Parameters.Clear()
                                comm.Parameters.AddWithValue("@ControlID", nControlID.Trim)
                                Try
                                    dr = comm.ExecuteReader()
                                    If dr.HasRows Then
                                        Do While dr.Read()
                                            ' The indexer is used so that several rows, or several
                                            ' definitions for one name, overwrite the value: the
                                            ' last row read wins. A name whose query returns no
                                            ' rows gets no entry, and its placeholder stays in the
                                            ' text.
                                            dID(inside) = dr(0).ToString.Trim
                                        Loop
                                    End If
                                Catch ex As SqlException
                                    Throw
                                Catch e As Exception
                                    Throw e
                                Finally
                                    ' The reader is closed before the command is reused. The one
                                    ' connection can hold only one open reader at a time.
                                    If dr IsNot Nothing Then dr.Close()
                                End Try
                            End With
                        Next

                    Else
                        Continue Do
                    End If
                Loop

                'loop to replace all variables in the variable list
                For Each resz In dID
                    ' Replace covers every occurrence, so a placeholder that appears twice is
                    ' replaced by one entry.
                    retStr = retStr.Replace("{%" & resz.Key.Trim & "%}", resz.Value.Trim)
                Next

                replaceVariables = retStr
            Catch ex As Exception
                Throw ex
            Finally
                ' This Finally also runs on each Exit Function inside the Try, so both connections
                ' are closed on every path out of the lookups.
                comm.Dispose()
                cn.Close()
                cn.Dispose()

                sysdc.Connection.Close()
                sysdc.Connection.Dispose()

            End Try
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function

    ''' <param name="nString">The string to be searched.</param>
    ''' <param name="nSeriesID">Identifier of the Series:  1=Sales; 2=Purchases; 3=Inventory; 5=POP Receivings; 6=Fixed Assets; 9=Project Series.</param>
    ''' <param name="nDictID">(If nOpenDoc is True, specify DICID from SY.DBO.SY033001; Otherwise, specify DICID from DYNAMICS.dbo.EFSYSTEMS.dbo.EFINTSYSFIELDNAMES) The dictionary identifier of the source Company Database that is configured for the Series specified in nSeriesID.</param>
    ''' <param name="nDocumentID">The document identifier of the source Company Database that is configured for the Series and Dictionary specified in nSeriesID and nDictID.  Example of a few Document ID's:  Sales = 1; Invoicing = 7; Receivables = 2.</param>
    ''' <param name="nOpenDoc">If True, the source Document's open or work table is read; otherwise its history table is read.</param>
    ''' <param name="nControlID">The record value that the field's condition is compared with.</param>
    Public Function replaceCustomVariables(ByVal nString As String, ByVal nSeriesID As Integer, ByVal nDocumentID As Integer, ByVal nDictID As Integer, ByVal nOpenDoc As Boolean, ByVal nControlID As String) As String
        If String.IsNullOrEmpty(nString) Then
            Return ""
        End If
        If String.IsNullOrEmpty(nControlID) Then
            Throw New ArgumentException("The Control ID cannot be null or empty")
        End If
        Dim dID As New Dictionary(Of String, String) 'list of all variable names and values
        Dim workList As New List(Of String)
        ' The order matters: index 0 is the key for all other lookups, and indexes 1 to 4 name the
        ' values added from the salesperson tables.
        workList.Add("Salesperson ID")
        workList.Add("Salesperson Name")
        workList.Add("Salesperson Phone")
        workList.Add("Salesperson Fax")
        workList.Add("Salesperson Email")
        'This list should contain variables that are Work or Open Columns for which History Columns exist.
        'If history and open data exist, get open or work data.
        Dim retStr As String 'string containing [%%] given back to the class
        retStr = nString
        Dim x, y As Integer
        Dim nCount As Integer = 1
        Dim rCount As Integer = 1
        Dim inside As String = String.Empty
        Dim varTable As String = String.Empty
        Dim varColumn As String = String.Empty
        Dim oString As String = String.Empty
        Dim nString2 As String = String.Empty
        Try
            Dim sysdc As New SystemDataDataContext
            Dim conStr As String
            conStr = TWO.Data.Connectivity.CreateConnectionString(ConnCls.Server, ConnCls.User, ConnCls.Password, DYNAMICS, False)
            conStr = TWO.Authentication.Security.ConvertToUnsecureString(TWO.Data.Connectivity.ConnectionStringAddPassword(TWO.Authentication.Security.ConvertToSecureString(conStr), ConnCls.Password))

            If String.IsNullOrEmpty(conStr) Then
                Throw New Exception("Could not create connection string.  ConStr=" & conStr)
            End If

            ConnectionString = conStr
            sysdc.Connection.ConnectionString = ConnectionString
            sysdc.Connection.Open()
            sysdc.Connection.ChangeDatabase(DYNAMICS)

            Dim switchCom As String
            switchCom = TWO.Authentication.Security.ConvertToUnsecureString(TWO.Data.Connectivity.ConnectionStringDBSwitch(TWO.Authentication.Security.ConvertToSecureString(conStr), ConnCls.Database))

            Dim cn As New SqlClient.SqlConnection
            Dim comm As New SqlClient.SqlCommand

            cn.ConnectionString = switchCom
            cn.Open()
            cn.ChangeDatabase(ConnCls.Database)
            comm.Connection = cn

            'read string for [% and %]
            Try
                ' Only the first "[%" placeholder is checked against workList. If its name is in
                ' the list, all five salesperson values are fetched and every matching placeholder
                ' is replaced. If not, no custom placeholder in the text is replaced.
                If InStr(nCount, nString, "[%", CompareMethod.Binary) > 0 Then
                    y = InStr(nCount, nString, "[%", CompareMethod.Binary)
                    x = InStr(nCount, nString, "%]", CompareMethod.Binary)
                    inside = nString.Substring(y + 2 - 1, (x - 1) - (y + 2) + 1)
                    nCount = x + 2
                    'check if fieldname variable is a fieldname used for variable with [% %] variable opener
                    If workList.Contains(inside) Then
                        Dim dr As SqlClient.SqlDataReader = Nothing
                        'First get the ID from the variable of the same record
                        If sysdc.existsFieldVariable(nSeriesID, nDocumentID, nDictID, workList(0)) Then
                            For Each item In sysdc.getFieldNameVars(nSeriesID, nDocumentID, nDictID, workList(0))
                                With item
                                    If nOpenDoc And String.IsNullOrEmpty(.OpenTable) Then
                                        varTable = .WorkTable.Trim
                                        varColumn = .WorkColumn.Trim
                                    ElseIf nOpenDoc And Not String.IsNullOrEmpty(.OpenTable) Then
                                        varTable = .OpenTable.Trim
                                        varColumn = .HistOpenColumn.Trim
                                    Else
                                        varTable = .HistoryTable.Trim
                                        varColumn = .HistOpenColumn.Trim
                                    End If
                                    nString2 = "select " & varColumn & " from " & ConnCls.Database & ".dbo." & varTable & " " & .Condition.Trim & " @ControlID"
                                    comm.CommandText = nString2
                                    comm.Parameters.Clear()
                                    comm.Parameters.AddWithValue("@ControlID", nControlID.Trim)
                                    Try
                                        dr = comm.ExecuteReader()
                                        If dr.HasRows Then
                                            Do While dr.Read()
                                                ' Add throws on a second row, so the Salesperson ID
                                                ' lookup must match one record for the control ID.
                                                dID.Add(workList(0), dr(0).ToString.Trim)
                                            Loop
                                        End If
                                    Catch ex As SqlException
                                        Throw
                                    Catch e As Exception
                                        Throw e
                                    Finally
                                        If dr IsNot Nothing Then dr.Close()
                                    End Try
                                End With
                            Next
                        Else
                            ' Without a Salesperson ID field definition for this series, document
                            ' and dictionary, the caller gets the text back unchanged.
                            replaceCustomVariables = retStr
                            Exit Function
                        End If
                        'Now find the salesperson id's email
                        If dID.Count > 0 Then
                            varTable = "RM00301"
                            nString2 = "select * from " & ConnCls.Database & ".dbo." & varTable & " WHERE SLPRSNID = @SalespersonID"
                            comm.CommandText = nString2
                            comm.Parameters.Clear()
                            ' dID.Values(0) is taken as the salesperson ID because it is the first
                            ' entry added to dID. Nothing may be added before it.
                            comm.Parameters.AddWithValue("@SalespersonID", dID.Values(0).Trim)
                            Try
                                dr = comm.ExecuteReader()
                                If dr.HasRows Then
                                    Do While dr.Read()
                                        Dim workPhone As String = dr(13).ToString
                                        ' Columns are read by position from "select *", so the
                                        ' column order of RM00301 must not change. Characters 0–2,
                                        ' 4–6 and 8–11 of column 13 are used, and 13–16 as the
                                        ' extension when 12–15 are not blank. Because
                                        ' Substring(12, 4) always runs, the value must be at least
                                        ' 16 characters long.
                                        workPhone = "(" & dr(13).ToString.Substring(0, 3) & ") " & dr(13).ToString.Substring(4, 3) & "-" & dr(13).ToString.Substring(8, 4)
                                        If Not String.IsNullOrEmpty(dr(13).ToString.Substring(12, 4).Trim) Then
                                            workPhone = workPhone & "Ext: " & dr(13).ToString.Substring(13, 4)
                                        End If

                                        Dim faxPhone As String = dr(16).ToString
                                        faxPhone = "(" & dr(16).ToString.Substring(0, 3) & ") " & dr(16).ToString.Substring(4, 3) & "-" & dr(16).ToString.Substring(8, 4)
                                        If Not String.IsNullOrEmpty(dr(16).ToString.Substring(12, 4).Trim) Then
                                            faxPhone = faxPhone & "Ext: " & dr(16).ToString.Substring(13, 4)
                                        End If

                                        ' Columns 3 and 5 are joined with one space to form the
                                        ' name. Add throws on a duplicate key, so the salesperson
                                        ' query must return one row.
                                        dID.Add(workList(1), dr(3).ToString.Trim & " " & dr(5).ToString.Trim)
                                        dID.Add(workList(2), workPhone)
                                        dID.Add(workList(3), faxPhone)
                                    Loop
                                End If
                            Catch ex As SqlException
                                Throw
                            Catch e As Exception
                                Throw e
                            Finally
                                If dr IsNot Nothing Then dr.Close()
                            End Try

                            varTable = "SY01200"
                            varColumn = "EmailToAddress"
                            nString2 = "select " & varColumn & " from " & ConnCls.Database & ".dbo." & varTable & " WHERE Master_type = 'SLP' AND Master_ID = @SalespersonID AND ADRSCODE = ''"
                            comm.CommandText = nString2
                            comm.Parameters.Clear()
                            comm.Parameters.AddWithValue("@SalespersonID", dID.Values(0).Trim)
                            Try
                                dr = comm.ExecuteReader()
                                If dr.HasRows Then
                                    Do While dr.Read()
                                        ' The address is stored untrimmed. The replace loop trims
                                        ' every value before inserting it.
                                        dID.Add(workList(4), dr(0).ToString)
                                    Loop
                                End If
                            Catch ex As SqlException
                                Throw
                            Catch e As Exception
                                Throw e
                            Finally
                                If dr IsNot Nothing Then dr.Close()
                            End Try
                        End If
                    End If
                End If
                'loop to replace all variables in the variable list
                'the variable list should only contain the variable name
                'The work list contains unique work names
                For Each resz In dID
                    ' Keys and values are trimmed here, so stray spaces from the database never
                    ' reach the message text.
                    retStr = retStr.Replace("[%" & resz.Key.Trim & "%]", resz.Value.Trim)
                Next

                replaceCustomVariables = retStr
            Catch ex As Exception
                Throw ex
            Finally
                comm.Dispose()
                cn.Close()
                cn.Dispose()

                sysdc.Connection.Close()
                sysdc.Connection.Dispose()

            End Try
        Catch ex As Exception
            Throw ex
        Finally
        End Try
    End Function
#End Region
    Public Class EmailFields
        Private _EmailSeriesID As Short
        Private _EmailDocumentID As Short
        Private _Field_DictID As Short
        Private _FIELDNAM As String
        Private _AdditionalFields As Byte
        Private _HistoryTable As String
        Private _OpenTable As String
        Private _WorkTable As String
        Private _HistOpenColumn As String
        Private _WorkColumn As String
        Private _Condition As String
    End Class

    Public Enum EmailSiggyType
        ezSOP
    End Enum

    Public Enum TypeCryReport
        None
        SopInvoice
        SopHistInvoice
        RmStatement
        PurchOrder
    End Enum
    ''' <summary>
    ''' Check if a Siggy(signature file)exist
    ''' </summary>
    Public Shared Function getEmailSignature(ByVal siggyFilename As String, ByVal emailClient As TypeEmailClient)
        Try
            ' This relative folder is resolved against the process's current directory.
            Dim awdFolder As String = "Data"

            ' If the Outlook signature folder exists, the file is read only from there. A file
            ' missing from that folder gives an empty string, with no fallback to the Data folder.
            If emailClient = TypeEmailClient.Outlook Then
                Dim outlookDataFiles As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\\Microsoft\\Signatures"
                If System.IO.Directory.Exists(outlookDataFiles) Then
                    getEmailSignature = readEmailSignature(System.IO.Path.Combine(outlookDataFiles, siggyFilename))
                Else
                    getEmailSignature = readEmailSignature(System.IO.Path.Combine(awdFolder, siggyFilename))
                End If
            Else
                getEmailSignature = readEmailSignature(System.IO.Path.Combine(awdFolder, siggyFilename))
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function
    Friend Shared Function readEmailSignature(ByVal siggyFilename As String) As String
        Try
            ' A missing file gives an empty string, not an exception.
            If System.IO.File.Exists(siggyFilename) Then
                Using Reader As New System.IO.StreamReader(siggyFilename)
                    Dim RetStr As String
                    RetStr = Reader.ReadToEnd()
                    ' An empty file also gives String.Empty, so callers see one result for a
                    ' missing or empty signature.
                    If Not String.IsNullOrEmpty(RetStr) Then
                        readEmailSignature = RetStr
                    Else
                        readEmailSignature = String.Empty
                    End If
                End Using
            Else
                readEmailSignature = String.Empty
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
