' Keeps one in-memory row of the TWO_BankTrxRec_WORK table in a field buffer and moves it to and
' from the database. Data access goes through a fresh LINQ to SQL context per call, plus raw
' SqlCommand deletes. Callers set Action to the matching mode, fill BankTrxRecsWorkFieldBuffer,
' then call the read, insert, update or delete method, and each of these throws if Action
' disagrees. Writes copy the buffer into the private Record entity by reflection, and reads copy
' the fetched entity back into the buffer. populateTable and validateGPBankTrxRecords fill and
' prune the work rows for a checkbook's active reconciliation while a progress window runs on a
' background thread. Most failures come back as Results.ErrorOccured with ErrorMessage set, while
' the bulk deletes rethrow.
Imports System.Reflection
Imports EvtaNex.CustomControls.CustomControls
Imports System.Data.SqlClient
Imports System.Data.Linq
Imports System.Data.Linq.SqlClient
Class BankTrxRecWorkHandler
    Implements IDisposable


#Region "Constructors"
    ''' <summary>
    ''' Working copy that callers fill before a write and read back after a read; the constructor
    ''' loads table defaults into it, and populateTable reuses this same instance for every row it
    ''' inserts.
    ''' </summary>
    Private _banktrxImportsfieldbuffer As New TWO_BankTrxRec_WORK
    Private _action As Actions
    Private _errmessage As String
    ''' <summary>
    ''' Entity actually handed to LINQ to SQL. InsertRecord inserts this instance, so it must first
    ''' be filled by copyFromTableBufferToTableRecord. The overload taking a row repoints it at that
    ''' tracked row.
    ''' </summary>
    Private _record As New TWO_BankTrxRec_WORK
    ''' <summary>
    ''' Template connection only; every database method clones it and disposes the clone, so no
    ''' connection stays open between calls.
    ''' </summary>
    Private _connection As New TWO.Connection.Connection
