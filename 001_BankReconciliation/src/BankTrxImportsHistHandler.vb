' Reads, inserts, updates and deletes rows of the bank transaction imports history table through a
' LINQ data context, staging column values in a field buffer. Callers set Action to the matching
' Actions value before each operation, and every operation checks it first. Reads copy the fetched
' row into the field buffer through copyToTableBuffer. Writes copy the field buffer onto Record,
' or onto each fetched row, by reflection in copyFromTableBufferToTableRecord before submitting.
' Failures come back as Results plus ErrorMessage, with unexpected exceptions also shown in a
' message box; DeleteAllRecords rethrows instead.
Imports System.Xml
Imports System.Xml.XPath
Imports System.Windows.Forms
Imports EvtaNex
Imports System.Data.SqlClient

Friend Class BankTrxImportsHistHandler
    Implements IDisposable

#Region " Private Class Members "
    ''' <summary>
    ''' Staging copy of one row that callers fill before a write and read after a read; the
    ''' constructor preloads it with table defaults.
    ''' </summary>
    Private _banktrxImportsfieldbuffer As New TWO_BankTrxImports_HIST

    ''' <summary>
    ''' Gate for every operation: each public method refuses to run unless this matches it, and the
    ''' copy helpers branch on it to decide whether key columns are copied.
    ''' </summary>
    Private _action As BankTrxImportsHistHandler.Actions
    ''' <summary>
    ''' Holds the message of the last failure only; a later successful call does not clear it.
    ''' </summary>
    Private _errmessage As String

    ''' <summary>
    ''' Target of the reflection copy; InsertRecord inserts this object, ReadRecord replaces it with
    ''' the fetched row, and the overloaded copy helper repoints it at each tracked row.
    ''' </summary>
    Private _record As New TWO_BankTrxImports_HIST 'table record when working with Linq and ADO objects
    ''' <summary>
    ''' Connection settings shared by all operations; each operation works on a clone, so disposing
    ''' that clone at the end of a Using block leaves this instance usable.
    ''' </summary>
    Private _connection As New TWO.Connection.Connection
#End Region
#Region "Class Types"
    ''' <summary>
    ''' Marks errors whose message is already in ErrorMessage and already shown by a helper, so the
    ''' catch blocks record the message without showing a second message box.
    ''' </summary>
    Private Class myException : Inherits Exception
        Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>
    ''' Property names excluded from the copy when Action is UpdateRecord, so an update never
    ''' overwrites the identifying columns of rows already fetched; matched by exact name text
    ''' against the buffer's property names.
    ''' </summary>
    Enum Keys
        CHEKBKID
        Import_ID
        SEQNUMBR
        DEX_ROW_ID
    End Enum

    Enum Actions
        None
        InsertRecord
        UpdateRecord
        DeleteRecord
        ReadRecord
    End Enum

    ''' <summary>
    ''' ReadRecord returns Missing when no row matches, as distinct from ErrorOccured.
    ''' </summary>
    Enum Results
        Success
        ErrorOccured
        Missing
        EndOfFile
    End Enum
#End Region

#Region " Public Class Properties "
    Property ConnCls As TWO.Connection.Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As TWO.Connection.Connection)
            _connection = value
        End Set
    End Property
    Private Property Record As TWO_BankTrxImports_HIST
        Get
            Return _record
        End Get
        Set(ByVal value As TWO_BankTrxImports_HIST)
            _record = value
        End Set
    End Property

    Property ErrorMessage() As String
        Get
            Return _errmessage
        End Get
        Set(ByVal Value As String)
            _errmessage = Value
        End Set
    End Property

    Property Action() As Actions
        Get
            Return _action
        End Get
        Set(ByVal Value As Actions)
            _action = Value
        End Set
    End Property

    Property BankTrxImportsHistFieldBuffer() As TWO_BankTrxImports_HIST
        Get
            Return _banktrxImportsfieldbuffer
        End Get
        Set(ByVal value As TWO_BankTrxImports_HIST)
            _banktrxImportsfieldbuffer = value
        End Set
    End Property
#End Region

