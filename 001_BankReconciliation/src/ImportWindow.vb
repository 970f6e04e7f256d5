' Imports bank transactions into a work table for the checkbook selected on the form and copies
' them into a history table. Each database routine clones the shared ConnCls object, opens a
' CompanyDataDataContext from the clone's secured connection string, and closes the connection
' when it finishes. ImportDelimitedFile runs in a fixed order. It first deletes or keeps existing
' work rows, depending on the user's choice. It then parses the file into work rows with rising
' sequence numbers, and finally copies that batch to history by its generated import ID. ImportOFX
' hands parsing and writing to OfxController, and both file imports show a progress dialog on a
' background thread that is closed in a Finally block. GetHistoricalBankData goes the other way,
' copying the history rows of one import back into the work table.
Imports EvtaNex.EzBankRec.DataModel.Models
Imports EzBankRec.BAL
Imports EZLocal = EvtaNex.EzBankRec
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports EzBankRec.DAL
Imports EzBankRec.DataModel.Repositories
Imports System.Threading
Imports EzBankRec.FileReader.BAL
Imports EbrWriter.VBConstants

Friend Class ImportWindow

    Const ECRUSER As String = "ecr_user"
#Region "Properties"
    ''' <summary>
    ''' Template connection. The methods below clone it inside Using blocks, so disposal at the end
    ''' of each block applies to the clone and not to this instance.
    ''' </summary>
    Private _connection As New TWO.Connection.Connection
    ''' <summary>
    ''' Row buffer for the import work table, filled with table defaults by the constructor.
    ''' </summary>
    Private _BankImportWorkWindowBuffer As New TWO_BankTrxImports_WORK
    ''' <summary>
    ''' Row buffer for CM20500, also filled with table defaults by the constructor.
    ''' </summary>
    Private _cm20500 As New CM20500
    Private _db As New CompanyDataDataContext(String.Empty)
    Private _sleep As Boolean

    Public Property OfxSettings As OfxSettings

    Public Property DB As CompanyDataDataContext
        Get
            Return _db
        End Get
        Set(value As CompanyDataDataContext)
            _db = value
        End Set
    End Property


    Public Property CM20500WindowBuffer() As CM20500
        Get
            Return _cm20500
        End Get
        Set(ByVal value As CM20500)
            _cm20500 = value
        End Set
    End Property
    Public Property BankImportWorkWindowBuffer() As TWO_BankTrxImports_WORK
        Get
            Return _BankImportWorkWindowBuffer
        End Get
        Set(ByVal value As TWO_BankTrxImports_WORK)
            _BankImportWorkWindowBuffer = value
        End Set
    End Property

    Public Property ConnCls() As TWO.Connection.Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As TWO.Connection.Connection)
            _connection = value
        End Set
    End Property

    ''' <summary>
    ''' When True, the Finally blocks of both file imports wait two seconds before closing the
    ''' progress dialog. Both imports set it to True right after starting the dialog thread.
    ''' </summary>
    Public Property ProgressSleep() As Boolean
        Get
            Return _sleep
        End Get
        Set(ByVal value As Boolean)
            _sleep = value
        End Set
    End Property


