' Finds suspected duplicate bank import rows and builds the SQL text used to pair imported bank
' rows with book rows for a reconciliation. FindDuplicates reads the active reconciliation through
' DB, groups checks and deposits dated on or before its statement date, and shows each set of
' duplicates in its own results window. The SQL path starts in substituteTablefldsinQuery, which
' turns [GPField:…] and [BankField:…] tokens into qualified columns through
' getRelatedTableFieldname and getComparisonFieldName and switches between TRXAMNT and DepAmt.
' PrepareSqlStatement then wraps the condition in either an existence test or a full select.
' ConnCls supplies the database name for every table reference and is cloned for each database
' lookup.
Imports System.Text
Imports EvtaNex

''' <summary>
''' With the second argument True, any reference to this class is a compile error rather than a
''' warning.
''' </summary>
<Obsolete("Use New EzBankRec.Matching", True)>
Friend Class AutoMatching : Implements IDisposable

#Region "Properites and Services"


    Public Event MatchCompleted()

    ''' <summary>
    ''' Owner form passed to the results window built in the constructor and to each duplicate
    ''' window FindDuplicates opens.
    ''' </summary>
    Private _parentObject As Form

    ''' <summary>
    ''' Indicates if the job is to use generic search value fields only or use the virtual field mappings
    ''' </summary>
    Public Property AutomatchUseGeneric As Boolean

    ''' <summary>
    ''' Where to show the results.
    ''' </summary>
    Public Property ResultsScreen As ResultsFrm



    ''' <summary>
    ''' Must be set before FindDuplicates runs, since every query there goes through it. Dispose
    ''' disposes it, so the caller must not reuse it after disposing this object.
    ''' </summary>
    Public Property DB As CompanyDataDataContext

    ''' <summary>
    ''' Each instance gets its own Connection. Its Database value fills the database part of every
    ''' table name built here, and it is cloned whenever a lookup needs a connection.
    ''' </summary>
    Public Property ConnCls As Connection = New Connection

#End Region


    Public Sub New(ByVal parentObject As Form)
        _parentObject = parentObject

        _resultsScreen = New ResultsFrm(_parentObject)
        _resultsScreen.Text = "Matching Results"
    End Sub

