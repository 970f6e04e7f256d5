''' <summary>
''' Enter or edit one reconciliation adjustment (types 101-104) of a checkbook's reconciliation in
''' TWO_BankTrxRec_WORK. A CM record number of 0 enters a new one; another edits that record. With
''' autoAdjust the amount and type are those that make up the difference of the link (linkID),
''' and the adjustment joins that link. Its GL account (ACTINDX) is the one chosen in AccountLookup,
''' shown by its number in the company's account format. TransactionEntryWindow validates and saves it.
''' </summary>
Public Class TransactionEntry

    Private ReadOnly _connection As TWO.Connection.Connection
    Private ReadOnly _linkID As Integer
    Private ReadOnly _autoAdjust As Boolean
    Private _autoAdjustmentType As CMTrxType
    Private _windowBuffer As New TWO_BankTrxRec_WORK

    ''' <summary>True once the adjustment is saved.</summary>
    Public Property DataChanged As Boolean
    ''' <summary>True when the form edits a record that exists.</summary>
    Public Property ExistingRecord As Boolean
    ''' <summary>True when the record was removed.</summary>
    Public Property RecordDeleted As Boolean

    ''' <summary>The work-table record as the form holds it.</summary>
    Public ReadOnly Property WindowBuffer As TWO_BankTrxRec_WORK
        Get
            Return _windowBuffer
        End Get
    End Property

    Public Sub New(ByVal connection As TWO.Connection.Connection, ByVal checkbookID As String, ByVal cmRecNum As Decimal, ByVal linkID As Integer,
                   ByVal autoAdjust As Boolean, ByVal reconInfo As Reconciliation, ByVal accountFormat As String, ByVal bankSeqNumber As Integer)
        InitializeComponent()
        _connection = connection
        _linkID = linkID
        _autoAdjust = autoAdjust
        txtAccountNumber.MaxNumberOfChars = accountFormat.Length
        txtAccountNumber.SeparatorChar = Strings.Left(accountFormat.Trim("X"c), 1)
        Using gl As New GPListView
            ddlTrxType.Items.AddRange(gl.createListOfAdjustmentTypes().ToArray)
        End Using
        txtChekbkid.Text = checkbookID.Trim
        txtReconum.Value = reconInfo.Reconum
        txtCmrecnum.Value = cmRecNum
        dtTrxDate.Value = If(reconInfo.CutoffDateBank > Date.MinValue, reconInfo.CutoffDateBank, Now.Date)
        loadTblDefaults(_windowBuffer)

        If cmRecNum <> 0 Then
            Using cn As TWO.Connection.Connection = DirectCast(connection.Clone, TWO.Connection.Connection),
                  db As New CompanyDataDataContext(Security.ConvertToUnsecureString(cn.SecuredConnectionString))
                cn.dbConnect(db)
                If db.existsBankTrxRecords(checkbookID.Trim, cmRecNum, True) Then
                    _windowBuffer = db.getBankTrxRecords(checkbookID.Trim, cmRecNum, True).Single
                    ExistingRecord = True
                    ddlTrxType.SelectedItem = [Enum].GetName(GetType(GPListView.TrxTypesGPLV), _windowBuffer.TRXTYPE)
                    dtTrxDate.Value = _windowBuffer.TRXDATE
                    txtDocNumber.Text = _windowBuffer.DOCNUMBR.Trim
                    txtDescription.Text = _windowBuffer.DSCRIPTN.Trim
                    txtTrxamnt.Value = _windowBuffer.DepAmt + _windowBuffer.TRXAMNT
                    ShowAccount(db)
                End If
                db.Connection.Close()
            End Using
        End If
    End Sub

    Private Sub TransactionEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If ExistingRecord Then Return
        If _autoAdjust Then
            Using w As New TransactionEntryWindow With {.ConnCls = DirectCast(_connection.Clone, TWO.Connection.Connection)}
                _autoAdjustmentType = w.autoAdjustment(Me, _linkID)
            End Using
            If _autoAdjustmentType <> 0 Then
                ddlTrxType.SelectedItem = [Enum].GetName(GetType(GPListView.TrxTypesGPLV), _autoAdjustmentType)
            End If
            txtDescription.Text = String.Format("Link {0} adjustment", _linkID)
        End If
    End Sub

    ''' <summary>The GL account lookup on the form's connection; the account chosen there becomes the adjustment's.</summary>
    Private Sub pbAccountLookup_Click(sender As Object, e As EventArgs) Handles pbAccountLookup.Click
        Using lookup As New AccountLookup
            AddHandler lookup.ReturnVariable, AddressOf AccountLookup_ReturnVariable
            lookup.openForm(_connection)
            lookup.ShowDialog(Me)
        End Using
    End Sub

    Private Sub AccountLookup_ReturnVariable(sender As Object, e As AccountLookup.ReturnVariableUpdatedEventArgs)
        _windowBuffer.ACTINDX = e.CallbackParm
        Using cn As TWO.Connection.Connection = DirectCast(_connection.Clone, TWO.Connection.Connection),
              db As New CompanyDataDataContext(Security.ConvertToUnsecureString(cn.SecuredConnectionString))
            cn.dbConnect(db)
            ShowAccount(db)
            db.Connection.Close()
        End Using
    End Sub

    ''' <summary>The account number (GL00105) of the buffer's account index in the account field.</summary>
    Private Sub ShowAccount(ByVal db As CompanyDataDataContext)
        txtAccountNumber.Text = If(db.existsAccountIndex(_windowBuffer.ACTINDX), db.getAccountNumber(_windowBuffer.ACTINDX), String.Empty)
    End Sub

    Private Sub pbSave_Click(sender As Object, e As EventArgs) Handles pbSave.Click
        Try
            Dim trxType = CType([Enum].Parse(GetType(GPListView.TrxTypesGPLV), CStr(If(ddlTrxType.SelectedItem, "0"))), CMTrxType)
            Using w As New TransactionEntryWindow With {.ConnCls = DirectCast(_connection.Clone, TWO.Connection.Connection)}
                If _autoAdjust AndAlso _autoAdjustmentType <> 0 AndAlso Not w.validateAdjustmentType(_autoAdjustmentType, trxType) Then
                    Throw New ApplicationException("The adjustment type does not fit the sign of the link's difference.")
                End If
                FillWindowBuffer(trxType)
                w.SaveRecord(Me)
            End Using
            DataChanged = True
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The window's values into the buffer. A new adjustment gets the next adjustment CM record
    ''' number and sequence number of the reconciliation, and a document number from the type's
    ''' setup where there is one. Increases are deposits, decreases payments; adjustments count
    ''' as cleared.
    ''' </summary>
    Private Sub FillWindowBuffer(ByVal trxType As CMTrxType)
        Using cn As TWO.Connection.Connection = DirectCast(_connection.Clone, TWO.Connection.Connection),
              db As New CompanyDataDataContext(Security.ConvertToUnsecureString(cn.SecuredConnectionString))
            cn.dbConnect(db)
            With _windowBuffer
                If Not ExistingRecord Then
                    txtCmrecnum.Value = New TransactionEntryHandler(cn).getNextSequencNumber(txtChekbkid.Text, txtReconum.Value)
                    .CMRECNUM = txtCmrecnum.Value
                    .SEQNUMBR = CInt(.CMRECNUM)
                    .CHEKBKID = txtChekbkid.Text
                    .RECONUM = txtReconum.Value
                    .LinkID = _linkID
                    If String.IsNullOrEmpty(txtDocNumber.Text) AndAlso db.existsCMTrxType(CShort(trxType)) Then
                        txtDocNumber.Text = db.getNextReconDocumentNumber(CShort(trxType))
                    End If
                End If
                Dim amount As Decimal = Math.Abs(txtTrxamnt.Value)
                Dim increase As Boolean = trxType = CMTrxType.ReconInterestAdjustment OrElse trxType = CMTrxType.ReconOtherIncAdjustment
                .TRXTYPE = CShort(trxType)
                .TRXDATE = dtTrxDate.Value.Date
                .DOCNUMBR = txtDocNumber.Text
                .DSCRIPTN = txtDescription.Text
                .DepAmt = If(increase, amount, 0D)
                .TRXAMNT = If(increase, 0D, amount)
                .ClrdAmt = amount
                .clearedate = Now.Date
                .RANKINGVALUE = CInt(TWO.eImageIndex.Reconed)
            End With
            db.Connection.Close()
        End Using
    End Sub

End Class