#End Region
#Region "Properties"
    Property ConnCls() As TWO.Connection.Connection
        Get
            Return Me._connection
        End Get
        Set(ByVal value As TWO.Connection.Connection)
            Me._connection = value
        End Set
    End Property
    Private Property Record() As TWO_BankTrxRec_WORK
        Get
            Return Me._record
        End Get
        Set(ByVal value As TWO_BankTrxRec_WORK)
            Me._record = value
        End Set
    End Property
    Public Property ErrorMessage() As String
        Get
            Return Me._errmessage
        End Get
        Set(ByVal value As String)
            Me._errmessage = value
        End Set
    End Property
    ''' <summary>
    ''' Mode flag checked at the top of each read, insert, update and delete method; the copy
    ''' routines also branch on it, skipping key columns only in UpdateRecord mode.
    ''' </summary>
    Property Action() As Actions
        Get
            Return Me._action
        End Get
        Set(ByVal value As Actions)
            Me._action = value
        End Set
    End Property
    Public Enum Actions
        None
        InsertRecord
        UpdateRecord
        DeleteRecord
        ReadRecord
    End Enum
    ''' <summary>
    ''' Names matched as strings against buffer property names; in UpdateRecord mode these
    ''' properties are not copied onto the record, so key columns of a tracked row keep their stored
    ''' values.
    ''' </summary>
    Enum Keys
        CHEKBKID
        Import_ID
        SEQNUMBR
        DEX_ROW_ID
    End Enum
    Property BankTrxRecsWorkFieldBuffer() As TWO_BankTrxRec_WORK
        Get
            Return Me._banktrxImportsfieldbuffer
        End Get
        Set(ByVal value As TWO_BankTrxRec_WORK)
            Me._banktrxImportsfieldbuffer = value
        End Set
    End Property
#End Region
#Region "methods"
#Region "Read"
    ''' <summary>
    ''' Looks the row up by the buffer's trimmed CHEKBKID and its CMRECNUM, passing True as the
    ''' third argument to both the exists and get calls. It returns Missing when the exists check
    ''' fails. Otherwise it copies the single row into the buffer. SingleOrDefault still throws if
    ''' more than one row matches, and that lands in the generic catch.
    ''' </summary>
    Function ReadRecord() As Results
        Try
            If Me.Action <> Actions.ReadRecord Then Throw New ApplicationException("The Action State and ReadRecord conflict in nature.")

            Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                Using db = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(db)
                    If db.existsBankTrxRecords(Me.BankTrxRecsWorkFieldBuffer.CHEKBKID.Trim, Me.BankTrxRecsWorkFieldBuffer.CMRECNUM, True) Then
                        Me.Record = db.getBankTrxRecords(Me.BankTrxRecsWorkFieldBuffer.CHEKBKID.Trim, Me.BankTrxRecsWorkFieldBuffer.CMRECNUM, True).SingleOrDefault
                        ' copyToTableBuffer has already shown its own message box and set
                        ' ErrorMessage, so raising myException routes to the first catch, which
                        ' returns the message without showing a second box.
                        If Me.copyToTableBuffer(Me.Record) = Results.ErrorOccured Then Throw New BankTrxRecWorkHandler.myException(Me.ErrorMessage)
                    Else
                        db.Connection.Close()
                        Return Results.Missing
                    End If
                    db.Connection.Close()
                    Return Results.Success
                End Using
            End Using
        Catch myex As myException
            ErrorMessage = myex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            ' Unexpected errors are shown in a modal message box with the stack trace, so this
            ' handler has to be driven from a context where a dialog can appear.
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Takes the key as arguments instead of from the buffer, and writes it into the buffer before
    ''' fetching. CInt turns the decimal record number into SEQNUMBR, for example 1042.00000 gives
    ''' 1042.
    ''' </summary>
    Function ReadRecord(ByVal nCheckBookID As String, ByVal nCMRecnum As Decimal) As Results
        Try
            If Me.Action <> Actions.ReadRecord Then Throw New ApplicationException("The Action State and ReadRecord conflict in nature.")

            Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                Using db = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(db)
                    If db.existsBankTrxRecords(nCheckBookID.Trim, nCMRecnum, True) Then
                        Me.BankTrxRecsWorkFieldBuffer.CHEKBKID = nCheckBookID.Trim
                        Me.BankTrxRecsWorkFieldBuffer.SEQNUMBR = CInt(nCMRecnum)
                        ' Single rather than SingleOrDefault: the row was just confirmed to exist,
                        ' so zero matches only happens if it vanished between the two queries, and
                        ' that raises an exception caught below.
                        Me.Record = db.getBankTrxRecords(nCheckBookID.Trim, nCMRecnum, True).Single
                        If Me.copyToTableBuffer(Me.Record) = Results.ErrorOccured Then Throw New BankTrxRecWorkHandler.myException(Me.ErrorMessage)
                    Else
                        db.Connection.Close()
                        Return Results.Missing
                    End If
                    db.Connection.Close()
                    Return Results.Success
                End Using
            End Using
        Catch myex As myException
            ErrorMessage = myex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
