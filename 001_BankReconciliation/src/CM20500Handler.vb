' Reads, inserts, updates and deletes checkbook reconciliation rows, hands out the next
' reconciliation number, and computes a cutoff balance for a checkbook. Callers fill
' CM20500FieldBuffer, set Action to the value matching the operation, then call it; each public
' database method refuses to run when Action differs. Every operation clones ConnCls and opens its
' own data context, so no connection stays open between calls. Values flow from the buffer into
' Record by reflection for writes, and from a fetched entity back into the buffer for reads.
' Record-level methods report failures as Results.ErrorOccured with ErrorMessage set, while
' DeleteRecords and the two balance functions rethrow.
Option Explicit On

Imports System.Data.SqlClient
Friend Class CM20500Handler
    Implements IDisposable
    Private disposedValue As Boolean
#Region " Class Attributes "
    ''' <summary>
    ''' Working copy of field values supplied by callers, given defaults in the constructor; writes
    ''' copy from it and ReadRecord copies into it, so callers read results here rather than from
    ''' Record.
    ''' </summary>
    Private _cm20500fieldbuffer As New CM20500
    Private _action As Actions
    Private _errmessage As String
    ''' <summary>
    ''' Entity actually handed to the data context: inserted as is by InsertRecord, and repointed at
    ''' each fetched row by the copy overload that takes a row.
    ''' </summary>
    Private _record As New CM20500
    ''' <summary>
    ''' Template connection only; every operation works on a clone of it, and Dispose drops the
    ''' reference.
    ''' </summary>
    Private _connection As New TWO.Connection.Connection
#End Region
    Public Shadows Property ConnCls() As TWO.Connection.Connection
        Get
            Return _connection
        End Get
        Set(ByVal Value As TWO.Connection.Connection)
            _connection = Value
        End Set
    End Property
    Private Property Record() As CM20500
        Get
            Return _record
        End Get
        Set(ByVal Value As CM20500)
            _record = Value
        End Set
    End Property
    Public Property ErrorMessage() As String
        Get
            Return _errmessage
        End Get
        Set(ByVal Value As String)
            _errmessage = Value
        End Set
    End Property
    Public Property Action() As Actions
        Get
            Return _action
        End Get
        Set(ByVal Value As Actions)
            _action = Value
        End Set
    End Property
    Public Property CM20500FieldBuffer() As CM20500
        Get
            Return _cm20500fieldbuffer
        End Get
        Set(ByVal Value As CM20500)
            _cm20500fieldbuffer = Value
        End Set
    End Property
    ''' <summary>
    ''' Each public database method compares Action with its own value before doing anything, and
    ''' the copy helpers reject None and ReadRecord, so a fresh handler (Action is None) can only
    ''' read cutoff and checkbook balances until Action is set.
    ''' </summary>
    Public Enum Actions
        None
        InsertRecord
        UpdateRecord
        DeleteRecord
        ReadRecord
    End Enum

    ''' <summary>
    ''' Property names that an update copy leaves untouched, so the identifying columns of an
    ''' existing row keep their stored values; a name must match a property name exactly to be
    ''' skipped.
    ''' </summary>
    Public Enum Keys
        CHEKBKID
        Recond
        RECONUM
        DEX_ROW_ID
    End Enum
    ''' <summary>
    ''' Success is 0 and ErrorOccured is 1, so the pattern If copyFromTableBufferToTableRecord()
    ''' Then treats every non-Success result as True and aborts.
    ''' </summary>
    Public Enum Results
        Success
        ErrorOccured
        Missing
        EndOfFile
    End Enum

    ''' <summary>
    ''' Marks expected validation failures: these are caught without a message box and only set
    ''' ErrorMessage, whereas any other exception also shows a box with the stack trace.
    ''' </summary>
    Private Class myException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

#Region " Class Methods "
#Region " Database Method(s)  "


    Public Function ReadRecord() As Results
        Try
            ' A mismatched Action raises an ApplicationException, which lands in the general Catch
            ' and so also shows a message box.
            If Not Action = Actions.ReadRecord Then Throw New ApplicationException("The Action State and ReadRecord conflict in nature.")

            Using cn As TWO.Connection.Connection = CType(ConnCls.Clone(), TWO.Connection.Connection)
                Using dbCmpny As New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(dbCmpny)
                    ' The existence test runs first so that the fetch below only happens when a
                    ' row is there; otherwise the method returns Missing and leaves the buffer
                    ' unchanged.
                    If dbCmpny.existsActiveReconciliation(CM20500FieldBuffer.CHEKBKID.Trim(), CType(CM20500FieldBuffer.Recond, ReconciledState)) Then
                        ' SingleOrDefault throws if more than one active reconciliation of this
                        ' state exists for the checkbook, which ends in the general Catch as
                        ' ErrorOccured.
                        Record = dbCmpny.getActiveReconciliation(CM20500FieldBuffer.CHEKBKID.Trim()).Where(Function(r) r.Recond = CM20500FieldBuffer.Recond).SingleOrDefault

                        ' Copies the fetched entity into the field buffer; a failed copy already
                        ' set ErrorMessage, which is rethrown as a myException to reach the quiet
                        ' Catch.
                        If copyToTableBuffer(Record) = Results.ErrorOccured Then Throw New myException(ErrorMessage)
                    Else
                        dbCmpny.Connection.Close()
                        Return Results.Missing
                    End If
                    dbCmpny.Connection.Close()
                    Return Results.Success
                End Using
            End Using

        Catch ex As myException
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Copies the buffer into Record, then removes every not-yet-reconciled reconciliation row of
    ''' the buffer's checkbook, whatever its number.
    ''' </summary>
    Public Function DeleteRecord() As Results
        Try
            If Not Action = Actions.DeleteRecord Then Throw New ApplicationException("The Action State and UpdateRecord conflict in nature.")
            ' With Action DeleteRecord the copy takes the Case Else branch, so key properties are
            ' copied too.
            If copyFromTableBufferToTableRecord() Then Throw New myException(ErrorMessage)
            Using cn As TWO.Connection.Connection = CType(ConnCls.Clone(), TWO.Connection.Connection)
                Using dbCmpny As New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(dbCmpny)
                    For Each ele As CM20500 In (From x In dbCmpny.getActiveReconciliation(CM20500FieldBuffer.CHEKBKID.Trim(), ReconciledState.NotReconciled) Select x)
                        ' Points Record at the row and overwrites its properties from the buffer
                        ' before deletion; the result of this copy is not checked.
                        copyFromTableBufferToTableRecord(ele)
                        dbCmpny.CM20500s.DeleteOnSubmit(ele)
                        ' Submitting inside the loop deletes one row per call, so if a later row
                        ' fails the rows already submitted stay deleted.
                        dbCmpny.SubmitChanges()
                    Next
                    dbCmpny.Connection.Close()
                End Using
            End Using

            Return Results.Success
        Catch ex As myException
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Removes every row of the table in the connection's database, for all checkbooks, with a
    ''' plain SqlCommand; unlike the other methods, exceptions reach the caller.
    ''' </summary>
    Public Function DeleteRecords() As Results
        Try
            If Not Action = Actions.DeleteRecord Then Throw New ApplicationException("The Action State and DeleteRecords conflict in nature.")
            Using c As TWO.Connection.Connection = CType(ConnCls.Clone(), TWO.Connection.Connection)
                Using cn As New SqlConnection With {.ConnectionString = c.ConnStr}
                    cn.Open()
                    cn.ChangeDatabase(c.Database)
                    ' Doubling ] keeps the database name a single bracketed identifier, e.g. a
                    ' database named a]b becomes [a]]b]; a missing name becomes an empty string
                    ' instead of failing on Nothing.
                    Dim cm As String = "Delete [" & If(ConnCls.Database, "").Replace("]", "]]") & "].dbo.[" & TableTechnicleNames.CM20500.ToString & "]"
                    MsgBox(CStr(New SqlCommand With {.CommandText = cm, .Connection = cn}.ExecuteScalar))
                    cn.Close()
                End Using
            End Using
            Return Results.Success
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Overwrites the non-key columns of every not-yet-reconciled reconciliation row of the
    ''' buffer's checkbook with the buffer's values.
    ''' </summary>
    Public Function UpdateRecord() As Results
        Try
            If Not Action = Actions.UpdateRecord Then Throw New ApplicationException("The Action State and UpdateRecord conflict in nature.")
            ' With Action UpdateRecord this copies only non-key properties into the currently held
            ' Record, before any row is fetched.
            If copyFromTableBufferToTableRecord() Then Throw New myException(ErrorMessage)
            ' The number is checked only after the copy above, so Record has already been changed
            ' when this throws.
            If CM20500FieldBuffer.RECONUM = 0 Then
                Throw New myException("The Reconum cannot be null or zero")
            End If

            Using cn As TWO.Connection.Connection = CType(ConnCls.Clone(), TWO.Connection.Connection)
                Using dbCmpny As New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(dbCmpny)
                    ' Fills an empty or null currency with the company's functional currency
                    ' before the loop, so every updated row receives it.
                    If String.IsNullOrEmpty(CM20500FieldBuffer.CURNCYID) AndAlso dbCmpny.existsCompanyFunctionalCurr Then CM20500FieldBuffer.CURNCYID = dbCmpny.getCompanyFunctionalCurr
                    For Each ele As CM20500 In (From x In dbCmpny.getActiveReconciliation(CM20500FieldBuffer.CHEKBKID.Trim(), ReconciledState.NotReconciled) Select x)
                        ' Kept at UpdateRecord on each pass so the copy overload takes the branch
                        ' that skips Keys properties.
                        Action = Actions.UpdateRecord
                        ' The row came from this context's own query, so the property changes are
                        ' tracked and written by SubmitChanges.
                        copyFromTableBufferToTableRecord(ele)
                        dbCmpny.SubmitChanges()
                    Next
                    dbCmpny.Connection.Close()
                End Using
            End Using
            Return Results.Success
        Catch ex As myException
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Copies every buffer property, keys included, into Record, requires a non-zero RECONUM,
    ''' defaults the currency, and inserts Record as a new row.
    ''' </summary>
    Public Function InsertRecord() As Results
        Try
            If Not Action = Actions.InsertRecord Then Throw New ApplicationException("The Action State and InsertRecord conflict in nature.")
            If copyFromTableBufferToTableRecord() Then Throw New myException(ErrorMessage)
            If CM20500FieldBuffer.RECONUM = 0 Then
                Throw New myException("The Reconum cannot be null or zero")
            End If

            Using cn As TWO.Connection.Connection = CType(ConnCls.Clone(), TWO.Connection.Connection)
                Using dbCmpny As New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(dbCmpny)
                    If String.IsNullOrEmpty(CM20500FieldBuffer.CURNCYID) AndAlso dbCmpny.existsCompanyFunctionalCurr Then CM20500FieldBuffer.CURNCYID = dbCmpny.getCompanyFunctionalCurr
                    ' Record was filled before the currency default was applied to the buffer, so
                    ' the currency is copied across again here.
                    Record.CURNCYID = CM20500FieldBuffer.CURNCYID
                    dbCmpny.CM20500s.InsertOnSubmit(Record)
                    dbCmpny.SubmitChanges()
                    dbCmpny.Connection.Close()
                End Using
            End Using

            Return Results.Success
        Catch ex As myException
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Requires Action ReadRecord and returns through NextSeqNumber one more than the largest
    ''' RECONUM in the whole table, across all checkbooks: stored numbers 3 and 7 give 8, an empty
    ''' table gives 1.
    ''' </summary>
    Public Function getNextReconID(ByRef NextSeqNumber As Integer) As Results
        Try
            If Not Action = Actions.ReadRecord Then Throw New ApplicationException("The Action State and ReadRecord conflict in nature.")
            Using cn As TWO.Connection.Connection = CType(ConnCls.Clone(), TWO.Connection.Connection)
                Using dbCmpny As New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(dbCmpny)
                    Dim q = From r In dbCmpny.CM20500s Select r.RECONUM
                    ' Counting first avoids taking Max of an empty sequence, which throws for a
                    ' non-nullable column.
                    If q.Count > 0 Then
                        NextSeqNumber = CInt(q.Max + 1)
                    Else
                        NextSeqNumber = 1
                    End If
                    dbCmpny.Connection.Close()
                End Using
                Return Results.Success
            End Using
        Catch ex As myException
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function

    ''' <summary>
    ''' Copies the buffer into the held Record by reflection, matching properties by name and always
    ''' skipping ConnCls and CompanyDataContext; under UpdateRecord it also skips the names in Keys.
    ''' Failures show a message box and return ErrorOccured rather than throwing.
    ''' </summary>
    Private Function copyFromTableBufferToTableRecord() As Results
        Try
            If Action = Actions.None Then Throw New ApplicationException("The Action state is set to none")
            If Action = Actions.ReadRecord Then Throw New ApplicationException("That doesn't make sense, why would you be copying to the table record from the buffer if your action is set to read.")
            Select Case Action
                Case Actions.UpdateRecord
                    For Each p As Reflection.PropertyInfo In Me.CM20500FieldBuffer.GetType.GetProperties
                        If (p.Name.Trim <> "ConnCls") AndAlso (p.Name.Trim <> "CompanyDataContext") Then
                            ' Under an update, for example, CURNCYID is copied while RECONUM and
                            ' CHEKBKID keep the values already on Record.
                            If Not ([Enum].GetNames(GetType(Keys)).Contains(p.Name.Trim)) AndAlso (Not IsNothing(Record.GetType.GetProperty(p.Name.Trim))) Then p.SetValue(Record, p.GetValue(CM20500FieldBuffer, Nothing), Nothing)
                        End If
                    Next
                Case Else
                    For Each p As Reflection.PropertyInfo In Me.CM20500FieldBuffer.GetType.GetProperties
                        If (p.Name.Trim <> "ConnCls") AndAlso (p.Name.Trim <> "CompanyDataContext") Then
                            If (Not IsNothing(Record.GetType.GetProperty(p.Name.Trim))) Then p.SetValue(Record, p.GetValue(CM20500FieldBuffer, Nothing), Nothing)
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
    ''' Same copy as the parameterless overload, except Record is first pointed at the given row, so
    ''' the writes land on that row and Record still refers to the last row handled after a loop.
    ''' </summary>
    Private Function copyFromTableBufferToTableRecord(ByVal directTableRecord As CM20500) As Results
        Try
            If Action = Actions.None Then Throw New ApplicationException("The Action state is set to none")
            If Action = Actions.ReadRecord Then Throw New ApplicationException("That doesn't make sense, why would you be copying to the table record from the buffer if your action is set to read.")
            Record = directTableRecord

            Select Case Action
                Case Actions.UpdateRecord
                    For Each p As Reflection.PropertyInfo In Me.CM20500FieldBuffer.GetType.GetProperties
                        If (p.Name.Trim <> "ConnCls") AndAlso (p.Name.Trim <> "CompanyDataContext") Then
                            If Not ([Enum].GetNames(GetType(Keys)).Contains(p.Name.Trim)) AndAlso (Not IsNothing(Record.GetType.GetProperty(p.Name.Trim))) Then p.SetValue(Record, p.GetValue(CM20500FieldBuffer, Nothing), Nothing)
                        End If
                    Next
                Case Else
                    For Each p As Reflection.PropertyInfo In Me.CM20500FieldBuffer.GetType.GetProperties
                        If (p.Name.Trim <> "ConnCls") AndAlso (p.Name.Trim <> "CompanyDataContext") Then
                            If (Not IsNothing(Record.GetType.GetProperty(p.Name.Trim))) Then p.SetValue(Record, p.GetValue(CM20500FieldBuffer, Nothing), Nothing)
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
    ''' Accepts any object and copies its properties into the field buffer through cloneProperties;
    ''' ReadRecord passes the fetched entity.
    ''' </summary>
    Public Function copyToTableBuffer(ByVal windowBuffer As Object) As Results
        Try
            cloneProperties(windowBuffer, CM20500FieldBuffer)
            Return Results.Success
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function

#End Region
#Region " Special Function(s)  "

    ''' <summary>
    ''' Starts from the checkbook's last reconciled balance and adds credits and subtracts debits of
    ''' its not-yet-reconciled transactions dated on or before the cutoff, using the buffer's
    ''' CHEKBKID. Errors are rethrown to the caller.
    ''' </summary>
    Public Function calculateCutoffBalance(ByVal nCutOffDate As Date) As Decimal
        Try
            Using cn As TWO.Connection.Connection = CType(ConnCls.Clone(), TWO.Connection.Connection)
                Using dbCmpny As New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(dbCmpny)
                    Dim CkBkTrxTypesSubtract As New List(Of CMTrxType)
                    CkBkTrxTypesSubtract.Add(CMTrxType.Check)
                    CkBkTrxTypesSubtract.Add(CMTrxType.DecAdjustment)
                    CkBkTrxTypesSubtract.Add(CMTrxType.ReconOtherDecAdjustment)
                    CkBkTrxTypesSubtract.Add(CMTrxType.Withdrawal)
                    CkBkTrxTypesSubtract.Add(CMTrxType.ReconServiceAdjustment)
                    ' Transfer sits in both lists; its side is chosen by the paidtorcvdfrom text
                    ' below.
                    CkBkTrxTypesSubtract.Add(CMTrxType.Transfer)

                    Dim CkBkTrxTypesAdd As New List(Of CMTrxType)
                    CkBkTrxTypesAdd.Add(CMTrxType.Deposit)
                    CkBkTrxTypesAdd.Add(CMTrxType.IncAdjustment)
                    CkBkTrxTypesAdd.Add(CMTrxType.Reciept)
                    CkBkTrxTypesAdd.Add(CMTrxType.ReconInterestAdjustment)
                    CkBkTrxTypesAdd.Add(CMTrxType.ReconOtherIncAdjustment)
                    CkBkTrxTypesAdd.Add(CMTrxType.Transfer)

                    ' Opens its own separate connection and context to read the last reconciled
                    ' balance and date.
                    Dim LastReconLineInfo As CheckbookInfo = getGPLastBankRecInfo(CM20500FieldBuffer.CHEKBKID)
                    Dim CleansingLineCreditAmount As Decimal = 0
                    Dim CleansingLineDebitAmount As Decimal = 0

                    If dbCmpny.existsCheckbookTransactions(CM20500FieldBuffer.CHEKBKID.Trim()) Then
                        ' When the checkbook has no transactions at all dated on or before the
                        ' cutoff, the loop is skipped and the last reconciled balance is returned
                        ' unchanged.
                        If dbCmpny.getCheckBookTransactions(CM20500FieldBuffer.CHEKBKID.Trim()).Where(Function(t) t.TRXDATE <= nCutOffDate).Count > 0 Then
                            For Each T As CM20200 In (From trx In dbCmpny.getCheckBookTransactions(CM20500FieldBuffer.CHEKBKID.Trim(), ReconciledState.NotReconciled) Where trx.TRXDATE <= nCutOffDate)

                                ' A Transfer whose text starts with "Transfer From" passes this
                                ' credit test but fails the debit test further down, and one
                                ' starting with "Transfer To" does the reverse.
                                If CkBkTrxTypesAdd.Contains(CType(T.CMTrxType, CMTrxType)) And Not T.paidtorcvdfrom.StartsWith("Transfer To") Then
                                    CleansingLineCreditAmount += T.TRXAMNT

                                ElseIf CkBkTrxTypesAdd.Contains(CType(T.CMTrxType, CMTrxType)) = 7 And T.paidtorcvdfrom.StartsWith("Transfer To") Then
                                    CleansingLineCreditAmount += T.TRXAMNT

                                End If

                                ' A debit type such as Check or Withdrawal is subtracted here
                                ' unless its text starts with "Transfer From".
                                If CkBkTrxTypesSubtract.Contains(CType(T.CMTrxType, CMTrxType)) And Not T.paidtorcvdfrom.StartsWith("Transfer From") Then
                                    CleansingLineDebitAmount += T.TRXAMNT

                                ElseIf CkBkTrxTypesAdd.Contains(CType(T.CMTrxType, CMTrxType)) = 7 And T.paidtorcvdfrom.StartsWith("Transfer From") Then
                                    CleansingLineDebitAmount += T.TRXAMNT

                                End If

                            Next
                        End If
                    End If

                    ' Example: last reconciled balance 1000, an open deposit of 200 and an open
                    ' check of 50 give 1000 - 50 + 200 = 1150.
                    Return LastReconLineInfo.LastReconBalance - CleansingLineDebitAmount + CleansingLineCreditAmount
                End Using
            End Using

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Carries the last reconciled balance and date of one checkbook out of getGPLastBankRecInfo.
    ''' </summary>
    Friend Class CheckbookInfo
        Public Property LastReconBalance As Decimal
        Public Property LastReconDate As Date
    End Class

    ''' <summary>
    ''' Returns the stored last reconciled balance and date of the checkbook, or balance 0 and date
    ''' 1/1/1900 when the id is not found. The id is used as passed, without trimming, and errors
    ''' are rethrown.
    ''' </summary>
    Public Function getGPLastBankRecInfo(ByVal nCheckbookID As String) As CheckbookInfo
        Try
            Dim cm As New CheckbookInfo
            Using cn As TWO.Connection.Connection = CType(ConnCls.Clone(), TWO.Connection.Connection)
                Using dbCmpny As New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                    cn.dbConnect(dbCmpny)
                    If dbCmpny.existsCheckbookIDs(nCheckbookID) Then
                        ' Guarded by the existence check, so SingleOrDefault yields a row; more
                        ' than one row for the id would throw.
                        With (From c In dbCmpny.getCheckbookIDs(nCheckbookID) Select New With {c.Last_Reconciled_Date, c.Last_Reconciled_Balance}).SingleOrDefault
                            cm.LastReconBalance = .Last_Reconciled_Balance
                            cm.LastReconDate = .Last_Reconciled_Date
                        End With
                    Else
                        cm.LastReconDate = #1/1/1900#
                        cm.LastReconBalance = 0D
                    End If
                    dbCmpny.Connection.Close()

                End Using
            End Using
            Return cm
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#End Region
#End Region
#Region " Class Methods  "
    ''' <summary>
    ''' Gives the field buffer its table defaults; Action stays None until a caller sets it.
    ''' </summary>
    Public Sub New()
        Call loadTblDefaults(CM20500FieldBuffer)
    End Sub

#Region " IDisposable Support "
    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only drops references; nothing needs closing here because each operation closes its own
        ' connections.
        If Not Me.disposedValue Then
            If disposing Then
                CM20500FieldBuffer = Nothing
                Record = Nothing
                ConnCls = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose

        ' No finalizer is declared in this class, so suppressing finalization matters only to a
        ' derived type that adds one.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region


#End Region
#End Region

End Class
