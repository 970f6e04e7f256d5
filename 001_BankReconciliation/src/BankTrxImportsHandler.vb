' Stores, reads, updates and deletes rows of the TWO_BankTrxImports_WORK table for one caller at a
' time, using a field buffer as the exchange point. A caller sets Action, fills
' BankTrxImportsWorkFieldBuffer, then calls the method whose name matches Action; any other order
' throws inside the method and comes back as ErrorOccured, or, for DeleteAllRecords, as a thrown
' exception. Writes copy the buffer by reflection into a table record and submit it through a
' CompanyDataDataContext. Reads copy the fetched row back into the buffer. Every operation opens
' its own context on a clone of ConnCls and closes it before returning.
Imports System.Data.SqlClient
Imports System.Reflection
Imports EvtaNex , EvtaNex.EzBankRec
Imports EvtaNex.Authentication

''' <summary>
''' Holds state between calls: the buffer, the last record touched and the Action mode, so one
''' instance should serve one sequence of operations at a time.
''' </summary>
Friend Class BankTrxImportsHandler
    Implements IDisposable
    ''' <summary>
    ''' Mode flag checked at the start of each public data method and in the copy helpers; None and
    ''' ReadRecord make the buffer-to-record copy fail.
    ''' </summary>
    Public Enum Actions
        None
        InsertRecord
        UpdateRecord
        DeleteRecord
        ReadRecord
    End Enum

    ''' <summary>
    ''' Member names are compared as strings with buffer property names, so during an update the
    ''' properties CHEKBKID, Import_ID, SEQNUMBR and DEX_ROW_ID are never copied onto the stored
    ''' row.
    ''' </summary>
    Public Enum Keys
        CHEKBKID
        Import_ID
        SEQNUMBR
        DEX_ROW_ID
    End Enum

    ''' <summary>
    ''' Missing means no row matched a read; ErrorOccured always comes with ErrorMessage set.
    ''' </summary>
    Public Enum Results
        Success
        ErrorOccured
        Missing
        EndOfFile
    End Enum

    ''' <summary>
    ''' Carries an ErrorMessage already set by a helper that has shown its own message box, so the
    ''' catch for this type only returns ErrorOccured without a second box.
    ''' </summary>
    Private Class myException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub

    End Class

    ''' <summary>
    ''' Caller-facing copy of one row; loaded with table defaults in New, filled by reads, and the
    ''' source of values for every write.
    ''' </summary>
    Private _banktrxImportsfieldbuffer As New TWO_BankTrxImports_WORK
    Private _action As Actions
    Private _errmessage As String

    ''' <summary>
    ''' Table record that writes are applied to; the copy helper taking a row re-points it at that
    ''' row.
    ''' </summary>
    Private _record As New TWO_BankTrxImports_WORK
    Private _connection As New Connection

    Public Property ConnCls() As Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As Connection)
            _connection = value
        End Set
    End Property
    Private Property Record() As TWO_BankTrxImports_WORK
        Get
            Return _record
        End Get
        Set(ByVal value As TWO_BankTrxImports_WORK)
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
    Public Property Action() As Actions
        Get
            Return _action
        End Get
        Set(ByVal value As Actions)
            _action = value
        End Set
    End Property
    Public Property BankTrxImportsWorkFieldBuffer() As TWO_BankTrxImports_WORK
        Get
            Return Me._banktrxImportsfieldbuffer
        End Get
        Set(ByVal value As TWO_BankTrxImports_WORK)
            Me._banktrxImportsfieldbuffer = value
        End Set
    End Property
    ''' <summary>
    ''' Looks up the row keyed by the buffer's trimmed CHEKBKID and SEQNUMBR and, when found, copies
    ''' it into the buffer.
    ''' </summary>
    Public Function ReadRecord() As Results
        Try
            If Action <> Actions.ReadRecord Then
                Throw New ApplicationException("The Action State and ReadRecord conflict in nature.")
            End If
            ' Works on the result of ConnCls.Clone(), which the Using block disposes, and hands
            ' the data context a plain connection string obtained from the secured one.
            Using conn As Connection = CType(ConnCls.Clone(), Connection)
                Using db As New CompanyDataDataContext(Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(db)
                    ' The existence check comes first so a missing row returns Missing instead of
                    ' letting Single throw; Single still throws if more than one row matches.
                    If db.existsBankTrxImportsWork(BankTrxImportsWorkFieldBuffer.CHEKBKID.Trim, BankTrxImportsWorkFieldBuffer.SEQNUMBR) Then
                        Record = db.getBankTrxImportsWork(BankTrxImportsWorkFieldBuffer.CHEKBKID.Trim, BankTrxImportsWorkFieldBuffer.SEQNUMBR).Single
                        ' Any ErrorOccured from the copy is raised as myException, so the message
                        ' the copy already displayed is not shown again.
                        If copyToTableBuffer(Record) = Results.ErrorOccured Then
                            Throw New myException(ErrorMessage)
                        End If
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


    ''' <summary>
    ''' Reads by import ID and sequence number instead of checkbook; on a match it first writes the
    ''' trimmed ID and the number into the buffer because the query below filters on those buffer
    ''' values.
    ''' </summary>
    Public Function ReadRecord(ByVal nImportID As String, ByVal nSequenceNumber As Integer) As Results
        Try
            If Action <> Actions.ReadRecord Then
                Throw New ApplicationException("The Action State and ReadRecord conflict in nature.")
            End If
            Using conn As Connection = CType(ConnCls.Clone(), Connection)
                Using db As New CompanyDataDataContext(Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(db)
                    If db.existsBankTrxImportsWorkByImportID(nImportID.Trim, nSequenceNumber) Then
                        BankTrxImportsWorkFieldBuffer.Import_ID = nImportID.Trim
                        BankTrxImportsWorkFieldBuffer.SEQNUMBR = nSequenceNumber

                        ' FirstOrDefault takes the first matching row; the existence check above
                        ' means a row is expected here.
                        Record = (From ele In db.TWO_BankTrxImports_WORKs _
                                  Where ele.Import_ID = BankTrxImportsWorkFieldBuffer.Import_ID.Trim AndAlso ele.SEQNUMBR = BankTrxImportsWorkFieldBuffer.SEQNUMBR _
                                  Select ele).FirstOrDefault()
                        If copyToTableBuffer(Record) = Results.ErrorOccured Then
                            Throw New myException(ErrorMessage)
                        End If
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
    ''' <summary>
    ''' Deletes the rows matching the buffer's CHEKBKID and SEQNUMBR; note the Action check requires
    ''' DeleteRecord.
    ''' </summary>
    Public Function DeleteRecord() As Results
        Try
            If Action <> Actions.DeleteRecord Then
                Throw New ApplicationException("The Action State and UpdateRecord conflict in nature.")
            End If
            ' The helper returns Results, and Success (0) converts to False while ErrorOccured (1)
            ' converts to True, so only a failed copy enters this block.
            If copyFromTableBufferToTableRecord() Then
                Throw New myException(ErrorMessage)
            End If

            Using conn As Connection = CType(ConnCls.Clone(), Connection)
                Using db As New CompanyDataDataContext(Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(db)
                    Dim recs = From ele In db.getBankTrxImportsWork(BankTrxImportsWorkFieldBuffer.CHEKBKID.Trim, BankTrxImportsWorkFieldBuffer.SEQNUMBR) _
                           Select ele
                    For Each rec In recs
                        ' Copies the buffer onto each row before marking it for deletion; Action
                        ' is DeleteRecord here, so the helper copies every property, keys
                        ' included.
                        copyFromTableBufferToTableRecord(rec)
                        db.TWO_BankTrxImports_WORKs.DeleteOnSubmit(rec)
                    Next
                    ' One SubmitChanges removes all rows marked in the loop together.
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
    ''' Deletes every row for one checkbook; the buffer's CHEKBKID is set to the trimmed ID before
    ''' the Action check, so it changes even when the call fails.
    ''' </summary>
    Public Function DeleteRecord(ByVal nCheckBookID As String) As Results
        Try
            BankTrxImportsWorkFieldBuffer.CHEKBKID = nCheckBookID.Trim

            If Action <> Actions.DeleteRecord Then
                Throw New ApplicationException("The Action State and DeleteRecord conflict in nature.")
            End If
            If copyFromTableBufferToTableRecord() Then
                Throw New myException(ErrorMessage)
            End If

            Using conn As Connection = CType(ConnCls.Clone(), Connection)
                Using db As New CompanyDataDataContext(Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(db)
                    ' With no rows for the checkbook nothing is marked, and the SubmitChanges
                    ' below has no pending work.
                    If db.existsBankTrxImportsWork(nCheckBookID.Trim) Then
                        Dim recs = From ele In db.getBankTrxImportsWork(BankTrxImportsWorkFieldBuffer.CHEKBKID.Trim) _
                                   Select ele
                        For Each rec In recs
                            copyFromTableBufferToTableRecord(rec)
                            db.TWO_BankTrxImports_WORKs.DeleteOnSubmit(rec)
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
    ''' Empties the whole table with one SQL DELETE; unlike the record methods, exceptions here
    ''' reach the caller instead of becoming ErrorOccured.
    ''' </summary>
    Public Function DeleteAllRecords() As Results
        Try
            If Action <> Actions.DeleteRecord Then
                Throw New ApplicationException("The Action State and DeleteRecords conflict in nature.")
            End If
            Using conn As Connection = CType(ConnCls.Clone(), Connection)
                ' Uses conn.ConnStr directly, while the checkbook overload uses the secured
                ' connection string.
                Using cls As New SqlConnection With {.ConnectionString = conn.ConnStr}
                    cls.Open()
                    cls.ChangeDatabase(conn.Database)
                    ' The database name from ConnCls and the table name from TableTechnicleNames
                    ' are placed in square brackets to build a fully qualified table name.
                    Dim cmdText As String = "Delete [" & ConnCls.Database & "].dbo.[" & TableTechnicleNames.TWO_BankTrxImports_WORK.ToString & "]"
                    Dim command As New SqlCommand With {.CommandText = cmdText, .Connection = cls}
                    ' ExecuteScalar runs the DELETE; its return value is not used.
                    command.ExecuteScalar()
                    cls.Close()
                End Using
            End Using
            Return Results.Success
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Deletes the rows of one checkbook with a parameterised DELETE; exceptions reach the caller
    ''' as in the overload above.
    ''' </summary>
    Public Function DeleteAllRecords(ByVal nCheckbookID As String) As Results
        Try
            If Action <> Actions.DeleteRecord Then
                Throw New ApplicationException("The Action State and DeleteRecords conflict in nature.")
            End If
            Using conn As Connection = CType(ConnCls.Clone(), Connection)
                Using cls As New SqlConnection With {.ConnectionString = Authentication.Security.ConvertToUnsecureString(conn.SecuredConnectionString)}
                    cls.Open()
                    cls.ChangeDatabase(conn.Database)
                    Dim cmdText As String = "Delete [" & ConnCls.Database & "].dbo.[" & TableTechnicleNames.TWO_BankTrxImports_WORK.ToString & "] where CHEKBKID = @CHEKBKID"
                    Dim command As New SqlCommand With {.CommandText = cmdText, .Connection = cls}
                    ' A Nothing checkbook ID becomes an empty string, so the DELETE removes rows
                    ' whose CHEKBKID is empty; the ID is not trimmed here, unlike DeleteRecord.
                    command.Parameters.AddWithValue("@CHEKBKID", If(nCheckbookID, ""))
                    command.ExecuteScalar()
                    cls.Close()
                End Using
            End Using
            Return Results.Success
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Applies the buffer's non-key values to the rows matching its CHEKBKID and SEQNUMBR; the key
    ''' properties keep their stored values because the helper skips them in update mode.
    ''' </summary>
    Public Function UpdateRecord() As Results
        Try
            If Action <> Actions.UpdateRecord Then
                Throw New ApplicationException("The Action State and UpdateRecord conflict in nature.")
            End If
            If copyFromTableBufferToTableRecord() Then
                Throw New myException(ErrorMessage)
            End If

            Using conn As Connection = CType(ConnCls.Clone(), Connection)
                Using db As New CompanyDataDataContext(Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(db)
                    Dim recs = From ele In db.getBankTrxImportsWork(BankTrxImportsWorkFieldBuffer.CHEKBKID.Trim, BankTrxImportsWorkFieldBuffer.SEQNUMBR) _
                      Select ele
                    For Each rec In recs
                        ' The helper picks its copy branch from Action, so update mode must hold
                        ' while each row is copied.
                        Action = Actions.UpdateRecord
                        copyFromTableBufferToTableRecord(rec)
                        ' Submitting inside the loop saves each matched row as soon as it is
                        ' changed.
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

    ''' <summary>
    ''' Copies every buffer property, keys included, into Record and inserts that object as a new
    ''' row.
    ''' </summary>
    Public Function InsertRecord() As Results
        Try
            If Action <> Actions.InsertRecord Then
                Throw New ApplicationException("The Action State and InsertRecord conflict in nature.")
            End If
            If copyFromTableBufferToTableRecord() Then
                Throw New myException(ErrorMessage)
            End If
            Using conn As Connection = CType(ConnCls.Clone(), Connection)
                Using db As New CompanyDataDataContext(Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(db)
                    ' Record is the object filled by the copy just above, so the inserted values
                    ' are the buffer's values at call time.
                    db.TWO_BankTrxImports_WORKs.InsertOnSubmit(Record)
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
    ''' Copies buffer properties onto Record by reflection, skipping properties named ConnCls or
    ''' CompanyDataContext and, in update mode, the Keys names. Errors are shown in a message box
    ''' and returned as ErrorOccured.
    ''' </summary>
    Private Function copyFromTableBufferToTableRecord() As Results
        Try
            If Action = Actions.None Then
                Throw New ApplicationException("The Action state is set to none")
            End If
            If Action = Actions.ReadRecord Then
                Throw New ApplicationException("That doesn't make sense, why would you be copying to the table record from the buffer if your action is set to read.")
            End If
            Select Case Action
                Case Actions.UpdateRecord
                    For Each prp As PropertyInfo In BankTrxImportsWorkFieldBuffer.GetType.GetProperties()
                        ' Example: with Action = UpdateRecord, SEQNUMBR is in Keys and is skipped,
                        ' while a property whose name is not in Keys is copied.
                        If prp.Name.Trim() <> "ConnCls" AndAlso prp.Name.Trim() <> "CompanyDataContext" AndAlso Not [Enum].GetNames(GetType(Keys)).Contains(prp.Name.Trim) Then
                            ' Only names that also exist as properties on the record's type are
                            ' set, so buffer-only properties are ignored.
                            If Not IsNothing(Record.GetType.GetProperty(prp.Name.Trim)) Then
                                prp.SetValue(Record, prp.GetValue(BankTrxImportsWorkFieldBuffer, Nothing), Nothing)
                            End If
                        End If
                    Next
                Case Else
                    For Each prp As PropertyInfo In BankTrxImportsWorkFieldBuffer.GetType.GetProperties()
                        If prp.Name.Trim() <> "ConnCls" AndAlso prp.Name.Trim() <> "CompanyDataContext" Then
                            If Not IsNothing(Record.GetType.GetProperty(prp.Name.Trim)) Then
                                prp.SetValue(Record, prp.GetValue(BankTrxImportsWorkFieldBuffer, Nothing), Nothing)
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
    ''' Same copy as the overload above, but it first makes the given table row the target, so
    ''' changes reach an entity the data context is tracking.
    ''' </summary>
    Private Function copyFromTableBufferToTableRecord(ByVal directTableRecord As TWO_BankTrxImports_WORK) As Results
        Try
            If Action = Actions.None Then
                Throw New ApplicationException("The Action state is set to none")
            End If
            If Action = Actions.ReadRecord Then
                Throw New ApplicationException("That doesn't make sense, why would you be copying to the table record from the buffer if your action is set to read.")
            End If
            ' After a loop over several rows, Record is left pointing at the last row processed.
            Record = directTableRecord
            Select Case Action
                Case Actions.UpdateRecord
                    For Each prp As PropertyInfo In BankTrxImportsWorkFieldBuffer.GetType.GetProperties()
                        If prp.Name.Trim() <> "ConnCls" AndAlso prp.Name.Trim() <> "CompanyDataContext" AndAlso Not [Enum].GetNames(GetType(Keys)).Contains(prp.Name.Trim) Then
                            If Not IsNothing(Record.GetType.GetProperty(prp.Name.Trim)) Then
                                prp.SetValue(Record, prp.GetValue(BankTrxImportsWorkFieldBuffer, Nothing), Nothing)
                            End If
                        End If
                    Next
                Case Else
                    For Each prp As PropertyInfo In BankTrxImportsWorkFieldBuffer.GetType.GetProperties()
                        If prp.Name.Trim() <> "ConnCls" AndAlso prp.Name.Trim() <> "CompanyDataContext" Then
                            If Not IsNothing(Record.GetType.GetProperty(prp.Name.Trim)) Then
                                prp.SetValue(Record, prp.GetValue(BankTrxImportsWorkFieldBuffer, Nothing), Nothing)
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
    ''' Passes the given object and the field buffer to Utilities.cloneProperties; any exception is
    ''' displayed, stored in ErrorMessage and returned as ErrorOccured.
    ''' </summary>
    Public Function copyToTableBuffer(ByVal windowBuffer As Object) As Results
        Try
            Utilities.cloneProperties(windowBuffer, BankTrxImportsWorkFieldBuffer)
            Return Results.Success
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCr & ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try

    End Function
    ''' <summary>
    ''' Passes the new buffer to Utilities.loadTblDefaults before any caller fills it.
    ''' </summary>
    Public Sub New()
        Utilities.loadTblDefaults(BankTrxImportsWorkFieldBuffer)
    End Sub


#Region "IDisposable Support"
    ''' <summary>
    ''' Set after the first Dispose so later calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Clearing ConnCls means a data method called after Dispose fails when it clones
                ' the connection, and all except DeleteAllRecords report that as ErrorOccured.
                BankTrxImportsWorkFieldBuffer = Nothing
                Record = Nothing
                ConnCls = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' The class declares no finalizer, so this call changes nothing for this type, but a
        ' subclass that adds one will not have it run twice.
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