#End Region
#Region "Delete"
    ''' <summary>
    ''' Copies the buffer into Record first to validate the mode, then copies it again onto each
    ''' matching tracked row before marking that row for deletion. All deletes are sent in one
    ''' SubmitChanges, so they succeed or fail together. Afterwards Record refers to the last row
    ''' deleted.
    ''' </summary>
    Function DeleteRecord() As Results
        Try
            If Me.Action <> Actions.DeleteRecord Then Throw New ApplicationException("The Action State and UpdateRecord conflict in nature.")

            ' Results.Success is the enum's first member and so equals 0; any other value means
            ' the copy failed and ErrorMessage is already set.
            If Me.copyFromTableBufferToTableRecord <> 0 Then Throw New BankTrxRecWorkHandler.myException(Me.ErrorMessage)

            Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                Using db = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(db)
                    For Each rec In From ele In db.getBankTrxRecords(Me.BankTrxRecsWorkFieldBuffer.CHEKBKID.Trim, Me.BankTrxRecsWorkFieldBuffer.CMRECNUM, True)
                        Me.copyFromTableBufferToTableRecord(rec)
                        db.TWO_BankTrxRec_WORKs.DeleteOnSubmit(rec)
                    Next
                    db.SubmitChanges()
                    db.Connection.Close()
                End Using
            End Using
            Return Results.Success
        Catch myex As myException
            ErrorMessage = myex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Deletes every work row for the checkbook through the one-argument getBankTrxRecords. The
    ''' buffer's CHEKBKID is set before the Action check, so the buffer changes even when the call
    ''' is then rejected. When no rows exist, SubmitChanges runs with nothing pending.
    ''' </summary>
    Function DeleteRecord(ByVal nCheckBookID As String) As Results
        Try
            Me.BankTrxRecsWorkFieldBuffer.CHEKBKID = nCheckBookID.Trim
            If Me.Action <> Actions.DeleteRecord Then Throw New ApplicationException("The Action State and DeleteRecord conflict in nature.")

            If Me.copyFromTableBufferToTableRecord <> 0 Then Throw New BankTrxRecWorkHandler.myException(Me.ErrorMessage)

            Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                Using db = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(db)

                    If db.existsBankTrxRecords(nCheckBookID.Trim) Then

                        For Each rec In From ele In db.getBankTrxRecords(Me.BankTrxRecsWorkFieldBuffer.CHEKBKID.Trim)
                            Me.copyFromTableBufferToTableRecord(rec)
                            db.TWO_BankTrxRec_WORKs.DeleteOnSubmit(rec)
                        Next
                    End If
                    db.SubmitChanges()
                    db.Connection.Close()
                End Using
            End Using
            Return Results.Success
        Catch myex As myException
            ErrorMessage = myex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function

    ''' <summary>
    ''' Empties the whole work table with one raw DELETE that has no WHERE clause. The connection
    ''' string comes from cn.ConnStr, and ChangeDatabase switches to cn.Database. The table name is
    ''' the enum member's text, bracketed with the database name from ConnCls. Errors are rethrown
    ''' to the caller instead of being turned into a Results value.
    ''' </summary>
    Function DeleteAllRecords() As Results
        Try
            If Me.Action <> Actions.DeleteRecord Then Throw New ApplicationException("The Action State and DeleteRecords conflict in nature.")

            Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                Using sqlcn = New SqlConnection With {.ConnectionString = cn.ConnStr}
                    sqlcn.Open()
                    sqlcn.ChangeDatabase(cn.Database)

                    Dim sqldelCMD As String
                    sqldelCMD = "Delete [" + Me.ConnCls.Database + "].dbo.[" + TableTechnicleNames.TWO_BankTrxRec_WORK.ToString + "]"
                    MsgBox(CStr(New SqlCommand With {.CommandText = sqldelCMD, .Connection = sqlcn}.ExecuteScalar))
                    sqlcn.Close()
                End Using
            End Using
            Return Results.Success
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Removes a checkbook's work rows, then the link records of its active reconciliation, then
    ''' the checkbook's rows held by BankTrxImportsHandler, in that order. The parameter is untyped
    ''' (Object), so it is converted with CStr for the SQL parameter and its trim call at the
    ''' imports handler is late bound. Any failure in the later steps is rethrown after the work
    ''' rows are already gone, because nothing here wraps the steps in a transaction.
    ''' </summary>
    Function DeleteAllRecords(ByVal nCheckBookID) As Results
        Try
            If Me.Action <> Actions.DeleteRecord Then Throw New ApplicationException("The Action State and DeleteRecords conflict in nature.")

            Me.BankTrxRecsWorkFieldBuffer.CHEKBKID = nCheckBookID
            Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                ' This delete opens the connection with the unsecured form of
                ' SecuredConnectionString, whereas the whole-table deletes use ConnStr.
                Using sqlcn = New SqlConnection With {.ConnectionString = Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString)}
                    sqlcn.Open()
                    sqlcn.ChangeDatabase(cn.Database)

                    Dim sqldelCMD As String

                    sqldelCMD = "Delete [" + Me.ConnCls.Database + "].dbo.[" + TableTechnicleNames.TWO_BankTrxRec_WORK.ToString + "] where CHEKBKID = @CHEKBKID"
                    Dim sqldel = New SqlCommand With {.CommandText = sqldelCMD, .Connection = sqlcn}
                    ' The checkbook id goes in as a SQL parameter, so only the database and table
                    ' names are concatenated into the command text.
                    sqldel.Parameters.AddWithValue("@CHEKBKID", CStr(nCheckBookID))
                    sqldel.ExecuteScalar()
                    sqlcn.Close()
                End Using
                'delete linked records link records before current recon is removed
                'Start with active recon
                'If active then one should never have more than 1 active recon. Not only that, if there is we should look for it and get rid of it.
                Try

                    Using db = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                        cn.dbConnect(db)

                        ' SingleOrDefault yields the type's default when there is no active
                        ' reconciliation and throws when there is more than one, so a duplicate
                        ' active reconciliation stops the cleanup with an exception.
                        Dim reconNum = (From actrecons In db.getActiveReconciliation(nCheckBookID, ReconciledState.Active)
                                       Select actrecons.RECONUM).SingleOrDefault

                        If db.existsReconLinkRecords(reconNum) Then
                            ' deleteLinkRecords reports failure as False rather than throwing, so
                            ' it is turned into a DataException here to abort the remaining steps.
                            If Not db.deleteLinkRecords(CInt(reconNum)) Then
                                Throw New DataException("Error when attempting to remove linked records from linked records table for recon number: " & reconNum)
                            End If
                        End If

                        'Delete the imports work bank records related to this reconciliation
                        Using ithandler = New BankTrxImportsHandler With {.ConnCls = CType(Me.ConnCls.Clone, TWO.Connection.Connection)}
                            ' The imports handler gets its own cloned connection and is put into
                            ' delete mode before the call; any result other than Success aborts
                            ' with a DataException.
                            ithandler.Action = BankTrxImportsHandler.Actions.DeleteRecord
                            If ithandler.DeleteAllRecords(nCheckBookID.trim) <> BankTrxImportsHandler.Results.Success Then
                                Throw New DataException("Error when attempting to remove the related work bank records to the reconciliation.")
                            End If


                        End Using

                        db.Connection.Close()
                    End Using

                Catch ex As Exception
                    Throw ex
                End Try

            End Using
            Return Results.Success
        Catch ex As Exception
            Throw ex

        End Try
    End Function
    ''' <summary>
    ''' Runs the same whole-table DELETE as the parameterless DeleteAllRecords, with the same
    ''' ConnStr connection and rethrow behaviour.
    ''' </summary>
    Function DeleteRecords() As Results
        Try
            If Me.Action <> Actions.DeleteRecord Then Throw New ApplicationException("The Action State and DeleteRecords conflict in nature.")

            Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                Using sqlcn = New SqlConnection With {.ConnectionString = cn.ConnStr}
                    sqlcn.Open()
                    sqlcn.ChangeDatabase(cn.Database)

                    Dim sqldelCMD As String
                    sqldelCMD = "Delete [" + Me.ConnCls.Database + "].dbo.[" + TableTechnicleNames.TWO_BankTrxRec_WORK.ToString + "]"
                    MsgBox(CStr(New SqlCommand With {.CommandText = sqldelCMD, .Connection = sqlcn}.ExecuteScalar))
                    sqlcn.Close()
                End Using
            End Using
            Return Results.Success
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region
#Region "Update"
    ''' <summary>
    ''' Copies the buffer into Record to validate the mode, then copies it onto each matching
    ''' tracked row and submits. Because the mode is UpdateRecord, the property names listed in Keys
    ''' are left untouched on each row. Each row is submitted on its own, so an exception on a later
    ''' row leaves earlier rows already saved.
    ''' </summary>
    Function UpdateRecord() As Results
        Try
            If Me.Action <> Actions.UpdateRecord Then Throw New ApplicationException("The Action State and UpdateRecord conflict in nature.")

            If Me.copyFromTableBufferToTableRecord <> 0 Then Throw New BankTrxRecWorkHandler.myException(Me.ErrorMessage)

            Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                Using db = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(db)
                    For Each rec In From ele In db.getBankTrxRecords(Me.BankTrxRecsWorkFieldBuffer.CHEKBKID.Trim, Me.BankTrxRecsWorkFieldBuffer.CMRECNUM, True)
                        ' Reasserted per row so that the copy inside the loop always runs in
                        ' update mode and keeps skipping key properties.
                        Me.Action = BankTrxRecWorkHandler.Actions.UpdateRecord
                        Me.copyFromTableBufferToTableRecord(rec)
                        db.SubmitChanges()
                    Next
                    db.Connection.Close()
                End Using
            End Using
            Return Results.Success
        Catch myex As myException
            ErrorMessage = myex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
