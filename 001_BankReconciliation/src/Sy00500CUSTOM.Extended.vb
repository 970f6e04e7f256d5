Imports System.Data.Linq.Mapping
Imports System.Data.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports EvtaNex


'------------------------------------------------------------------------------
''' <summary>
'''Record that extends the CM20200 class.
''' </summary>
'''
''' <summary>
''' Copies values between CM20200FieldBuffer and CM20200 rows. Set Action to match the call before
''' calling ReadRecord or UpdateRecord. Failures come back as Results.ErrorOccured with ErrorMessage
''' filled in, and are not thrown.
''' </summary>
Friend Class CM20200Handler
    Implements IDisposable

#Region "Class Level Declarations"
    Public Enum Keys
        CHEKBKID
        CMRECNUM
        sRecNum
        TRXDATE
        DEX_ROW_ID
        CMTrxNum
        CMTrxType
    End Enum
    Public Enum Actions
        None
        UpdateRecord
        ReadRecord
    End Enum
    Public Enum Results
        Success
        ErrorOccured
        Missing
        EndOfFile
    End Enum
    Private _cm20200fieldbuffer As New CM20200
    Private _action As Actions
    Private _errmessage As String
    Private _record As New CM20200
    Private _connection As New Connection
    Private _db As CompanyDataDataContext


#End Region

#Region "Public Properites"
    Public Property DB() As CompanyDataDataContext
        Get
            Return Me._db
        End Get
        Set(ByVal value As CompanyDataDataContext)
            Me._db = value
        End Set
    End Property
    Public Property ConnCls() As Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As Connection)
            _connection = value
        End Set
    End Property
    Private Property Record() As CM20200
        Get
            Return _record
        End Get
        Set(ByVal value As CM20200)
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
    Public Property CM20200FieldBuffer() As CM20200
        Get
            Return _cm20200fieldbuffer
        End Get
        Set(ByVal value As CM20200)
            _cm20200fieldbuffer = value
        End Set
    End Property
#End Region

#Region "MasterConstractor"
    Public Sub New(ByVal db As CompanyDataDataContext)
        Me.DB = db
        ' The buffer is filled once, here. Every later update writes all non-key buffer
        ' properties, so whatever this leaves in place reaches the stored rows.
        Utilities.loadTblDefaults(CM20200FieldBuffer)
    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Reads the record from the data store.
    '''  
    ''' </summary>
    ''' <returns>Success if completed.</returns>
    ''' <remarks></remarks>
    Public Function ReadRecord() As Results

        Try
            ' Guards the call against the Action state. A mismatch ends in the generic handler as
            ' ErrorOccured.
            If Action <> Actions.ReadRecord Then
                Throw New ApplicationException("The Action State and ReadRecord conflict in nature.")
            End If

            ' The clone lives inside Using, so it is disposed on every exit, including the Missing
            ' return.
            Using connection As Connection = ConnCls.Clone
                connection.CheckConnection(DB)
                ' Only the trimmed CHEKBKID is checked. When it has no transactions, Missing is
                ' returned and the buffer is left unchanged.
                If DB.existsCheckbookTransactions(CM20200FieldBuffer.CHEKBKID.Trim) Then
                    ' SingleOrDefault throws when more than one row matches, which ends as
                    ' ErrorOccured. Convert.ToInt32 throws for a value outside the Int32 range.
                    Record = (From r In DB.getCheckBookTransactions(CM20200FieldBuffer.CHEKBKID.Trim, Convert.ToInt32(CM20200FieldBuffer.CMRECNUM), CM20200FieldBuffer.Recond) Select r).SingleOrDefault
                    If Record Is Nothing Then Return Results.Missing
                    ' The message box was already shown inside copyToTableBuffer. Rethrowing as
                    ' myException lets the handler below record the message without showing it
                    ' again.
                    If copyToTableBuffer(Record) = Results.ErrorOccured Then Throw New myException(ErrorMessage)
                Else
                    Return Results.Missing
                End If

            End Using
            Return Results.Success
        Catch ex As myException
            ErrorMessage = ex.Message
            Return Results.ErrorOccured

        Catch ex As Exception
            ' Unexpected errors open a modal message box, so these methods must run on the UI
            ' thread.
            MessageBox.Show(ex.Message + ControlChars.Cr + ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Update the current record in the file.
    ''' 
    ''' </summary>
    ''' <returns>Success if completed.</returns>
    ''' <remarks></remarks>
    Public Function UpdateRecord() As Results
        Try
            If Action <> Actions.UpdateRecord Then
                Throw New ApplicationException("The Action State and UpdateRecord conflict in nature.")
            End If
            'Whenever update and add/update are not called by the same method, then this code must be used.
            If copyFromTableBufferToTableRecord() <> Results.Success Then
                Throw New myException(ErrorMessage)
            End If
            Using connection As Connection = ConnCls.Clone
                connection.CheckConnection(DB)
                ' Every transaction for this checkbook and reconciliation number gets the same
                ' buffer values. An empty result still returns Success.
                For Each ele In DB.getCheckBookTransactions(CM20200FieldBuffer.CHEKBKID.Trim, CM20200FieldBuffer.CMRECNUM)
                    ' UpdateRecord must hold so the copy skips the key columns listed in Keys.
                    ' Copying them would change which row each record is.
                    Action = Actions.UpdateRecord
                    ' The result is not checked, so a failed copy shows its box and the loop
                    ' carries on to SubmitChanges.
                    copyFromTableBufferToTableRecord(ele)
                    ' Changes are submitted once per row, so rows written before a later exception
                    ' stay written.
                    DB.SubmitChanges()
                Next
            End Using
            Return Results.Success
        Catch ex As myException
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        Catch ex As Exception
            MessageBox.Show(ex.Message + ControlChars.Cr + ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Copies the current table buffer to the main record.
    ''' </summary>
    ''' <returns>Success if completed.</returns>
    ''' <remarks>*T*</remarks>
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
                    ' Copies by matching property name, skipping ConnCls, CompanyDataContext, any
                    ' name in Keys and any name that Record lacks. For example, TRXDATE is never
                    ' copied while updating. Names are compared trimmed and case-sensitive.
                    For Each prop As PropertyInfo In CM20200FieldBuffer.GetType.GetProperties
                        'Do not modify the following...this basically takes the record object and copies the data from the buffer onto the
                        'record.  These both have to match in field type and properties.
                        If prop.Name.Trim <> "ConnCls" AndAlso prop.Name.Trim <> "CompanyDataContext" _
                            AndAlso Not [Enum].GetNames(GetType(Keys)).Contains(prop.Name.Trim) AndAlso Not IsNothing(Record.GetType.GetProperty(prop.Name.Trim)) Then
                            prop.SetValue(Record, prop.GetValue(CM20200FieldBuffer, Nothing), Nothing)
                        End If
                    Next
                Case Else
                    For Each prop As PropertyInfo In CM20200FieldBuffer.GetType.GetProperties
                        'Do not modify the following...this basically takes the record object and copies the data from the buffer onto the
                        'record.  These both have to match in field type and properties.
                        If prop.Name.Trim <> "ConnCls" AndAlso prop.Name.Trim <> "CompanyDataContext" AndAlso Not IsNothing(Record.GetType.GetProperty(prop.Name.Trim)) Then
                            prop.SetValue(Record, prop.GetValue(CM20200FieldBuffer, Nothing), Nothing)
                        End If
                    Next
            End Select
            Return Results.Success

        Catch ex As Exception
            MessageBox.Show(ex.Message + ControlChars.Cr + ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try

    End Function
    ''' <summary>
    ''' This function will copy the direct table record to the objects table record.  This is required for updates on 
    '''   linked tables.  This method should only be used for update tables and such that are reading from the working 
    '''   dataset directly.
    ''' </summary>
    ''' <param name="directTableRecord">The direct table record that will copied to the object's current table record(Record). </param>
    ''' <returns>Results</returns>
    ''' <remarks></remarks>
    Private Function copyFromTableBufferToTableRecord(ByVal directTableRecord As CM20200) As Results
        Try
            If Action = Actions.None Then
                Throw New ApplicationException("The Action state is set to none")
            End If
            If Action = Actions.ReadRecord Then
                Throw New ApplicationException("That doesn't make sense, why would you be copying to the table record from the buffer if your action is set to read.")
            End If
            ' Points Record at the row taken from DB. The reflection copy then changes the entity
            ' the DataContext tracks, and that is what SubmitChanges persists.
            Record = directTableRecord
            Select Case Action
                Case Actions.UpdateRecord
                    For Each prop As PropertyInfo In CM20200FieldBuffer.GetType.GetProperties
                        'Do not modify the following...this basically takes the record object and copies the data from the buffer onto the
                        'record.  These both have to match in field type and properties.
                        If prop.Name.Trim <> "ConnCls" AndAlso prop.Name.Trim <> "CompanyDataContext" _
                            AndAlso Not [Enum].GetNames(GetType(Keys)).Contains(prop.Name.Trim) AndAlso Not IsNothing(Record.GetType.GetProperty(prop.Name.Trim)) Then
                            prop.SetValue(Record, prop.GetValue(CM20200FieldBuffer, Nothing), Nothing)
                        End If
                    Next
                Case Else
                    For Each prop As PropertyInfo In CM20200FieldBuffer.GetType.GetProperties
                        'Do not modify the following...this basically takes the record object and copies the data from the buffer onto the
                        'record.  These both have to match in field type and properties.
                        If prop.Name.Trim <> "ConnCls" AndAlso prop.Name.Trim <> "CompanyDataContext" AndAlso Not IsNothing(Record.GetType.GetProperty(prop.Name.Trim)) Then
                            prop.SetValue(Record, prop.GetValue(CM20200FieldBuffer, Nothing), Nothing)
                        End If
                    Next
            End Select
            Return Results.Success

        Catch ex As Exception
            MessageBox.Show(ex.Message + ControlChars.Cr + ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function
    ''' <summary>
    ''' Copy all of the fields that equal the defined dataclass object to the current table buffer.
    ''' </summary>
    ''' <param name="windowBuffer">Defined Dataclass Object.</param>
    ''' <returns>Success if completed.</returns>
    ''' <remarks>*T*</remarks>
    Public Function copyToTableBuffer(ByVal windowBuffer As Object) As Results
        Try
            ' ReadRecord passes the fetched row here. This is the only path that loads the buffer
            ' from the store.
            Utilities.cloneProperties(windowBuffer, CM20200FieldBuffer)
            Return Results.Success
        Catch ex As Exception
            MessageBox.Show(ex.Message + ControlChars.Cr + ex.StackTrace, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ErrorMessage = ex.Message
            Return Results.ErrorOccured
        End Try
    End Function


#Region "Dispose Methods"
    Private disposedValue As Boolean ' To detect redundant calls
    ''' <summary>
    ''' Clean up record if forgotten.
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks>*T*</remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' DB is not cleared, so the DataContext stays with whoever passed it in.
        If Not Me.disposedValue Then
            If disposing Then
                CM20200FieldBuffer = Nothing
                Record = Nothing
                ConnCls = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub
#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    ''' <summary>
    ''' Dispose method for IDisposable
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

#End Region

#Region "Exception Handler"
    ''' <summary>
    ''' Marks errors whose message has already been recorded, to keep them apart from unexpected
    ''' exceptions.
    ''' </summary>
    Private Class myException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
#End Region


End Class