#Region " Duplicate Search"

    ''' <summary>
    ''' Returns up to two dictionaries, checks first and then deposits. Each maps the sequence
    ''' number of every row in a suspected duplicate set to its amount. The list is empty when
    ''' neither type has duplicates.
    ''' </summary>
    Public Function FindDuplicates(ByVal nCheckbookID As String, ByVal nImportID As String) As List(Of Dictionary(Of Integer, Decimal))

        Dim rtnList As New List(Of Dictionary(Of Integer, Decimal))

        Try
            ' Connection work is done on a clone, which End Using disposes. The shared ConnCls is
            ' only updated, not opened.
            Using NewConnection As Connection = ConnCls.Clone()

                NewConnection.dbConnect(DB)

                ' Copies the clone's connection string back so that later clones of ConnCls start
                ' from it.
                ConnCls.ConnStr = NewConnection.ConnStr

                'First let's get get the reconciliation record created by getActiveReconciliation. This Sproc will create the record if it doesn't exist.
                Dim activeRecon =
                            (From r In DB.getActiveReconciliation(nCheckbookID.Trim, ReconciledState.inProgress)
                            Select New ReconInfo() With {.Reconum = r.RECONUM,
                                                 .StatmentDate = r.StmntDate,
                                                 .CutoffDate = r.CUTOFDAT,
                                                 .CheckbookID = r.CHEKBKID.Trim}).SingleOrDefault

                '----------------------------------------------------------------------------------------------------------------------------------

                Dim query1 = From bk In DB.getBankTrxImportsWork(nCheckbookID.Trim)
                            Where bk.TRXDATE <= activeRecon.StatmentDate _
                                AndAlso bk.TRXTYPESTRING.Trim = "CHK"
                            Select DOCNUMBR = bk.DOCNUMBR.Trim, bk.TRXDATE, bk.TRXAMNT
                            Group By DOCNUMBR, TRXDATE, TRXAMNT
                            Into Group

                ' Keeps only groups with two or more rows. For example, two CHK rows with document
                ' number 1001, the same date and amount 50.00 form one group of count 2, which
                ' counts as one set of duplicates.
                Dim results1 = From q1 In query1
                               Where q1.Group.Count > 1
                               Select q1.DOCNUMBR, q1.TRXAMNT, q1.TRXDATE

                ' Count runs the grouped query, and each later use of results1 runs it again.
                If results1.Count > 0 Then
                    'We have duplicates
                    Dim duplicates As New ResultsFrm(_parentObject) With {.Text = "Duplicate payment records suspected"}
                    duplicates.Show()
                    duplicates.MessageUpdate(results1.Count.ToString & " set of duplicates were found: ", True)

                    ' Joins each duplicate group back to the import rows on trimmed document
                    ' number, amount and date to recover the individual rows and their sequence
                    ' numbers.
                    Dim matching = From dups In results1 _
                                  Join r In DB.getBankTrxImportsWork(nCheckbookID.Trim) _
                                  On dups.DOCNUMBR.Trim Equals r.DOCNUMBR.Trim And dups.TRXAMNT Equals r.TRXAMNT And dups.TRXDATE Equals r.TRXDATE _
                                    Where r.TRXDATE <= activeRecon.StatmentDate

                    ' All check duplicates go into one dictionary. ToDictionary throws
                    ' ArgumentException if a sequence number appears twice, and that exception
                    ' propagates out of FindDuplicates.
                    Dim dict = (From a In matching
                                Select a.r.SEQNUMBR, a.r.TRXAMNT).ToDictionary(Function(k) k.SEQNUMBR, Function(k) k.TRXAMNT)
                    If Not IsNothing(dict) Then
                        rtnList.Add(dict)
                    End If

                    ' Runs the same join again to produce one display line per duplicated row, so
                    ' a set of three rows prints three lines.
                    For Each dup In (From dups In results1
                                     Join r In DB.getBankTrxImportsWork(nCheckbookID.Trim)
                                     On dups.DOCNUMBR.Trim Equals r.DOCNUMBR.Trim And dups.TRXAMNT Equals r.TRXAMNT And dups.TRXDATE Equals r.TRXDATE
                                     Where r.TRXDATE <= activeRecon.StatmentDate)
                        ' The sequence number is right-aligned in 10 characters and the amount in
                        ' 13 characters with two decimals. Description and document number are
                        ' left-aligned in 30 characters. Both are first cut to 30 characters, so a
                        ' 45-character description shows only its first 30.
                        Dim msg As String = String.Format(" Bank Seq Number:{0,10:#,##}-{1,13:#,##.00}-{2,-30}-{3,-30}-{4,12:MM/dd/yyyy}",
                                                          dup.r.SEQNUMBR,
                                                          dup.r.TRXAMNT,
                                                          dup.r.DSCRIPTN.Trim.Substring(0, Math.Min(30, dup.r.DSCRIPTN.Trim.Length)),
                                                          dup.r.DOCNUMBR.Trim.Substring(0, Math.Min(30, dup.r.DOCNUMBR.Trim.Length)),
                                                          dup.r.TRXDATE)
                        duplicates.MessageUpdate(msg, False)
                    Next

                End If
                '-------------------------------------------------------------------------------------------------------------------------------

                Dim query2 = From bk In DB.getBankTrxImportsWork(nCheckbookID.Trim)
                            Where bk.TRXDATE <= activeRecon.StatmentDate _
                                AndAlso bk.TRXTYPESTRING.Trim = "DEP"
                            Select DOCNUMBR = bk.DOCNUMBR.Trim, bk.TRXDATE, TRXAMNT = bk.DepAmt
                            Group By DOCNUMBR, TRXDATE, TRXAMNT
                            Into Group

                ' Deposits follow the same steps as checks, except that they are grouped, joined
                ' and shown by DepAmt instead of TRXAMNT.
                Dim results2 = From q2 In query2
                               Where q2.Group.Count > 1
                               Select q2.DOCNUMBR, q2.TRXAMNT, q2.TRXDATE

                If results2.Count > 0 Then
                    'We have duplicates
                    Dim duplicates As New ResultsFrm(_parentObject) With {.Text = "Duplicate deposit records suspected"}
                    duplicates.Show()
                    duplicates.MessageUpdate(results2.Count.ToString & " set of duplicates were found: ", True)

                    Dim matching = From dups In results2 _
                                  Join r In DB.getBankTrxImportsWork(nCheckbookID.Trim) _
                                  On dups.DOCNUMBR.Trim Equals r.DOCNUMBR.Trim And dups.TRXAMNT Equals r.DepAmt And dups.TRXDATE Equals r.TRXDATE _
                                    Where r.TRXDATE <= activeRecon.StatmentDate

                    ' Deposit duplicates form a second dictionary, added after the check
                    ' dictionary if checks also had duplicates.
                    Dim dict = (From a In matching
                               Select a.r.SEQNUMBR, a.r.DepAmt).ToDictionary(Function(k) k.SEQNUMBR, Function(k) k.DepAmt)

                    If Not IsNothing(dict) Then
                        rtnList.Add(dict)
                    End If

                    For Each dup In (From dups In results2
                                     Join r In DB.getBankTrxImportsWork(nCheckbookID.Trim)
                                     On dups.DOCNUMBR.Trim Equals r.DOCNUMBR.Trim And dups.TRXAMNT Equals r.DepAmt And dups.TRXDATE Equals r.TRXDATE
                                     Where r.TRXDATE <= activeRecon.StatmentDate)
                        Dim msg As String = String.Format(" Bank Seq Number:{0,10:#,##}-{1,13:#,##.00}-{2,-30}-{3,-30}-{4,12:MM/dd/yyyy}",
                                                          dup.r.SEQNUMBR,
                                                          dup.r.DepAmt,
                                                          dup.r.DSCRIPTN.Trim.Substring(0, Math.Min(30, dup.r.DSCRIPTN.Trim.Length)),
                                                          dup.r.DOCNUMBR.Trim.Substring(0, Math.Min(30, dup.r.DOCNUMBR.Trim.Length)),
                                                          dup.r.TRXDATE)
                        duplicates.MessageUpdate(msg, False)
                    Next

                End If

                ' Closes DB's connection before the clone is disposed.
                DB.Connection.Close()

            End Using 'end clone
        Catch ex As Exception
            ' Any failure, including one from a missing reconciliation record, goes to the caller,
            ' and no list is returned.
            Throw ex
        End Try

        Return rtnList

    End Function


#End Region


#Region " Automatching process"

    ''' <summary>
    ''' nQuery is a condition that has already been through substituteTablefldsinQuery. Test mode
    ''' gives a single 'True' or 'False' row. Otherwise the result pairs bank and book sequence
    ''' numbers and amounts for every joined row.
    ''' </summary>
    <Obsolete("Use EzBankRec.Matching", True)>
    Public Function PrepareSqlStatement(ByVal nQuery As String, ByVal nTestMode As Boolean, ByVal nReconInfo As ReconInfo) As String
        Dim rtnSql As String
        ' Each table name is the enum member's name, qualified with ConnCls.Database and dbo, so
        ' the SQL does not depend on the connection's default database.
        Dim bankTable As String = "[" & ConnCls.Database & "].dbo.[" & TableTechnicleNames.TWO_BankTrxImports_WORK.ToString & "]"
        Dim gpTable As String = "[" & ConnCls.Database & "].dbo.[" & TableTechnicleNames.TWO_BankTrxRec_WORK.ToString & "]"
        Dim reconTable As String = "[" & ConnCls.Database & "].dbo.[" & TableTechnicleNames.CM20200.ToString & "]"

        If nTestMode Then
            Dim sb As New StringBuilder("IF EXISTS(")
            ' The three tables are joined through WHERE conditions. Bank and book rows must share
            ' a checkbook ID.
            sb.Append("SELECT TOP 1 * FROM " & bankTable & " WITH (NOLOCK), " & gpTable & " WITH (NOLOCK), " & reconTable & " WITH (NOLOCK) WHERE " & bankTable & ".[CHEKBKID] = " & gpTable & ".[CHEKBKID]")
            ' Dates are written as unseparated yyyyMMdd literals, which SQL Server reads the same
            ' under any date settings.
            ' Bank rows are bounded by the cutoff date and GP rows by the statement date.
            sb.Append(" AND " & bankTable & ".[TRXDATE] <= '" & nReconInfo.CutoffDate.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'")
            sb.Append(" AND " & gpTable & ".[TRXDATE] <= '" & nReconInfo.StatmentDate.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'")
            ' The book row must belong to a reconciliation record with the same reconciliation
            ' number and checkbook ID.
            sb.Append(" AND " & gpTable & ".[CMRECNUM] = " & reconTable & ".[CMRECNUM]")
            sb.Append(" AND " & gpTable & ".[CHEKBKID] = " & reconTable & ".[CHEKBKID]")
            ' The caller's condition is appended verbatim and ANDed with the fixed filters.
            If Not String.IsNullOrEmpty(nQuery) Then
                sb.Append(" and " & nQuery)
            End If
            ' Returns a single-row string result instead of rows, so the caller reads one value.
            sb.Append(") SELECT 'True' ELSE SELECT 'False'")
            rtnSql = sb.ToString
        Else
            ' The column list is bank sequence number, bank amount, book sequence number and book
            ' amount. Both sequence columns are named SEQNUMBR.
            Dim selectPart As String = "SELECT TOP 100 PERCENT " & bankTable & ".[SEQNUMBR], " & bankTable & ".[TRXAMNT], " & gpTable & ".[SEQNUMBR], " & gpTable & ".[TRXAMNT] from "
            ' If the condition mentions [DepAmt], both amount columns switch to DepAmt. For
            ' example, a deposit condition rewritten by substituteTablefldsinQuery makes the
            ' select return deposit amounts for both tables.
            If InStr(nQuery, "[DepAmt]") > 0 Then
                selectPart = selectPart.Replace("[TRXAMNT]", "[DepAmt]")
            End If
            ' These are the same filters as the test-mode branch, so both modes consider the same
            ' rows.
            Dim sb As New StringBuilder(selectPart & bankTable & ", " & gpTable & ", " & reconTable & " WHERE " & bankTable & ".[CHEKBKID] = " & gpTable & ".[CHEKBKID]")
            sb.Append(" AND " & bankTable & ".[TRXDATE] <= '" & nReconInfo.CutoffDate.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'")
            sb.Append(" AND " & gpTable & ".[TRXDATE] <= '" & nReconInfo.StatmentDate.Date.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture) & "'")
            sb.Append(" AND " & gpTable & ".[CMRECNUM] = " & reconTable & ".[CMRECNUM]")
            sb.Append(" AND " & gpTable & ".[CHEKBKID] = " & reconTable & ".[CHEKBKID]")
            If Not String.IsNullOrEmpty(nQuery) Then
                sb.Append(" AND " & nQuery)
            End If
            rtnSql = sb.ToString
        End If

        Return rtnSql
    End Function

    ''' <summary>
    ''' Token resolution must finish before the amount swap, because a token such as [BankField:TRX
    ''' Amount] only becomes a literal TRXAMNT column after it is replaced.
    ''' </summary>
    <Obsolete("Use EzBankRec.Matching", True)>
    Friend Function substituteTablefldsinQuery(ByVal nImportID As String, ByVal nRecordType As ddlImportTypes, ByVal querystring As String, ByVal nCMTrxType As CMTrxType) As String
        If String.IsNullOrEmpty(querystring) Then
            Throw New ArgumentException("The Query text cannot be null or empty", "querystring")
        End If

        Dim rtnQuery As String

        Try
            Dim bankTable As String = "[" & ConnCls.Database & "].dbo.[" & TableTechnicleNames.TWO_BankTrxImports_WORK.ToString & "]"
            Dim gpTable As String = "[" & ConnCls.Database & "].dbo.[" & TableTechnicleNames.TWO_BankTrxRec_WORK.ToString & "]"

            ' Each pass resolves the first GP token, and the loop ends when no '[GPField:' text is
            ' left. GP tokens are all resolved before any bank token.
            Do While InStr(querystring, "[GPField:") > 0
                querystring = ReplaceGPFields(nImportID, nRecordType, querystring)
            Loop

            Do While InStr(querystring, "[BankField:") > 0
                querystring = ReplaceBankFields(nImportID, nRecordType, querystring)
            Loop

            ' Deposit-like types compare DepAmt. For example, with Receipt, 'bank.[TRXAMNT] =
            ' gp.[TRXAMNT]' becomes 'bank.[DepAmt] = gp.[DepAmt]'. Every other type maps DepAmt
            ' back to TRXAMNT.
            Select Case nCMTrxType
                Case CMTrxType.Deposit, CMTrxType.Receipt, CMTrxType.IncAdjustment, CMTrxType.BankDeposit, CMTrxType.BankCredit
                    ' String.Replace changes every occurrence, so each of these loops ends after
                    ' one pass.
                    Do While InStr(querystring, bankTable & ".[TRXAMNT]") > 0
                        querystring = ReplaceTRXAMNT(querystring, bankTable & ".[TRXAMNT]", bankTable & ".[DepAmt]")
                    Loop
                    Do While InStr(querystring, gpTable & ".[TRXAMNT]") > 0
                        querystring = ReplaceTRXAMNT(querystring, gpTable & ".[TRXAMNT]", gpTable & ".[DepAmt]")
                    Loop
                Case Else
                    Do While InStr(querystring, bankTable & ".[DepAmt]") > 0
                        querystring = ReplaceTRXAMNT(querystring, bankTable & ".[DepAmt]", bankTable & ".[TRXAMNT]")
                    Loop
                    Do While InStr(querystring, gpTable & ".[DepAmt]") > 0
                        querystring = ReplaceTRXAMNT(querystring, gpTable & ".[DepAmt]", gpTable & ".[TRXAMNT]")
                    Loop
            End Select

            rtnQuery = querystring
        Catch ex As Exception
            Throw ex
        End Try

        Return rtnQuery
    End Function

    ''' <summary>
    ''' Only the query and replacement are checked here. String.Replace itself throws if replaceMe
    ''' is empty or Nothing.
    ''' </summary>
    <Obsolete("Use EzBankRec.Matching", True)>
    Private Function ReplaceTRXAMNT(ByVal queryString As String, ByVal replaceMe As String, ByVal replacementValue As String) As String
        If String.IsNullOrEmpty(queryString) Then
            Throw New ArgumentException("The Query text cannot be null or empty", "queryString")
        End If
        If String.IsNullOrEmpty(replacementValue) Then
            Throw New ArgumentException("The replacement value cannot be null or empty", "replacementValue")
        End If

        Try
            queryString = queryString.Replace(replaceMe, replacementValue)
            Return queryString
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    <Obsolete("Use EzBankRec.Matching", True)>
    Private Function ReplaceGPFields(ByVal nImportID As String, ByVal nRecordType As ddlImportTypes, ByVal querystring As String) As String
        If String.IsNullOrEmpty(querystring) Then
            Throw New ArgumentException("The Query text cannot be null or empty", "querystring")
        End If

        Dim rtnQuery As String

        Try
            Dim gpTable As String = "[" & ConnCls.Database & "].dbo.[" & TableTechnicleNames.TWO_BankTrxRec_WORK.ToString & "]"
            Dim startPos As Integer = InStr(querystring, "[GPField:")
            Dim endPos As Integer = 0
            Dim fieldToken As String = String.Empty
            Dim fieldName As String = String.Empty

            If startPos <> 0 Then
                ' For '[GPField:TRX Date] = x', startPos is 1 and endPos is 18, the first ']'
                ' after it. The token is then the first 18 characters.
                endPos = InStr(startPos + 1, querystring, "]")
                fieldToken = querystring.Substring(startPos - 1, endPos - startPos + 1)
                ' The colon is searched from the token start, giving 9. Substring(9, 8) then
                ' yields 'TRX Date'. A token with no closing ']' leaves endPos at 0, and Substring
                ' throws ArgumentOutOfRangeException.
                startPos = InStr(startPos, querystring, ":")
                fieldName = querystring.Substring(startPos, endPos - startPos - 1)
                fieldName = getRelatedTableFieldname(nImportID, nRecordType, fieldName, FieldType.GP.ToString)
                ' Every copy of the same token is replaced at once with the mapped column on the
                ' book table.
                querystring = querystring.Replace(fieldToken, gpTable & ".[" & fieldName & "]")
            End If

            rtnQuery = querystring
        Catch ex As Exception
            Throw ex
        End Try

        Return rtnQuery
    End Function

    ''' <summary>
    ''' This parses the same way as ReplaceGPFields but targets the bank table. The record type
    ''' arrives as Integer and is cast back to ddlImportTypes for the lookup.
    ''' </summary>
    <Obsolete("Use EzBankRec.Matching", True)>
    Private Function ReplaceBankFields(ByVal nImportID As String, ByVal nRecordType As Integer, ByVal querystring As String) As String
        If String.IsNullOrEmpty(querystring) Then
            Throw New ArgumentException("The Query text cannot be null or empty", "querystring")
        End If

        Dim rtnQuery As String

        Try
            Dim bankTable As String = "[" & ConnCls.Database & "].dbo.[" & TableTechnicleNames.TWO_BankTrxImports_WORK.ToString & "]"
            Dim startPos As Integer = InStr(querystring, "[BankField:")
            Dim endPos As Integer = 0
            Dim fieldToken As String = String.Empty
            Dim fieldName As String = String.Empty

            If startPos <> 0 Then
                endPos = InStr(startPos + 1, querystring, "]")
                fieldToken = querystring.Substring(startPos - 1, endPos - startPos + 1)
                startPos = InStr(startPos, querystring, ":")
                fieldName = querystring.Substring(startPos, endPos - startPos - 1)
                fieldName = getRelatedTableFieldname(nImportID, CType(nRecordType, ddlImportTypes), fieldName, FieldType.Bank.ToString)
                querystring = querystring.Replace(fieldToken, bankTable & ".[" & fieldName & "]")
            End If

            rtnQuery = querystring
        Catch ex As Exception
            Throw ex
        End Try

        Return rtnQuery
    End Function

    ''' <summary>
    ''' Converts the table argument from text back to a FieldType and trims the mapped name.
    ''' </summary>
    <Obsolete("Use EzBankRec.Matching", True)>
    Friend Function getRelatedTableFieldname(ByVal nImportID As String, ByVal nRecordType As ddlImportTypes, ByVal fieldname As String, ByVal table As String) As String
        If String.IsNullOrEmpty(fieldname) Then
            Throw New ArgumentException("Fieldname cannot be empty or null", "fieldname")
        End If
        If String.IsNullOrEmpty(table) Then
            Throw New ArgumentException("table cannot be empty or null", "table")
        End If

        Dim rtnName As String

        Try
            ' The string is matched against the enum member names, so only 'GP' or 'Bank' is
            ' accepted. Anything else throws ApplicationException.
            Select Case table
                Case FieldType.GP.ToString
                    rtnName = getComparisonFieldName(nImportID, nRecordType, fieldname, FieldType.GP).Trim
                Case FieldType.Bank.ToString
                    rtnName = getComparisonFieldName(nImportID, nRecordType, fieldname, FieldType.Bank).Trim
                Case Else
                    Throw New ApplicationException("Out of range in case statment. getRelatedTableFieldname")
            End Select
        Catch ex As Exception
            Throw ex
        End Try

        Return rtnName
    End Function

    ''' <summary>
    ''' GENERIC imports use a fixed mapping from display labels to column names. Other imports read
    ''' their mappings from the database.
    ''' </summary>
    <Obsolete("Use EzBankRec.Matching", True)>
    Friend Function getComparisonFieldName(ByVal nImportID As String, ByVal nRecordType As ddlImportTypes, ByVal fieldname As String, ByVal fieldtype As FieldType) As String
        If String.IsNullOrEmpty(fieldname) Then
            Throw New ArgumentException("Fieldname cannot be null or empty", "fieldname")
        End If

        Dim rtnName As String

        Try
            ' 'TRX Amount' and 'Credit Amount' both map to TRXAMNT, and 'Debit Amount' maps to
            ' DepAmt. Any other label throws, which stops the token loops in
            ' substituteTablefldsinQuery.
            If nImportID = frmBankRec.ImportType.GENERIC.ToString Then
                Select Case fieldname
                    Case "Paid To/Rcvd From"
                        rtnName = "paidtorcvdfrom"
                    Case "Checkbook ID"
                        rtnName = "CHEKBKID"
                    Case "TRX Date"
                        rtnName = "TRXDATE"
                    Case "TRX Amount"
                        rtnName = "TRXAMNT"
                    Case "Description"
                        rtnName = "DSCRIPTN"
                    Case "Document Number"
                        rtnName = "DOCNUMBR"
                    Case "Debit Amount"
                        rtnName = "DepAmt"
                    Case "Credit Amount"
                        rtnName = "TRXAMNT"
                    Case Else
                        Throw New ApplicationException("out of range exception in getComparisonFieldName:" & fieldname)
                End Select
            Else
                Using NewConnection As Connection = ConnCls.Clone()
                    Dim fieldValue As String = String.Empty
                    ' A separate data context is built from the clone's secured connection string,
                    ' converted to plain text, so this lookup does not use DB.
                    Using NewDb As New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(NewConnection.SecuredConnectionString))

                    NewConnection.dbConnect(NewDb)

                    If fieldtype = FieldType.Bank Then
                        ' Virtual fields map a field name to an integer. That integer is then used
                        ' to find the template mapping whose value matches it.
                        Dim virtualFields As Dictionary(Of String, Integer) = NewDb.getImportIDVirtualFieldsDic(nImportID.Trim, nRecordType)

                        Dim bankFields = From b In virtualFields
                                         Where b.Key = fieldname.Trim
                                         Select b

                        ' Both messages are only modal warnings. The lookup still runs after the
                        ' user dismisses either one.
                        If bankFields.Count > 1 Then
                            MsgBox("Multiple items found for the bank field mappings. Will take the first occurance until we can figure out a cool way for you to indicate which field mapping you want.", MsgBoxStyle.OkOnly)
                        ElseIf bankFields.Count <= 0 Then
                            MsgBox("No items found in the bank list.  This can't be.", MsgBoxStyle.OkOnly)
                        End If

                        ' SingleOrDefault gives 0 when no virtual field matched. Take(1) keeps
                        ' only the first key with the matching value, so SingleOrDefault does not
                        ' throw when several keys share it.
                        fieldValue = (From ele In NewDb.getTemplateFieldMappings(nImportID.Trim, nRecordType, True)
                                      Where ele.Value = (From b In bankFields Select b.Value).SingleOrDefault
                                      Select ele.Key).Take(1).SingleOrDefault
                    Else
                        ' Book fields are looked up directly by label in the template's name
                        ' dictionary.
                        NewDb.getTemplateGPFieldNames(nImportID, nRecordType).TryGetValue(fieldname, fieldValue)
                    End If

                    ' The context's connection is closed and disposed before the Using blocks end.
                    NewDb.Connection.Close()
                    NewDb.Connection.Dispose()

                    rtnName = fieldValue.Trim
                    End Using
                End Using
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return rtnName
    End Function

    ''' <summary>
    ''' List of items in the autmatch table patterns
    ''' </summary>
    Private Class BKListOfItemsToTest : Inherits EzBankRec.DataModel.Models.AutomatchItem
    End Class

    ''' <summary>
    ''' List of items in the autmatch table patterns
    ''' </summary>
    Private Class GPListOfItemsToTest : Inherits EzBankRec.DataModel.Models.AutomatchItem
    End Class

    ''' <summary>
    ''' Adds no members. The base model is used under a name private to this class.
    ''' </summary>
    Private Class CmTrxTypeDef : Inherits EzBankRec.DataModel.Models.CMTrxTypeDef
    End Class

    Private Class ExtendedLogic : Inherits EzBankRec.DataModel.Models.ExtendedLogic
    End Class

#End Region

    ''' <summary>
    ''' Explicit values fix each member's integer, so stored or compared numbers stay the same if
    ''' members are reordered.
    ''' </summary>
    Public Enum Results
        Success = 0
        ErrorOccured = 1
        Missing = 2
        EndOfFile = 3
        CompleteandUtterFailure = 4
    End Enum

#Region "IDisposable Support"

    Private disposedValue As Boolean

    ''' <summary>
    ''' The disposedValue flag makes calls after the first do nothing. Both ConnCls and DB are
    ''' treated as owned by this instance.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not disposedValue Then
            If Not IsNothing(ConnCls) Then
                ConnCls.Dispose()
            End If
            If Not IsNothing(DB) Then
                DB.Dispose()
            End If
        End If
        disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        ' Tells the runtime that this instance needs no finalization once Dispose has run.
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