#End Region
#Region "insert"

    ''' <summary>
    ''' In insert mode the copy takes every buffer property, keys included, into Record, and that
    ''' same Record instance is then inserted through a new context.
    ''' </summary>
    Function InsertRecord() As Results
        Try
            If Me.Action <> Actions.InsertRecord Then Throw New ApplicationException("The Action State and InsertRecord conflict in nature.")

            If Me.copyFromTableBufferToTableRecord <> 0 Then Throw New BankTrxRecWorkHandler.myException(Me.ErrorMessage)

            Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                Using db = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(db)
                    db.TWO_BankTrxRec_WORKs.InsertOnSubmit(Me.Record)
                    db.SubmitChanges()
                    db.Connection.Close()
                End Using
            End Using
            Return Results.Success
        Catch myex As myException
            ErrorMessage = myex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Fills the work table from the checkbook's transactions dated on or before the reconciliation
    ''' cutoff, tagging each new row with the active reconciliation number. Transactions whose
    ''' CMRECNUM already has a work row are skipped, so rerunning adds only the missing ones.
    ''' Progress text goes to a SmallProgress window on a background thread, and the Finally closes
    ''' it on both success and error.
    ''' </summary>
    Function populateTable(ByVal nCheckbookID As String, ByVal nReconInfo As Reconciliation, ByVal nParentForm As frmBankRec) As Results
        Try
            Dim thismessage = New ProgressHelper
            Dim cmd = New SmallProgress(nParentForm, nParentForm.DragNDropListViewGP)
            ' Marked as background so the progress thread cannot keep the process alive if the
            ' window is never quit.
            Dim thread As New System.Threading.Thread(AddressOf cmd.Progress)
            thread.IsBackground = True
            thread.Start()

            Try
                'Establish credits and debits
                Dim trxs As New List(Of CMTrxType) From {CMTrxType.Check, CMTrxType.DecAdjustment, CMTrxType.ReconOtherDecAdjustment, CMTrxType.Withdrawal, CMTrxType.ReconServiceAdjustment, CMTrxType.Transfer}
                Dim deps As New List(Of CMTrxType) From {CMTrxType.Deposit, CMTrxType.IncAdjustment, CMTrxType.Reciept, CMTrxType.ReconInterestAdjustment, CMTrxType.ReconOtherIncAdjustment, CMTrxType.Transfer}

                Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                    Using db = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                        cn.dbConnect(db)
                        If db.existsActiveReconciliation(nCheckbookID, ReconciledState.Active) Then

                            Dim reconNum = (From reconcile In db.getActiveReconciliation(nCheckbookID, ReconciledState.Active)
                                Select reconcile.RECONUM).SingleOrDefault

                            ' A zero reconciliation number would tag every inserted row with 0, so
                            ' the run is stopped here with a message naming the checkbook.
                            If reconNum = 0 Then Throw New BankTrxRecWorkHandler.myException("Unable to obtain the reconNum from active reconciliations for checkbook id : " + nCheckbookID.Trim)

                            If db.existsCheckbookTransactions(nCheckbookID, 0) Then
                                For Each rec In (From recordfromgp In db.getCheckBookTransactions(nCheckbookID, ReconciledState.Active) Where recordfromgp.TRXDATE <= nReconInfo.CutoffDateGP)
                                    ' The format gives thousands separators and five decimals, for
                                    ' example 1234.5 shows as 1,234.50000.
                                    cmd.MessageUpdate("Reading GP Data...." + rec.CMRECNUM.ToString("#,##0.00000"))

                                    ' Checks by checkbook and CMRECNUM with the same True flag
                                    ' that ReadRecord uses, which keeps reruns from inserting
                                    ' duplicates.
                                    If Not db.existsBankTrxRecords(nCheckbookID, rec.CMRECNUM, True) Then
                                        ' The buffer is shared across iterations, so any field not
                                        ' assigned in this block keeps the value from the previous
                                        ' row or the constructor defaults.
                                        With Me.BankTrxRecsWorkFieldBuffer
                                            .CHEKBKID = rec.CHEKBKID
                                            .CMRECNUM = rec.CMRECNUM
                                            .DOCNUMBR = rec.CMTrxNum
                                            .RECONUM = reconNum
                                            .DSCRIPTN = rec.DSCRIPTN
                                            .ACTINDX = 0

                                            ' A Deposit of 250.00 from a customer matches the
                                            ' first branch and sets DepAmt to 250.00.
                                            ' paidtorcvdfrom must not be null, because And
                                            ' evaluates the late-bound startswith call even when
                                            ' Contains is False.
                                            If deps.Contains(rec.CMTrxType) And Not rec.paidtorcvdfrom.startswith("Transfer To") Then
                                                .DepAmt = rec.TRXAMNT
                                            ElseIf deps.Contains(rec.CMTrxType) = 7 And rec.paidtorcvdfrom.startswith("Transfer To") Then
                                                .DepAmt = rec.TRXAMNT
                                            Else
                                                .DepAmt = 0
                                            End If

                                            If trxs.Contains(rec.CMTrxType) And Not rec.paidtorcvdfrom.startswith("Transfer From") Then
                                                .TRXAMNT = rec.TRXAMNT
                                            ElseIf trxs.Contains(rec.CMTrxType) = 7 And rec.paidtorcvdfrom.startswith("Transfer From") Then
                                                .TRXAMNT = rec.TRXAMNT
                                            Else
                                                .TRXAMNT = 0
                                            End If

                                            .TRXDATE = rec.TRXDATE
                                            .TRXTYPE = rec.CMTrxType
                                            ' SEQNUMBR mirrors CMRECNUM as an integer, which is
                                            ' what the row-based ReadRecord overload also writes.
                                            .SEQNUMBR = CInt(rec.CMRECNUM)

                                        End With
                                        ' InsertRecord refuses to run unless Action is
                                        ' InsertRecord, so the mode is set for every row. The
                                        ' insert opens its own context while this one is still
                                        ' open.
                                        Me.Action = Actions.InsertRecord
                                        If Me.InsertRecord <> Results.Success Then Throw New BankTrxRecWorkHandler.myException(Me.ErrorMessage)
                                    End If
                                Next
                            End If
                        End If

                        db.Connection.Close()
                    End Using
                End Using
                Return Results.Success
            Catch ex As Exception
                ' Rethrowing keeps the exception's type, so a myException raised above still
                ' reaches the outer myException catch after the Finally closes the progress
                ' window.
                Throw ex
            Finally
                cmd.Quit()
            End Try
        Catch myex As myException
            ErrorMessage = myex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Works on the reconciliation number carried in nReconInfo rather than querying it. Rows with
    ''' no cleared amount and RANKINGVALUE 5 are reset to 1, each submitted on its own. Then every
    ''' CMRECNUM reported by getBankTrxRecsThatShouldNotBeInBankRec is collected once and the
    ''' matching work rows are deleted. Nothing happens unless the checkbook has an active
    ''' reconciliation.
    ''' </summary>
    Function validateGPBankTrxRecords(ByVal nCheckbookID As String, ByVal nParentForm As frmBankRec, ByVal nReconInfo As Reconciliation) As Results
        Try
            Dim thismessage = New ProgressHelper
            Dim cmd = New SmallProgress(nParentForm, nParentForm.DragNDropListViewGP)
            Dim thread As New System.Threading.Thread(AddressOf cmd.Progress)
            thread.IsBackground = True
            thread.Start()

            Try
                Using cn = CType(Me.ConnCls.Clone, TWO.Connection.Connection)
                    Using db = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                        cn.dbConnect(db)

                        If db.existsActiveReconciliation(nCheckbookID, ReconciledState.Active) Then
                            Dim badRecs As New List(Of Integer)
                            Dim reconnum As Decimal = nReconInfo.Reconum
                            If reconnum = 0 Then Throw New BankTrxRecWorkHandler.myException("Unable to obtain the reconNum from active reconciliations for checkbook id : " + nCheckbookID.Trim)

                            If db.existsBankTrxRecords(nCheckbookID, nReconInfo.Reconum) Then
                                For Each trxrec In (From rec In db.getBankTrxRecords(nCheckbookID, nReconInfo.Reconum) Where rec.ClrdAmt = 0 And rec.RANKINGVALUE = 5)
                                    cmd.MessageUpdate("Verifying GP Data..." + trxrec.CMRECNUM.ToString)
                                    trxrec.RANKINGVALUE = 1
                                    db.SubmitChanges()
                                Next
                            End If
                            For Each probleminRec In db.getBankTrxRecsThatShouldNotBeInBankRec(nCheckbookID.Trim, reconnum, nReconInfo)
                                cmd.MessageUpdate("Verifying GP Data..." + probleminRec.ToString)
                                ' Values are converted with CInt and deduplicated, so a number
                                ' reported twice causes only one delete attempt.
                                If Not badRecs.Contains(CInt(probleminRec)) Then badRecs.Add(CInt(probleminRec))
                            Next

                            If badRecs.Count > 0 Then
                                ' badRecs is a local list, so this join runs in memory against the
                                ' fetched rows, matching an integer such as 1042 to a CMRECNUM of
                                ' 1042.00000 by numeric equality.
                                For Each deletablerec In From d In badRecs Join b In db.getBankTrxRecords(nCheckbookID.Trim, reconnum) On d Equals b.CMRECNUM Select b
                                    db.TWO_BankTrxRec_WORKs.DeleteOnSubmit(deletablerec)
                                    db.SubmitChanges()
                                Next
                            End If

                        End If

                        db.Connection.Close()
                    End Using
                End Using
                Return Results.Success
            Catch ex As Exception
                Throw ex
            Finally
                cmd.Quit()
            End Try

        Catch myex As myException
            ErrorMessage = myex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function