#End Region


    ''' <summary>
    ''' Loads default values into both buffers before keeping the OFX settings. ImportOFX later uses
    ''' those settings for field mappings and for the writer.
    ''' </summary>
    Sub New(ofxSettings As OfxSettings)
        loadTblDefaults(CM20500WindowBuffer)
        loadTblDefaults(BankImportWorkWindowBuffer)
        Me.OfxSettings = ofxSettings
    End Sub

    ''' <summary>
    ''' Re-imports the history rows of one import ID into the work table, numbering them after any
    ''' work rows the checkbook already has.
    ''' </summary>
    Friend Sub GetHistoricalBankData(nCheckbookID As String, nImportID As String, sender As frmBankRec)
        Try
            Using myConnectionClass As TWO.Connection.Connection = CType(ConnCls.Clone, TWO.Connection.Connection)

                ' myDB keeps the context that DB held before the call, and all queries below run
                ' on it. DB is then replaced by a fresh context built from the clone's connection
                ' string.
                Dim myDB As CompanyDataDataContext = DB
                DB = New CompanyDataDataContext(TWO.Authentication.Security.ConvertToUnsecureString(myConnectionClass.SecuredConnectionString))
                Try
                myConnectionClass.dbConnect(myDB)
                ' Copies the clone's connection string back to the shared object, so later clones
                ' start from the value it holds after dbConnect.
                ConnCls.ConnStr = myConnectionClass.ConnStr

                If myDB.existsBankTrxImportsWork(nCheckbookID.Trim) Then
                    ' Yes deletes the work rows of the checkbook selected in the sender's
                    ' dropdown, not of nCheckbookID. No keeps the rows, and the history rows are
                    ' appended after them.
                    If MessageBox.Show("There are records existing in the import work table for the current checkbook, do you want to remove them?  If you choose no, the history records will be added to the existing imported records.", "You are about to delete existing transactions", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Yes Then
                        deleteAllImportWorkTable(sender)
                    End If
                End If


                Dim nSeqnumbr As Integer
                If myDB.existsBankTrxImportsHistByImportID(nImportID.Trim, nCheckbookID.Trim) Then
                    nSeqnumbr = 1
                    ' Numbering continues from the highest work SEQNUMBR for the checkbook, or
                    ' from 0 when it has none. For example, with a maximum of 7 and three history
                    ' rows, the new rows get 8, 9 and 10.
                    If (From x In myDB.TWO_BankTrxImports_WORKs
                        Where x.CHEKBKID = nCheckbookID.Trim
                        Select x.CHEKBKID).Count = 0 Then
                        nSeqnumbr = 0
                    Else
                        nSeqnumbr = (From h In myDB.TWO_BankTrxImports_WORKs
                            Where h.CHEKBKID = nCheckbookID.Trim
                            Select h.SEQNUMBR).Max
                    End If
                    For Each h In myDB.getBankTrxImportHistByImportID(nImportID.Trim, nCheckbookID.Trim)
                        nSeqnumbr += 1
                        ' If the next number is already taken, that history row is skipped, but
                        ' its number is still used up.
                        If Not myDB.existsBankTrxImportsWork(h.CHEKBKID.Trim, nSeqnumbr) Then
                            Dim newRec As New TWO_BankTrxImports_WORK
                            With newRec

                                .CHEKBKID = h.CHEKBKID.Trim
                                .DepAmt = h.DepAmt
                                .DOCNUMBR = h.DOCNUMBR.Trim
                                .DSCRIPTN = h.DSCRIPTN.Trim
                                .Import_ID = h.Import_ID.Trim
                                ' Link, ranking and reconcile status are reset, so the copied row
                                ' enters the work table as an unmatched row.
                                .LinkID = 0
                                .RANKINGVALUE = 0
                                .ReconStat = CByte(RowState.Unknown)
                                .SEQNUMBR = nSeqnumbr
                                .TRXAMNT = h.TRXAMNT
                                .TRXDATE = h.TRXDATE
                                .TRXTYPESTRING = h.TRXTYPESTRING.Trim

                                myDB.TWO_BankTrxImports_WORKs.InsertOnSubmit(newRec)
                                ' Submitting per row writes each insert before the next existence
                                ' check runs.
                                myDB.SubmitChanges()
                            End With
                        End If

                    Next
                End If
                Finally
                    ' Closes the connection even when an insert fails. Rows submitted before the
                    ' failure remain.
                    myDB.Connection.Close()
                End Try
            End Using
            ' Shown whenever no exception occurred, including when the import ID had no history
            ' rows.
            MessageBox.Show("Historical data has been imported", "Import message", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' For the ImportBankTrxs window, stamps the buffer's CHEKBKID with the checkbook currently
    ''' selected on the form. Returns True once the Select completes.
    ''' </summary>
    Friend Function copyToWindowBuffer(ByVal nTable As Object, ByVal sender As frmBankRec, ByVal nWindow As WindowNames) As Boolean

        If IsNothing(nTable) Then
            Throw New ArgumentException("Table buffer not specified")
        End If

        If String.IsNullOrEmpty(nWindow) Then
            Throw New ArgumentException("Window Name nuot specified")
        End If

        Try

            Select Case nWindow
                Case WindowNames.ExtendedToleranceSetup
                    Dim theRec = nTable
                Case WindowNames.ImportBankTrxs
                    CType(nTable, TWO_BankTrxImports_WORK).CHEKBKID = CType(sender.ddlCheckbookID.SelectedItem, String)
            End Select

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Opens a short-lived context on a cloned connection only to ask whether the import ID exists
    ''' for the given record type.
    ''' </summary>
    Friend Function existsImportID(ByVal nImportID As String, ByVal nRecordType As ddlImportTypes) As Boolean
        Try
            Using lConn As TWO.Connection.Connection = CType(ConnCls.Clone, TWO.Connection.Connection)
                Using myDB As New CompanyDataDataContext(TWO.Authentication.Security.ConvertToUnsecureString(lConn.SecuredConnectionString))
                    lConn.dbConnect(myDB)
                    Return myDB.existsImportID(nImportID, nRecordType)
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' The checkbook comes from the sender's dropdown selection. The deletion itself is done by
    ''' BankReconciliationHelper on a cloned connection.
    ''' </summary>
    Friend Sub deleteAllImportWorkTable(ByVal sender As frmBankRec)
        Try
            Using myConnectionClass As TWO.Connection.Connection = CType(ConnCls.Clone, TWO.Connection.Connection)
                EzBankRec.DAL.BankReconciliationHelper.DeleteAllImportWorkTable(myConnectionClass, sender.ddlCheckbookID.SelectedItem)

            End Using
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Copies every work row that matches the trimmed checkbook ID and the import ID as passed into
    ''' the history table. LinkID and SEQNUMBR carry over, while RANKINGVALUE and RECONUM start at
    ''' 0.
    ''' </summary>
    Friend Sub copyImportedToHistory(ByVal nCheckbookID As String, ByVal importID As String)

        Try
            Using myConn As TWO.Connection.Connection = CType(ConnCls.Clone, TWO.Connection.Connection)
                Using myDB As New CompanyDataDataContext(TWO.Authentication.Security.ConvertToUnsecureString(myConn.SecuredConnectionString))
                    Try
                        myConn.CheckConnection(myDB)
                        Try
                            For Each w In From rec In myDB.TWO_BankTrxImports_WORKs
                                Where rec.CHEKBKID = nCheckbookID.Trim _
                                  And rec.Import_ID = importID

                                Dim h As New TWO_BankTrxImports_HIST

                                h.CHEKBKID = w.CHEKBKID
                                h.DepAmt = w.DepAmt
                                h.DOCNUMBR = w.DOCNUMBR
                                h.DSCRIPTN = w.DSCRIPTN
                                h.Import_ID = w.Import_ID
                                h.LinkID = w.LinkID
                                h.RANKINGVALUE = 0
                                h.RECONUM = 0
                                h.SEQNUMBR = w.SEQNUMBR
                                h.TRXAMNT = w.TRXAMNT
                                h.TRXDATE = w.TRXDATE
                                h.TRXTYPESTRING = w.TRXTYPESTRING

                                ' ReconStat is not copied, and each history row is submitted as
                                ' soon as it is built.
                                myDB.TWO_BankTrxImports_HISTs.InsertOnSubmit(h)

                                myDB.SubmitChanges()
                            Next

                        Catch ex As Exception
                            Throw
                        End Try
                    Finally
                        ' Closes the connection whether or not the copy loop succeeded.
                        myDB.Connection.Close()
                    End Try
                End Using
            End Using
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Copies property values from one buffer object to another through cloneProperties.
    ''' </summary>
    Private Sub cloneBuffers(ByVal srcOjb As Object, ByVal destObj As Object)

        Try
            cloneProperties(srcOjb, destObj)
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    Friend Function ImportBankTrxs(ByVal sender As frmBankRec) As Boolean
        Throw New NotImplementedException("This function is under construction")


    End Function

    ''' <summary>
    ''' Reads an OFX file with the configured mappings and writes its transactions for the selected
    ''' checkbook under the form's current reconciliation number.
    ''' </summary>
    Friend Sub ImportOFX(nFilename As String, sender As frmBankRec)
        Dim obj As New ProgressHelper
        Dim p As New ProgressForm.ProgressDialog With {.Message = "Processing ofx file...", .Title = "® exBank Reconciliation", .VersionInfo = obj.Ver}
        ' A background thread cannot keep the process alive, and p.Quit in Finally closes the
        ' dialog on both success and failure.
        Dim th As New Thread(AddressOf p.Progress)
        th.IsBackground = True
        th.Start()
        ProgressSleep = True
        Try
            ' The checkbook is read from the form before any database work and trimmed.
            Dim mCheckbookID = sender.ddlCheckbookID.SelectedItem.trim

            Using lConn As TWO.Connection.Connection = CType(ConnCls.Clone, TWO.Connection.Connection)
                lConn.init()

                Dim ofxDocument = OfxController.OfxReader(OfxSettings.Mappings, nFilename)

                OfxController.OFXEbrWriter(lConn,
                                           OfxSettings,
                                           nFilename,
                                           mCheckbookID,
                                           ofxDocument,
                                           CInt(sender.ReconciliationInfo.Reconum))

            End Using
        Catch ex As Exception
            Throw
        Finally
            ' The pause keeps the dialog visible for two seconds before it closes.
            If ProgressSleep Then Thread.Sleep(2000)
            p.Quit()
        End Try
    End Sub

    ''' <summary>
    ''' Expected columns are 0 type string, 1 document number, 2 date, 3 deposit amount, 4
    ''' transaction amount and 5 description. The first row is treated as a header.
    ''' </summary>
    Friend Sub ImportDelimitedFile(nFilename As String, sender As frmBankRec, delimiter As String())

        Try
            Dim lTypes As New Dictionary(Of String, String) From {{"CREDIT", "INC"}, {"DEBIT", "DEC"}, {"INT", "INC"}, {"DIV", "INC"}, _
         {"FEE", "DEC"}, {"ATM", "WDL"}, {"POS", "DEC"}, {"XFER", "XFR"}, {"CHECK", "CHK"}, {"PAYMENT", "CHK"}, {"CASH", "DEC"}, {"DIRECTDEP", "DEP"}, {"DIRECTDEBIT", "DEP"}, _
         {"REPEATPMT", "CHK"}, {"OTHER", "CHK"}}

            Dim obj As New ProgressHelper
            Dim p As New ProgressForm.ProgressDialog With {.Message = "Processing text file...", .Title = "® exBank Reconciliation", .VersionInfo = obj.Ver}
            Dim th As New Thread(AddressOf p.Progress)
            th.IsBackground = True
            th.Start()
            ProgressSleep = True
            Try

                Dim lChekBkID = sender.ddlCheckbookID.SelectedItem.trim

                Dim ieText As New StringBuilder()
                ' The import ID is the current time formatted by the current culture with slashes,
                ' dots, colons and spaces removed. Every row of this run shares it, and
                ' copyImportedToHistory selects the batch by it.
                Dim ieTxt As String = Now.ToString().Replace("/", "").Replace(".", "").Replace(":", "").Replace(" ", "")
                Using lConn As TWO.Connection.Connection = CType(ConnCls.Clone, TWO.Connection.Connection)

                    Using myDB As New CompanyDataDataContext(TWO.Authentication.Security.ConvertToUnsecureString(lConn.SecuredConnectionString))
                        Try
                            lConn.dbConnect(myDB)
                            ' Delete (OK) clears the work rows, Cancel aborts the import by
                            ' throwing, and Append keeps them. When the checkbook has no work
                            ' rows, the delete is still called.
                            If myDB.existsBankTrxImportsWork(lChekBkID) Then
                                Dim response As String = Nothing
                                Dim ltnRet As Windows.Forms.DialogResult = TWO.Shared.Common.DialogBox("Import Transactions",
                                        "There are records existing in the import work table for the current checkbook, do you want to delete them, cancel the operation or append?", _
                                      response, "Delete", "Cancel", "Append")
                                If ltnRet = Windows.Forms.DialogResult.OK Then
                                    deleteAllImportWorkTable(sender)
                                ElseIf ltnRet = Windows.Forms.DialogResult.Cancel Then
                                    Throw New Exception("Operation cancelled at user request")
                                End If
                            Else
                                deleteAllImportWorkTable(sender)
                            End If

                        Catch ex As myDataException
                            ' myDataException is passed on as a plain ArgumentException with the
                            ' same message and parameter name.
                            Throw New ArgumentException(ex.Message, ex.ParamName)
                        Catch ex As Exception
                            Throw ex
                        Finally
                            myDB.Connection.Close()
                        End Try
                    End Using
                End Using

                ' A fresh parser is opened after the delete step, so the file is read only once
                ' the work table is prepared.
                Using myMSfileReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(nFilename)

                    myMSfileReader.TextFieldType = FileIO.FieldType.Delimited
                    myMSfileReader.Delimiters = delimiter
                    ' False until the first row has been read and discarded. A file holding only a
                    ' header ends the loop without inserting anything.
                    Dim headerSkipped As Boolean
                    Using lConn As TWO.Connection.Connection = CType(ConnCls.Clone, TWO.Connection.Connection)

                        Using myDB As New CompanyDataDataContext(TWO.Authentication.Security.ConvertToUnsecureString(lConn.SecuredConnectionString))
                            Try
                                ConnCls.ConnStr = lConn.ConnStr

                                lConn.dbConnect(myDB)

                                Dim strErrFormatting As String = String.Empty
                                ' Sequence numbers start at the value the repository returns for
                                ' the checkbook and rise by one after each insert.
                                Dim nSeqnumbr = myDB.getNextBankImportsRecSeqnumber(lChekBkID)
                                Dim CrAmount As Decimal = 0.0
                                Dim DrAmount As Decimal = 0.0
                                ' Used as the transaction date whenever column 2 matches none of
                                ' the formats.
                                Dim defaultTrxDate As New Date(1900, 1, 1)
                                ' Tried with en-US rules. All of them put the month first, and
                                ' they cover both date-only and date-with-time forms.
                                Dim myFormats() As String = {"M/d/yyyy h:mm:ss tt", "M/d/yyyy h:mm tt",
                                                             "MM/dd/yyyy hh:mm:ss", "M/d/yyyy h:mm:ss",
                                                             "M/d/yyyy hh:mm tt", "M/d/yyyy hh tt",
                                                             "M/d/yyyy h:mm", "M/d/yyyy h:mm",
                                                             "MM/dd/yyyy hh:mm", "M/dd/yyyy hh:mm",
                                                             "MM/dd/yyyy", "MM/dd/yyyy", "M/d/yyyy"}
                                Dim currentRow As String()
                                Do Until myMSfileReader.EndOfData

                                    Try
                                        If Not headerSkipped Then
                                            currentRow = myMSfileReader.ReadFields()
                                            headerSkipped = True
                                            If myMSfileReader.EndOfData Then Exit Do
                                        End If

                                        currentRow = myMSfileReader.ReadFields()

                                        Dim w As New TWO_BankTrxImports_WORK
                                        ' Amounts that the shared IsNumeric check rejects become
                                        ' 0. Accepted text is converted by CType under the current
                                        ' culture.
                                        If TWO.Shared.Common.IsNumeric(currentRow(3)) Then
                                            CrAmount = CType(currentRow(3), Decimal)
                                        Else
                                            CrAmount = 0
                                        End If
                                        If TWO.Shared.Common.IsNumeric(currentRow(4)) Then
                                            DrAmount = CType(currentRow(4), Decimal)
                                        Else
                                            DrAmount = 0
                                        End If

                                        Dim trxDate As Date = defaultTrxDate

                                        ' A failed TryParseExact leaves trxDate at Date.MinValue,
                                        ' so it is set back to the default.
                                        If Not Date.TryParseExact(currentRow(2), myFormats, New CultureInfo("en-US"), DateTimeStyles.None, trxDate) Then
                                            trxDate = defaultTrxDate
                                        End If

                                        w.Import_ID = ieTxt
                                        w.CHEKBKID = lChekBkID
                                        w.DepAmt = CrAmount
                                        w.TRXAMNT = DrAmount
                                        w.TRXDATE = trxDate
                                        w.DOCNUMBR = currentRow(1)
                                        w.TRXTYPESTRING = currentRow(0)
                                        w.DSCRIPTN = currentRow(5)

                                        w.LinkID = 0
                                        w.SEQNUMBR = nSeqnumbr
                                        w.LinkID = 0
                                        w.RANKINGVALUE = 0
                                        w.ReconStat = CByte(RowState.Unknown)

                                        myDB.TWO_BankTrxImports_WORKs.InsertOnSubmit(w)
                                        ' Each row is submitted on its own.
                                        myDB.SubmitChanges()
                                        nSeqnumbr += 1
                                    Catch ex As Exception
                                        ' Any bad row, such as one with fewer than six fields,
                                        ' stops the import. Rows already submitted stay in the
                                        ' work table, and the history copy below is never reached.
                                        Throw ex
                                    End Try
                                Loop
                            Catch ex As Exception
                                Throw
                            Finally
                                myDB.Connection.Close()
                            End Try
                        End Using
                    End Using
                End Using

                ' copyImportedToHistory opens its own connection. It only runs after every row has
                ' been inserted.
                Using lConn As TWO.Connection.Connection = CType(ConnCls.Clone, TWO.Connection.Connection)
                    Using myDB As New CompanyDataDataContext(TWO.Authentication.Security.ConvertToUnsecureString(lConn.SecuredConnectionString))
                        lConn.dbConnect(myDB)
                        copyImportedToHistory(lChekBkID, ieTxt)
                    End Using
                End Using

            Catch ex As Exception
                Throw ex
            Finally
                ' Always runs, so the progress dialog closes even when the user cancels or parsing
                ' fails.
                If ProgressSleep Then Thread.Sleep(2000)
                p.Quit()
            End Try
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region "Exceptions Declaration"

    ''' <summary>
    ''' An ArgumentException that carries a parameter name, caught by ImportDelimitedFile and passed
    ''' on as ArgumentException.
    ''' </summary>
    Private Class myDataException : Inherits ArgumentException

        Public Sub New(ByVal message As String, Optional ByVal parm As String = "")
            MyBase.New(message, parm)

        End Sub

    End Class

#End Region


    ''' <summary>
    ''' Looks the OFX type up in the given dictionary with its default case-sensitive comparer and
    ''' falls back to CHK. With the delimited-import map, ATM gives WDL, while SRVCHG or lowercase
    ''' atm give CHK.
    ''' </summary>
    Private Function ofxType(ByVal nString As String, ByVal nTypesDic As Dictionary(Of String, String)) As String

        'CREDIT	Generic credit
        'DEBIT	Generic debit
        'INT	Interest earned or paid (Note: Depends on signage of amount)
        'DIV	Dividend	
        'FEE	FI fee	
        'SRVCHG	Service charge	
        'DEP	Deposit	
        'ATM	ATM debit or credit (Note: Depends on signage of amount)	
        'POS	Point of sale debit or credit (Note: Depends on signage of amount)	
        'XFER	Transfer	
        'CHECK	Check	
        'PAYMENT	Electronic payment	
        'CASH	Cash withdrawal	
        'DIRECTDEP	Direct deposit	
        'DIRECTDEBIT	Merchant initiated debit	
        'REPEATPMT	Repeating payment/standing order	
        'OTHER	Other

        'CHK = Cheque
        'DEP = Deposit
        'WDL = Withdrawal
        'XFR = Transfer
        'INC = Interest & Other Income
        'DEC = Decrease 

        Try
            Dim lType As String = String.Empty

            If nTypesDic.TryGetValue(nString, lType) Then
                Return lType
            End If

            Return "CHK"

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Uses only the first eight characters, taking year from positions 0 to 3, month from 4 to 5
    ''' and day from 6 to 7. Time and GMT offset are ignored, and CDate parses the rebuilt
    ''' month/day/year text under the current culture.
    ''' </summary>
    Private Function ofxDate(ByVal nString As String) As Date

        'DTSERVER / DTSTART / DTEND
        'Format: YYYYMMDDHHMMSS.XXX[gmt offset:tz name]
        Try
            Return CDate(nString.Substring(4, 2) & "/" & nString.Substring(6, 2) & "/" & nString.Substring(0, 4))
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the text up to and including the first '&gt;', with every '/' removed. For example,
    ''' '&lt;/NAME&gt;x' gives '&lt;NAME&gt;' and '&lt;NAME&gt;x' gives '&lt;NAME&gt;'.
    ''' </summary>
    Private Function getTag(ByVal nString As String) As String
        Try

            nString = nString.Trim
            ' InStr is 1-based, so its result equals the length of the prefix through '>'. With no
            ' '>' it is 0 and the result is an empty string.
            If InStr(nString.Substring(0, InStr(nString, ">")), "/") Then
                Return nString.Substring(0, InStr(nString, ">")).Replace("/", "")
            Else
                Return nString.Substring(0, InStr(nString, ">"))
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Drops the first character and prefixes '&lt;/', so '&lt;NAME&gt;' becomes '&lt;/NAME&gt;'.
    ''' An empty tag makes Substring throw.
    ''' </summary>
    Private Function makeEndTag(ByVal nTag As String) As String
        Try

            Return "</" & nTag.Substring(1, nTag.Length - 1)

        Catch ex As Exception
            Throw ex
        End Try


    End Function

End Class
