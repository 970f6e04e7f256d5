' Moves tolerance field rows between a caller-facing buffer and the TWO_Tolerance_Fields table. A
' caller sets Action to the matching Actions value, fills ToleranceFieldBuffer, and then calls
' ReadRecord, InsertRecord, UpdateRecord or DeleteRecord; a mismatched Action fails the call.
' Reads copy the found row into the buffer through copyToTableBuffer. Writes copy the buffer into
' Record, or into each matched row, through reflection and then submit. Each operation opens its
' own data context on a clone of ConnCls and reports through Results, with the text of any failure
' left in ErrorMessage.
Imports System.Reflection
Friend Class ToleranceFieldsTableHandler
    Implements IDisposable
    ''' <summary>
    ''' Working copy shared with callers: New gives it its starting values, the ReadRecord overloads
    ''' overwrite it, and every write reads its values.
    ''' </summary>
    Private _tolerancefieldbuffer As New TWO_Tolerance_Field
    Private _action As Actions
    Private _errmessage As String
    ''' <summary>
    ''' Entity handed to the data context on insert; the write paths fill it from the buffer, and
    ''' the row overload of the copy points it at a row fetched by the current context.
    ''' </summary>
    Private _record As New TWO_Tolerance_Field
    ''' <summary>
    ''' Each operation clones this connection and builds its data context from the clone's secured
    ''' connection string.
    ''' </summary>
    Private _connection As New TWO.Connection.Connection
    Public Property ConnCls() As TWO.Connection.Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As TWO.Connection.Connection)
            _connection = value
        End Set
    End Property
    Private Property Record() As TWO_Tolerance_Field
        Get
            Return _record
        End Get
        Set(ByVal value As TWO_Tolerance_Field)
            _record = value
        End Set
    End Property
    Public Property ErrorMessage() As String
        Get
            Return _errmessage
        End Get
        Set(ByVal value As String)
            _errmessage = value
        End Set
    End Property
    ''' <summary>
    ''' Identity columns. Their names are compared as strings against buffer property names, and
    ''' update and row-level delete copies leave these properties untouched, so renaming a member
    ''' changes which columns stay fixed.
    ''' </summary>
    Public Enum Keys
        Import_ID
        TRXTYPESTRING
        RCRDTYPE
        SEQNUMBR
        DEX_ROW_ID
    End Enum
    Public Property Action() As Actions
        Get
            Return _action
        End Get
        Set(ByVal value As Actions)
            _action = value
        End Set
    End Property
    Public Property ToleranceFieldBuffer() As TWO_Tolerance_Field
        Get
            Return _tolerancefieldbuffer
        End Get
        Set(ByVal value As TWO_Tolerance_Field)
            _tolerancefieldbuffer = value
        End Set
    End Property
    ''' <summary>
    ''' Set before each public operation: each of ReadRecord, InsertRecord, UpdateRecord and
    ''' DeleteRecord first checks for its own value, and both copy helpers reject None and
    ''' ReadRecord.
    ''' </summary>
    Public Enum Actions
        None
        InsertRecord
        UpdateRecord
        DeleteRecord
        ReadRecord
    End Enum

    ''' <summary>
    ''' The ReadRecord overloads return Missing when no row matches; every path that returns
    ''' ErrorOccured sets ErrorMessage first.
    ''' </summary>
    Public Enum Results
        Success
        ErrorOccured
        Missing
        EndOfFile
    End Enum

    Public Function ReadRecord() As Results
        Try
            ' The ApplicationException lands in the general handler, so a wrong Action shows a
            ' message box and returns ErrorOccured instead of propagating.
            If Action <> Actions.ReadRecord Then Throw New ApplicationException("The Action State and ReadRecord conflict in nature.")

            Using metaDB As TWO.Connection.Connection = ConnCls.Clone
                Using _CompanyDataContext = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(metaDB.SecuredConnectionString))
                    metaDB.dbConnect(_CompanyDataContext)

                    ' Lookup keys come from the buffer, so Import_ID, TRXTYPESTRING, RCRDTYPE and
                    ' SEQNUMBR must be set before the call; the two string keys are trimmed before
                    ' they are passed.
                    If _CompanyDataContext.existsToleranceMasterField(ToleranceFieldBuffer.Import_ID.Trim, ToleranceFieldBuffer.TRXTYPESTRING.Trim, ToleranceFieldBuffer.RCRDTYPE, ToleranceFieldBuffer.SEQNUMBR) Then
                        Record = _CompanyDataContext.getToleranceSetupRecordField(ToleranceFieldBuffer.Import_ID.Trim, ToleranceFieldBuffer.TRXTYPESTRING.Trim, ToleranceFieldBuffer.RCRDTYPE, ToleranceFieldBuffer.SEQNUMBR)
                        ' On success the fetched row's values overwrite the buffer; a failed copy
                        ' has already shown its own message box, so myException sends only its
                        ' text to the quiet handler below.
                        If copyToTableBuffer(Record) = Results.ErrorOccured Then Throw New myException(ErrorMessage)
                    Else
                        ' On a miss the buffer is left unchanged and Missing is returned after the
                        ' connection is closed.
                        _CompanyDataContext.Connection.Close()
                        Return Results.Missing
                    End If

                    _CompanyDataContext.Connection.Close()
                End Using
            End Using
            Return Results.Success
        Catch myExcept As myException
            ErrorMessage = myExcept.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Finds a row by bank field number and GP field name instead of SEQNUMBR, taking the keys as
    ''' arguments rather than from the buffer.
    ''' </summary>
    Public Function ReadRecord(ByVal nImportID As String, ByVal nTrxType As String, ByVal nRecordType As BankToleranceRecordTypes, ByVal nBankFieldNumber As Integer, ByVal nGPFieldName As String) As Results
        Try
            If Action <> Actions.ReadRecord Then Throw New ApplicationException("The Action State and ReadRecord conflict in nature.")
            Using metaDB As TWO.Connection.Connection = ConnCls.Clone
                Using _CompanyDataContext = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(metaDB.SecuredConnectionString))
                    metaDB.dbConnect(_CompanyDataContext)

                    If _CompanyDataContext.existsToleranceMasterField(nImportID.Trim, nTrxType.Trim, nRecordType, nBankFieldNumber, nGPFieldName) Then
                        ' The keys are written into the buffer only when a row exists, and the
                        ' fetch then reuses them; on a miss the buffer keeps its earlier keys.
                        ' Import_ID is stored as given, while the fetch trims it.
                        ToleranceFieldBuffer.TRXTYPESTRING = nTrxType.Trim
                        ToleranceFieldBuffer.RCRDTYPE = nRecordType
                        ToleranceFieldBuffer.Import_ID = nImportID
                        ToleranceFieldBuffer.Bank_Bank_Field_Number = nBankFieldNumber
                        ToleranceFieldBuffer.Bank_GP_Field_Name = nGPFieldName
                        Record = _CompanyDataContext.getToleranceSetupRecordField(ToleranceFieldBuffer.Import_ID.Trim, ToleranceFieldBuffer.TRXTYPESTRING.Trim, ToleranceFieldBuffer.RCRDTYPE, ToleranceFieldBuffer.Bank_Bank_Field_Number, ToleranceFieldBuffer.Bank_GP_Field_Name)
                        If copyToTableBuffer(Record) = Results.ErrorOccured Then Throw New myException(ErrorMessage)
                    Else
                        _CompanyDataContext.Connection.Close()
                        Return Results.Missing
                    End If

                    _CompanyDataContext.Connection.Close()
                End Using
            End Using
            Return Results.Success
        Catch myExcept As myException
            ErrorMessage = myExcept.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Carries an ErrorMessage that is already set and already shown, so the public operations can
    ''' return ErrorOccured without a second message box.
    ''' </summary>
    Private Class myException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
    Public Function DeleteRecord() As Results
        Try
            If Action <> Actions.DeleteRecord Then Throw New ApplicationException("The Action State and UpdateRecord conflict in nature.")
            ' Results converts to Boolean here: Success (0) is False, so only a non-zero result
            ' such as ErrorOccured (1) raises myException.
            If copyFromTableBufferToTableRecord() Then Throw New myException(ErrorMessage)
            Using metaDB As TWO.Connection.Connection = ConnCls.Clone
                Using _CompanyDataContext = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(metaDB.SecuredConnectionString))
                    metaDB.dbConnect(_CompanyDataContext)
                    ' Candidate rows share Import_ID, TRXTYPESTRING and RCRDTYPE with the buffer
                    ' and are narrowed by SEQNUMBR; zero matches still return Success.
                    For Each row In From ele In _CompanyDataContext.getToleranceSetupRecordFields(ToleranceFieldBuffer.Import_ID.Trim, ToleranceFieldBuffer.TRXTYPESTRING.Trim, ToleranceFieldBuffer.RCRDTYPE) Where ele.SEQNUMBR = ToleranceFieldBuffer.SEQNUMBR Select ele
                        Action = Actions.DeleteRecord
                        ' The row overload points Record at this row and copies the buffer's
                        ' non-key values into it before removal.
                        copyFromTableBufferToTableRecord(row)
                        _CompanyDataContext.TWO_Tolerance_Fields.DeleteOnSubmit(row)
                        ' Submitting inside the loop commits each delete separately, so a failure
                        ' partway leaves the earlier rows already removed.
                        _CompanyDataContext.SubmitChanges()
                    Next
                    _CompanyDataContext.Connection.Close()
                End Using
            End Using
            Return Results.Success
        Catch myExcept As myException
            ErrorMessage = myExcept.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    Public Function UpdateRecord() As Results
        Try
            If Action <> Actions.UpdateRecord Then Throw New ApplicationException("The Action State and UpdateRecord conflict in nature.")
            If copyFromTableBufferToTableRecord() Then Throw New myException(ErrorMessage)
            Using metaDB As TWO.Connection.Connection = ConnCls.Clone
                Using _CompanyDataContext = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(metaDB.SecuredConnectionString))
                    metaDB.dbConnect(_CompanyDataContext)
                    ' Matches rows the same way as DeleteRecord. For example, a buffer with
                    ' SEQNUMBR 3 updates only rows with SEQNUMBR 3, and each one takes every
                    ' non-key buffer value and is submitted on its own.
                    For Each row In From ele In _CompanyDataContext.getToleranceSetupRecordFields(ToleranceFieldBuffer.Import_ID.Trim, ToleranceFieldBuffer.TRXTYPESTRING.Trim, ToleranceFieldBuffer.RCRDTYPE) Where ele.SEQNUMBR = ToleranceFieldBuffer.SEQNUMBR Select ele
                        Action = Actions.UpdateRecord
                        copyFromTableBufferToTableRecord(row)
                        _CompanyDataContext.SubmitChanges()
                    Next
                    _CompanyDataContext.Connection.Close()
                End Using
            End Using
            Return Results.Success
        Catch myExcept As myException
            ErrorMessage = myExcept.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    Public Function InsertRecord() As Results
        Try
            If Action <> Actions.InsertRecord Then Throw New ApplicationException("The Action State and InsertRecord conflict in nature.")
            If copyFromTableBufferToTableRecord() Then Throw New myException(ErrorMessage)
            Using metaDB As TWO.Connection.Connection = ConnCls.Clone
                Using _CompanyDataContext = New CompanyDataDataContext(EvtaNex.Authentication.Security.ConvertToUnsecureString(metaDB.SecuredConnectionString))
                    metaDB.dbConnect(_CompanyDataContext)
                    ' A zero sequence number becomes &H4000 before the insert: a buffer with
                    ' SEQNUMBR 0 is stored as 16384, and any other value is kept.
                    If Record.SEQNUMBR = 0 Then Record.SEQNUMBR = &H4000
                    ' The copy above filled Record from every buffer property, keys included,
                    ' because InsertRecord takes the copy's Case Else branch.
                    _CompanyDataContext.TWO_Tolerance_Fields.InsertOnSubmit(Record)
                    _CompanyDataContext.SubmitChanges()
                    _CompanyDataContext.Connection.Close()
                End Using
            End Using
            Return Results.Success
        Catch myExcept As myException
            ErrorMessage = myExcept.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Copies buffer properties into Record by name through reflection, skipping ConnCls,
    ''' CompanyDataContext and any name that Record's type lacks.
    ''' </summary>
    Private Function copyFromTableBufferToTableRecord() As Results
        Try
            If Action = Actions.None Then Throw New ApplicationException("The Action state is set to none")
            If Action = Actions.ReadRecord Then Throw New ApplicationException("That doesn't make sense, why would you be copying to the table record from the buffer if your action is set to read.")
            Select Case Action
                Case Actions.UpdateRecord
                    For Each _key In ToleranceFieldBuffer.GetType.GetProperties
                        If _key.Name.Trim = "ConnCls" Then Continue For
                        If _key.Name.Trim = "CompanyDataContext" Then Continue For
                        ' Update keeps Record's identity. For example, with SEQNUMBR 7 in the
                        ' buffer and 5 in Record, Record stays at 5 while its other columns take
                        ' the buffer's values.
                        If [Enum].GetNames(GetType(Keys)).Contains(_key.Name.Trim) Then Continue For
                        If IsNothing(Record.GetType.GetProperty(_key.Name.Trim)) Then Continue For
                        ' Values are assigned as they are, with no conversion; both objects are
                        ' TWO_Tolerance_Field, so the property types match.
                        _key.SetValue(Record, _key.GetValue(ToleranceFieldBuffer, Nothing), Nothing)
                    Next
                Case Else
                    For Each _key In ToleranceFieldBuffer.GetType.GetProperties
                        If _key.Name.Trim = "ConnCls" Then Continue For
                        If _key.Name.Trim = "CompanyDataContext" Then Continue For
                        If IsNothing(Record.GetType.GetProperty(_key.Name.Trim)) Then Continue For
                        _key.SetValue(Record, _key.GetValue(ToleranceFieldBuffer, Nothing), Nothing)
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
    ''' Same copy, but Record is first replaced by the given row, usually one tracked by the current
    ''' data context. Here Delete also skips the Keys names.
    ''' </summary>
    Private Function copyFromTableBufferToTableRecord(ByVal directTableRecord As TWO_Tolerance_Field) As Results
        Try
            If Action = Actions.None Then Throw New ApplicationException("The Action state is set to none")
            If Action = Actions.ReadRecord Then Throw New ApplicationException("That doesn't make sense, why would you be copying to the table record from the buffer if your action is set to read.")
            ' Rebinding Record means later copies through Record, including InsertRecord's, write
            ' into this row until another call replaces it.
            Record = directTableRecord
            Select Case Action
                Case Actions.UpdateRecord, Actions.DeleteRecord
                    For Each _key In ToleranceFieldBuffer.GetType.GetProperties
                        If _key.Name.Trim = "ConnCls" Then Continue For
                        If _key.Name.Trim = "CompanyDataContext" Then Continue For
                        If [Enum].GetNames(GetType(Keys)).Contains(_key.Name.Trim) Then Continue For
                        If IsNothing(Record.GetType.GetProperty(_key.Name.Trim)) Then Continue For
                        _key.SetValue(Record, _key.GetValue(ToleranceFieldBuffer, Nothing), Nothing)
                    Next
                Case Else
                    For Each _key In ToleranceFieldBuffer.GetType.GetProperties
                        If _key.Name.Trim = "ConnCls" Then Continue For
                        If _key.Name.Trim = "CompanyDataContext" Then Continue For
                        If IsNothing(Record.GetType.GetProperty(_key.Name.Trim)) Then Continue For
                        _key.SetValue(Record, _key.GetValue(ToleranceFieldBuffer, Nothing), Nothing)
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
    ''' Accepts any object and hands it to Utilities.cloneProperties with the buffer as the target;
    ''' the ReadRecord overloads pass the fetched table row.
    ''' </summary>
    Public Function copyToTableBuffer(ByVal windowBuffer As Object) As Results
        Try
            Utilities.cloneProperties(windowBuffer, ToleranceFieldBuffer)
            Return Results.Success
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Gives the buffer its first values through Utilities.loadTblDefaults before any operation
    ''' runs.
    ''' </summary>
    Public Sub New()
        Utilities.loadTblDefaults(ToleranceFieldBuffer)
    End Sub
    'IDisposable
    Private disposedValue As Boolean

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Clears the buffer, record and connection references only once. After this, operations
        ' hit the cleared references inside their Try blocks and return ErrorOccured.
        If Not Me.disposedValue Then
            If disposing Then
                ToleranceFieldBuffer = Nothing
                Record = Nothing
                ConnCls = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
End Class