#Region "Functions"
    ''' <summary>
    ''' Copies buffer properties by name onto Record, skipping ConnCls and CompanyDataContext and
    ''' any name the record type lacks. None and ReadRecord modes are rejected. In UpdateRecord mode
    ''' the Keys names are also skipped, and every other mode copies everything. Any reflection
    ''' error is shown, stored in ErrorMessage and returned as ErrorOccured.
    ''' </summary>
    Private Function copyFromTableBufferToTableRecord() As Results
        Try
            If Me.Action = Actions.None Then Throw New ApplicationException("The Action state is set to none")
            If Me.Action = Actions.ReadRecord Then Throw New ApplicationException("That doesn't make sense, why would you be copying to the table record from the buffer if your action is set to read.")

            Select Case Me.Action
                Case Actions.UpdateRecord
                    For Each nProperty In Me.BankTrxRecsWorkFieldBuffer.GetType.GetProperties
                        If nProperty.Name.Trim <> "ConnCls" AndAlso nProperty.Name.Trim <> "CompanyDataContext" Then
                            If Not [Enum].GetNames(GetType(Keys)).Contains(nProperty.Name.Trim) Then
                                If Not IsNothing(Me.Record.GetType.GetProperty(nProperty.Name.Trim)) Then
                                    nProperty.SetValue(Me.Record, nProperty.GetValue(Me.BankTrxRecsWorkFieldBuffer, Nothing), Nothing)

                                End If
                            End If
                        End If
                    Next
                Case Else
                    For Each nProperty In Me.BankTrxRecsWorkFieldBuffer.GetType.GetProperties
                        If nProperty.Name.Trim <> "ConnCls" AndAlso nProperty.Name.Trim <> "CompanyDataContext" Then
                            If Not IsNothing(Me.Record.GetType.GetProperty(nProperty.Name.Trim)) Then
                                nProperty.SetValue(Me.Record, nProperty.GetValue(Me.BankTrxRecsWorkFieldBuffer, Nothing), Nothing)
                            End If
                        End If
                    Next
            End Select

            Return Results.Success
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Same copy as the parameterless overload, but it first repoints Record at the given row, so
    ''' the values land on an entity tracked by the caller's context and are saved by that context's
    ''' SubmitChanges.
    ''' </summary>
    Private Function copyFromTableBufferToTableRecord(ByVal directTableRecord As TWO_BankTrxRec_WORK) As Results
        Try
            If Me.Action = Actions.None Then Throw New ApplicationException("The Action state is set to none")
            If Me.Action = Actions.ReadRecord Then Throw New ApplicationException("That doesn't make sense, why would you be copying to the table record from the buffer if your action is set to read.")

            Me.Record = directTableRecord

            Select Case Me.Action
                Case Actions.UpdateRecord
                    For Each nProperty In Me.BankTrxRecsWorkFieldBuffer.GetType.GetProperties
                        If nProperty.Name.Trim <> "ConnCls" AndAlso nProperty.Name.Trim <> "CompanyDataContext" Then
                            If Not [Enum].GetNames(GetType(Keys)).Contains(nProperty.Name.Trim) Then
                                If Not IsNothing(Me.Record.GetType.GetProperty(nProperty.Name.Trim)) Then
                                    nProperty.SetValue(Me.Record, nProperty.GetValue(Me.BankTrxRecsWorkFieldBuffer, Nothing), Nothing)

                                End If
                            End If
                        End If
                    Next
                Case Else
                    For Each nProperty In Me.BankTrxRecsWorkFieldBuffer.GetType.GetProperties
                        If nProperty.Name.Trim <> "ConnCls" AndAlso nProperty.Name.Trim <> "CompanyDataContext" Then
                            If Not IsNothing(Me.Record.GetType.GetProperty(nProperty.Name.Trim)) Then
                                nProperty.SetValue(Me.Record, nProperty.GetValue(Me.BankTrxRecsWorkFieldBuffer, Nothing), Nothing)
                            End If
                        End If
                    Next
            End Select

            Return Results.Success
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' The parameter is untyped and is passed with the field buffer to cloneProperties; any
    ''' exception from that call is shown, stored in ErrorMessage and returned as ErrorOccured.
    ''' </summary>
    Function copyToTableBuffer(ByVal windowBuffer) As Results
        Try
            cloneProperties(windowBuffer, Me.BankTrxRecsWorkFieldBuffer)
            Return Results.Success
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Defaults are loaded into the buffer at construction, before any caller fills fields.
    ''' </summary>
    Sub New()
        'add default values here
        loadTblDefaults(Me.BankTrxRecsWorkFieldBuffer)
    End Sub

    ''' <summary>
    ''' Private marker type: catches treat it as an error whose message is already meant for
    ''' ErrorMessage, unlike other exceptions, which also show a message box.
    ''' </summary>
    Private Class myException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
    ''' <summary>
    ''' Success must remain the first member, because the copy checks compare results with 0;
    ''' EndOfFile is not returned by any method in this class.
    ''' </summary>
    Enum Results
        Success
        ErrorOccured
        Missing
        EndOfFile
    End Enum
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Disposal only drops references; each operation opens and disposes its own connections,
        ' so none are left open here. Afterwards the properties are Nothing and further calls
        ' would fail.
        If Not Me.disposedValue Then
            If disposing Then

                Me.BankTrxRecsWorkFieldBuffer = Nothing
                Me.Record = Nothing
                Me.ConnCls = Nothing
            End If

        End If
        ' Set outside the disposing check so that a second Dispose call does nothing.
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
#End Region
End Class