#Region " Extent of Public Sub New()"
    ''' <summary>
    ''' Because InsertRecord copies every buffer property onto Record, fields the caller never sets
    ''' are inserted with the defaults loaded here.
    ''' </summary>
    Sub New()
        'This code will initialize the FieldBuffer with initial values specified by the programmer in the table
        'rule and code utility.
        Call Utilities.loadTblDefaults(Me.BankTrxImportsHistFieldBuffer)
    End Sub
#End Region

#Region "Public Class Methods applied to the current table's record"
    ''' <summary>
    ''' Looks up the row by the buffer's trimmed CHEKBKID and its SEQNUMBR; on a hit the whole
    ''' buffer is overwritten from the row, on a miss the buffer is left as it was and Missing is
    ''' returned. For example, a buffer CHEKBKID of "FIRST   " is searched as "FIRST".
    ''' </summary>
    Public Function ReadRecord() As Results
        Try
            If Action <> Actions.ReadRecord Then
                Throw New System.ApplicationException("The Action State and ReadRecord conflict in nature.")
            End If

            ' The clone is disposed at the end of the Using block, while ConnCls itself stays
            ' intact for later calls.
            Using _cn As Connection = ConnCls.Clone
                ' The secured connection string is turned into plain text only to construct the
                ' data context.
                Using _db As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(_cn.SecuredConnectionString))
                    Call _cn.dbConnect(_db)
                    ' The existence check comes first so an absent row yields Missing rather than
                    ' an error from copying an empty result.
                    If _db.existsBankTrxImportsHist(BankTrxImportsHistFieldBuffer.CHEKBKID.Trim,BankTrxImportsHistFieldBuffer.SEQNUMBR) Then
                        Record = _db.getBankTrxImportsHist(BankTrxImportsHistFieldBuffer.CHEKBKID.Trim,BankTrxImportsHistFieldBuffer.SEQNUMBR).FirstOrDefault
                        'copy the record from the table buffer to the field buffer.
                        If copyToTableBuffer(Record) = Results.ErrorOccured Then
                            ' copyToTableBuffer has already shown the error and set ErrorMessage,
                            ' so it is rethrown as myException to skip a second message box.
                            Throw New myException(Me.ErrorMessage)
                        End If
                    Else
                        ' The connection is closed explicitly before the early return; the Using
                        ' blocks still dispose the context and the clone afterwards.
                        _db.Connection.Close()
                        Return BankTrxImportsHistHandler.Results.Missing
                    End If
                    _db.Connection.Close()
                    Return BankTrxImportsHistHandler.Results.Success
                End Using
            End Using
        Catch myEx As myException
            Me.ErrorMessage = myEx.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        Catch ex As Exception
            'This exception is to handle other that known
            Windows.Forms.MessageBox.Show(ex.Message & vbCr & ex.StackTrace, _
                                          "Error message", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
            Me.ErrorMessage = ex.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        End Try
    End Function

    ''' <summary>
    ''' Same as the parameterless read but keyed by import ID and sequence number; the buffer keys
    ''' are set only when the row exists, so after Missing the buffer is unchanged.
    ''' </summary>
    Public Function ReadRecord(ByVal nImportID As String, ByVal nSequenceNumber As Integer) As Results
        Try
            If Action <> Actions.ReadRecord Then
                Throw New System.ApplicationException("The Action State and ReadRecord conflict in nature.")
            End If

            Using _cn As Connection = ConnCls.Clone
                Using _db As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(_cn.SecuredConnectionString))
                    Call _cn.dbConnect(_db)
                    If _db.existsBankTrxImportsHistByImportID(nImportID.Trim,nSequenceNumber) Then
                        ' Stored in the buffer because the fetch on the next lines reads the key
                        ' back from the buffer, trimmed again.
                        Me.BankTrxImportsHistFieldBuffer.Import_ID = nImportID.Trim
                        Me.BankTrxImportsHistFieldBuffer.SEQNUMBR = nSequenceNumber
                        Record = _db.getBankTrxImportHistByImportID(BankTrxImportsHistFieldBuffer.Import_ID.Trim,BankTrxImportsHistFieldBuffer.SEQNUMBR).FirstOrDefault
                        'copy the record from the table buffer to the field buffer.
                        If copyToTableBuffer(Record) = Results.ErrorOccured Then
                            Throw New myException(Me.ErrorMessage)
                        End If
                    Else
                        _db.Connection.Close()
                        Return BankTrxImportsHistHandler.Results.Missing
                    End If
                    _db.Connection.Close()
                    Return BankTrxImportsHistHandler.Results.Success
                End Using
            End Using
        Catch myEx As myException
            Me.ErrorMessage = myEx.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        Catch ex As Exception
            'This exception is to handle other that known
            Windows.Forms.MessageBox.Show(ex.Message & vbCr & ex.StackTrace, _
                                          "Error message", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
            Me.ErrorMessage = ex.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        End Try
    End Function

    ''' <summary>
    ''' Deletes every row matching the buffer's CHEKBKID and SEQNUMBR in one submit; it returns
    ''' Success even when no row matched.
    ''' </summary>
    Function DeleteRecord() As Results
        Try
            If Action <> Actions.DeleteRecord Then
                Throw New System.ApplicationException("The Action State and UpdateRecord conflict in nature.")
            End If

            ' This first copy targets the held Record and serves to reject a wrong Action before
            ' any database work.
            If copyFromTableBufferToTableRecord() <> BankTrxImportsHistHandler.Results.Success Then
                Throw New myException(Me.ErrorMessage)
            End If

            Using _cn As Connection = ConnCls.Clone
                Using _db As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(_cn.SecuredConnectionString))
                    Call _cn.dbConnect(_db)
                    For Each ele In _db.getBankTrxImportsHist(BankTrxImportsHistFieldBuffer.CHEKBKID.Trim,BankTrxImportsHistFieldBuffer.SEQNUMBR)
                        ' With Action set to DeleteRecord the copy takes the Case Else branch, so
                        ' all buffer values, keys included, are written onto the row before it is
                        ' marked for deletion; the result is not checked.
                        copyFromTableBufferToTableRecord(ele)
                        _db.TWO_BankTrxImports_HISTs.DeleteOnSubmit(ele)
                    Next
                    ' A single SubmitChanges sends all queued deletions together.
                    _db.SubmitChanges()
                    _db.Connection.Close()
                End Using
            End Using
            Return BankTrxImportsHistHandler.Results.Success
        Catch myEx As myException
            Me.ErrorMessage = myEx.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        Catch ex As Exception
            'This exception is to handle other that known
            Windows.Forms.MessageBox.Show(ex.Message & vbCr & ex.StackTrace, _
                                          "Error message", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
            Me.ErrorMessage = ex.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        End Try

    End Function

    ''' <summary>
    ''' Deletes all rows for one checkbook, whatever their sequence number. The buffer's CHEKBKID is
    ''' overwritten before the Action check, so it changes even when the call is rejected.
    ''' </summary>
    Function DeleteRecord(ByVal nCheckBookID As String) As Results
        Try
            BankTrxImportsHistFieldBuffer.CHEKBKID = nCheckBookID.Trim
            If Action <> Actions.DeleteRecord Then
                Throw New System.ApplicationException("The Action State and DeleteRecord conflict in nature.")
            End If

            If copyFromTableBufferToTableRecord() <> BankTrxImportsHistHandler.Results.Success Then
                Throw New myException(Me.ErrorMessage)
            End If

            Using _cn As Connection = ConnCls.Clone
                Using _db As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(_cn.SecuredConnectionString))
                    Call _cn.dbConnect(_db)
                    ' When no row exists, nothing is queued and SubmitChanges has nothing to send,
                    ' so the method still returns Success.
                    If _db.existsBankTrxImportsHist(nCheckBookID.Trim) Then
                        For Each ele In _db.getBankTrxImportsHist(BankTrxImportsHistFieldBuffer.CHEKBKID.Trim)
                            copyFromTableBufferToTableRecord(ele)
                            _db.TWO_BankTrxImports_HISTs.DeleteOnSubmit(ele)
                        Next
                    End If
                    _db.SubmitChanges()
                    _db.Connection.Close()
                End Using
            End Using
            Return BankTrxImportsHistHandler.Results.Success
        Catch myEx As myException
            Me.ErrorMessage = myEx.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        Catch ex As Exception
            'This exception is to handle other that known
            Windows.Forms.MessageBox.Show(ex.Message & vbCr & ex.StackTrace, _
                                          "Error message", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
            Me.ErrorMessage = ex.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        End Try

    End Function

    ''' <summary>
    ''' Empties the whole table with one DELETE statement that has no WHERE clause, over a plain
    ''' SqlConnection rather than the data context; every exception, including an Action mismatch,
    ''' propagates to the caller instead of becoming a Results value.
    ''' </summary>
    Function DeleteAllRecords() As Results
        Try
            If Action <> Actions.DeleteRecord Then
                Throw New System.ApplicationException("The Action State and DeleteRecords conflict in nature.")
            End If

            Using _cn As Connection = ConnCls.Clone
                Using cmdDB As New SqlConnection
                    cmdDB.ConnectionString = _cn.ConnStr
                    With cmdDB
                        .Open()
                        ' Switches the opened connection to the clone's database before the
                        ' statement runs.
                        .ChangeDatabase(_cn.Database)

                        'Start by deleting all records from the children tables of the bank.
                        Dim XCmd As New SqlCommand
                        ' The database name is wrapped in brackets with any "]" doubled, so a name
                        ' such as A]B becomes [A]]B] and stays one identifier.
                        Dim strSql As String = "Delete [" & ConnCls.Database.Replace("]", "]]") & "].dbo.[" & TableTechnicleNames.TWO_BankTrxImports_HIST.ToString & "]"
                        With XCmd
                            .CommandText = strSql
                            .Connection = cmdDB
                            ' ExecuteScalar is used only to run the statement; its return value is
                            ' discarded.
                            .ExecuteScalar()
                        End With

                        .Close()

                    End With
                End Using
            End Using
            Return BankTrxImportsHistHandler.Results.Success
        Catch ex As Exception
            'This exception is to handle other that known
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Copies every non-key buffer property onto each row matching the buffer's CHEKBKID and
    ''' SEQNUMBR, then saves; rows are located by those keys, which the copy leaves untouched.
    ''' </summary>
    Function UpdateRecord() As Results
        Try
            If Action <> Actions.UpdateRecord Then
                Throw New System.ApplicationException("The Action State and UpdateRecord conflict in nature.")
            End If

            ' This copy writes onto the held Record, not onto database rows; it fails early if
            ' Action is wrong.
            If copyFromTableBufferToTableRecord() <> BankTrxImportsHistHandler.Results.Success Then
                Throw New myException(Me.ErrorMessage)
            End If

            Using _cn As Connection = ConnCls.Clone
                Using _db As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(_cn.SecuredConnectionString))
                    Call _cn.dbConnect(_db)
                    For Each ele In _db.getBankTrxImportsHist(BankTrxImportsHistFieldBuffer.CHEKBKID.Trim,BankTrxImportsHistFieldBuffer.SEQNUMBR)
                        ' Reassigned on each pass so that the helper takes its UpdateRecord branch
                        ' and skips the names listed in Keys.
                        Action = Actions.UpdateRecord
                        copyFromTableBufferToTableRecord(ele)
                        ' Changes are submitted inside the loop, so each row is committed on its
                        ' own and a failure on a later row leaves earlier rows already saved.
                        _db.SubmitChanges()
                    Next
                    _db.Connection.Close()
                End Using
            End Using
            Return BankTrxImportsHistHandler.Results.Success
        Catch myEx As myException
            Me.ErrorMessage = myEx.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        Catch ex As Exception
            'This exception is to handle other that known
            Windows.Forms.MessageBox.Show(ex.Message & vbCr & ex.StackTrace, _
                                          "Error message", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
            Me.ErrorMessage = ex.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        End Try
    End Function

    ''' <summary>
    ''' Copies every buffer property, keys included, onto Record and inserts that object as a new
    ''' row.
    ''' </summary>
    Function InsertRecord() As Results
        Try
            If Action <> Actions.InsertRecord Then
                Throw New System.ApplicationException("The Action State and InsertRecord conflict in nature.")
            End If

            If copyFromTableBufferToTableRecord() <> BankTrxImportsHistHandler.Results.Success Then
                Throw New myException(Me.ErrorMessage)
            End If

            Using _cn As Connection = ConnCls.Clone
                Using _db As New CompanyDataDataContext(Authentication.Security.ConvertToUnsecureString(_cn.SecuredConnectionString))
                    Call _cn.dbConnect(_db)

                    ' Record itself is handed to the context, so values in the table row are
                    ' exactly those copied from the buffer above.
                    _db.TWO_BankTrxImports_HISTs.InsertOnSubmit(Record)
                    _db.SubmitChanges()
                    _db.Connection.Close()

                End Using
            End Using
            Return BankTrxImportsHistHandler.Results.Success
        Catch myEx As myException
            Me.ErrorMessage = myEx.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        Catch ex As Exception
            'This exception is to handle other that known
            Windows.Forms.MessageBox.Show(ex.Message & vbCr & ex.StackTrace, _
                                          "Error message", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
            Me.ErrorMessage = ex.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        End Try
    End Function

    ''' <summary>
    ''' Used to copy data from the buffer to the record table in anticipation of passing the data to the table object
    ''' for INSERT or UPDATE
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function copyFromTableBufferToTableRecord() As Results
        ' Copies the buffer onto Record by matching property names through reflection; names
        ' missing on Record, plus ConnCls and CompanyDataContext, are skipped. Under UpdateRecord
        ' the names in Keys are also skipped, so CHEKBKID, Import_ID, SEQNUMBR and DEX_ROW_ID on
        ' Record keep their values; under InsertRecord or DeleteRecord they are copied too.
        Try
            ' None and ReadRecord are rejected; the exception is caught below, shown in a message
            ' box and turned into ErrorOccured.
            If Action = Actions.None Then
                Throw New System.ApplicationException("The Action state is set to none")
            End If
            If Action = Actions.ReadRecord Then
                Throw New System.ApplicationException("That doesn't make sense, why would you be copying to " _
                                                    & "the table record from the buffer if your action is set to read.")
            End If
            Select Case Action
                Case Actions.UpdateRecord
                    'Now loop through each public property within the field buffer with the view of copying the data to the table record
                    Dim fields() As System.Reflection.PropertyInfo = BankTrxImportsHistFieldBuffer.GetType.GetProperties
                    For Each field In fields
                        ' A property is copied only if its name is not excluded and Record has a
                        ' property of that name.
                        If field.Name.Trim <> "ConnCls" AndAlso _
                            field.Name.Trim <> "CompanyDataContext" AndAlso _
                            Not [Enum].GetNames(GetType(Keys)).Contains(field.Name.Trim) AndAlso _
                            Not IsNothing(Record.GetType.GetProperty(field.Name.Trim)) Then

                            ' The buffer's PropertyInfo is applied to Record directly, which works
                            ' because both objects are of the same type.
                            field.SetValue(Record, field.GetValue(BankTrxImportsHistFieldBuffer, Nothing), Nothing)

                        End If
                    Next
                ' Covers InsertRecord and DeleteRecord, where key columns are copied along with
                ' everything else.
                Case Else
                    'Now loop through each public property within the field buffer with the view of copying the data to the table record
                    Dim fields() As System.Reflection.PropertyInfo = BankTrxImportsHistFieldBuffer.GetType.GetProperties
                    For Each field In fields
                        If field.Name.Trim <> "ConnCls" AndAlso _
                                field.Name.Trim <> "CompanyDataContext" AndAlso _
                                 Not IsNothing(Record.GetType.GetProperty(field.Name.Trim)) Then

                            field.SetValue(Record, field.GetValue(BankTrxImportsHistFieldBuffer, Nothing), Nothing)

                        End If
                    Next
            End Select
            Return BankTrxImportsHistHandler.Results.Success
        Catch ex As Exception
            'This exception is to handle other that known
            Windows.Forms.MessageBox.Show(ex.Message & vbCr & ex.StackTrace, _
                                          "Error message", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
            Me.ErrorMessage = ex.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        End Try
    End Function

    ''' <summary>
    ''' Same copy as the parameterless helper, but first points Record at a row fetched through the
    ''' data context, so the property changes are tracked and saved by the next SubmitChanges.
    ''' Afterwards Record refers to the last row processed.
    ''' </summary>
    Private Function copyFromTableBufferToTableRecord(ByVal directTableRecord As TWO_BankTrxImports_HIST) As Results
        Try
            If Action = Actions.None Then
                Throw New System.ApplicationException("The Action state is set to none")
            End If
            If Action = Actions.ReadRecord Then
                Throw New System.ApplicationException("That doesn't make sense, why would you be copying to " _
                                                    & "the table record from the buffer if your action is set to read.")
            End If
            ' Assigned only after the Action checks pass, so a rejected call leaves Record
            ' unchanged.
            Record = directTableRecord
            Select Case Action
                Case Actions.UpdateRecord
                    'Now loop through each public property within the field buffer with the view of copying the data to the table record
                    Dim fields() As System.Reflection.PropertyInfo = BankTrxImportsHistFieldBuffer.GetType.GetProperties
                    For Each field In fields
                        If field.Name.Trim <> "ConnCls" AndAlso _
                            field.Name.Trim <> "CompanyDataContext" AndAlso _
                            Not [Enum].GetNames(GetType(Keys)).Contains(field.Name.Trim) AndAlso _
                            Not IsNothing(Record.GetType.GetProperty(field.Name.Trim)) Then

                            field.SetValue(Record, field.GetValue(BankTrxImportsHistFieldBuffer, Nothing), Nothing)

                        End If
                    Next
                Case Else
                    'Now loop through each public property within the field buffer with the view of copying the data to the table record
                    Dim fields() As System.Reflection.PropertyInfo = BankTrxImportsHistFieldBuffer.GetType.GetProperties
                    For Each field In fields
                        If field.Name.Trim <> "ConnCls" AndAlso _
                                field.Name.Trim <> "CompanyDataContext" AndAlso _
                                 Not IsNothing(Record.GetType.GetProperty(field.Name.Trim)) Then

                            field.SetValue(Record, field.GetValue(BankTrxImportsHistFieldBuffer, Nothing), Nothing)

                        End If
                    Next
            End Select
            Return BankTrxImportsHistHandler.Results.Success
        Catch ex As Exception
            'This exception is to handle other that known
            Windows.Forms.MessageBox.Show(ex.Message & vbCr & ex.StackTrace, _
                                          "Error message", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
            Me.ErrorMessage = ex.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        End Try
    End Function


#End Region

#Region "Public Class methods not applied to the current table's record."
    ''' <summary>
    ''' Hands the given object to Utilities.cloneProperties as the source, with the field buffer as
    ''' the target. ReadRecord passes the fetched row here, and a caller may pass a window's object
    ''' to load the buffer from it.
    ''' </summary>
    Public Function copyToTableBuffer(ByVal windowBuffer As Object) As BankTrxImportsHistHandler.Results
        Try
            'Next, clone the properties in the cursor window object to the field buffer.
            Utilities.cloneProperties(windowBuffer, BankTrxImportsHistFieldBuffer)
            Return BankTrxImportsHistHandler.Results.Success
        Catch ex As Exception
            'This exception is to handle other that known
            Windows.Forms.MessageBox.Show(ex.Message & vbCr & ex.StackTrace, _
                                          "Error message", _
                                          MessageBoxButtons.OK, _
                                          MessageBoxIcon.Error)
            Me.ErrorMessage = ex.Message
            Return BankTrxImportsHistHandler.Results.ErrorOccured
        End Try

    End Function

#End Region

#Region " IDisposable Support "
    ''' <summary>
    ''' Set once disposal has run, so repeated Dispose calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Disposal only drops references to the buffer, Record and ConnCls; each operation opens
        ' and closes its own connection, so none stays open between calls.
        If Not Me.disposedValue Then
            If disposing Then
                BankTrxImportsHistFieldBuffer = Nothing
                Record = Nothing
                ConnCls = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' No finalizer is declared here, so suppressing finalization only follows the standard
        ' dispose pattern.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
