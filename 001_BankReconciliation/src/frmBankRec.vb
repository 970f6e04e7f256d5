Imports BankReconciliation.BNK

''' <summary>
''' The main window: the checkbook and statement header, the ERP (GP) list and the bank list with
''' their totals, and the reconciliation panel. Its logic is MainWindow, whose methods take this
''' form. While loading it has the user log in (Login) and choose a company
''' (CompaniesSelectPopup); a cancel at either closes the program.
''' </summary>
Public Class frmBankRec

    ''' <summary>Thrown by a LoginHandled handler to refuse a login.</summary>
    Public Class myHandlerException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Private _connection As TWO.Connection.Connection
    Private _loginCancelled As Boolean
    Private _company As Company
    Private _mainWindow As MainWindow
    Private _reconciliation As New Reconciliation

    ''' <summary>The reconciliation being worked: checkbook account, number, ending balance, cutoff dates.</summary>
    Public Property ReconciliationInfo As Reconciliation
        Get
            Return _reconciliation
        End Get
        Set(value As Reconciliation)
            _reconciliation = value
        End Set
    End Property

    Private Sub frmBankRec_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not LogIn() OrElse Not ChooseCompany() Then
            Me.Close()
            Return
        End If
        OpenWindow(LoadProcessSettings(ProcessSettingsPath()), GetAccountFormat(_connection))
    End Sub

#Region "Start"
    ''' <summary>
    ''' Shows Login until the user is connected or cancels. A refused login closes Login with its
    ''' reason on it; it is shown again so the user can correct the entry.
    ''' </summary>
    Friend Function LogIn() As Boolean
        Using dlg As New Login
            AddHandler dlg.LoginHandled, AddressOf Login_LoginHandled
            AddHandler dlg.DravonixLogin2.CancelButton_Clicked, Sub(s, a) _loginCancelled = True
            _loginCancelled = False
            Do While _connection Is Nothing AndAlso Not _loginCancelled
                dlg.ShowDialog()
            Loop
        End Using
        Return _connection IsNot Nothing
    End Function

    Private Sub Login_LoginHandled(sender As Login, e As LoginEventArgs)
        If Not e.Connected Then
            Throw New myHandlerException("The login was refused.")
        End If
        _connection = sender.ConnClass
    End Sub

    ''' <summary>
    ''' Lists the companies of the system database and lets the user pick one; its InterID becomes
    ''' the connection's Database. Returns False when the user cancels.
    ''' </summary>
    Friend Function ChooseCompany() As Boolean
        Using popup As New CompaniesSelectPopup With {.ConnClass = _connection, .Text = "Select a company"}
            For Each c In popup.FillCompanyList()
                popup.ddlCompanies.Items.Add(c.CompanyName)
            Next
            If popup.ddlCompanies.Items.Count > 0 Then popup.ddlCompanies.SelectedIndex = 0
            popup.ShowDialog()
            If popup.CompanyDatabase Is Nothing OrElse String.IsNullOrEmpty(popup.CompanyDatabase.InterID) Then Return False
            _company = popup.CompanyDatabase
        End Using
        _connection.Database = _company.InterID
        Return True
    End Function

    ''' <summary>
    ''' The company's GL account format from its segment setup (SY00300): one group of X per
    ''' segment, as long as the segment, joined by dashes (e.g. XXX-XXXX-XX).
    ''' </summary>
    Friend Shared Function GetAccountFormat(ByVal connection As TWO.Connection.Connection) As String
        Using db As New CustomToolsDravonix.CompanyDataDataContext(Security.ConvertToUnsecureString(connection.SecuredConnectionString))
            connection.dbConnect(db)
            Dim segments As New List(Of String)
            If db.existsAccountFormatSetup() Then
                Dim segment = db.getAccountFormatSetup(1).FirstOrDefault()
                Do While segment IsNot Nothing
                    segments.Add(New String("X"c, segment.LOFSGMNT))
                    segment = db.getAccountFormatSetup(CShort(segments.Count + 1)).FirstOrDefault()
                Loop
            End If
            Return String.Join("-", segments)
        End Using
    End Function

    ''' <summary>Hands the window logic the connection and clears the window for a checkbook, whose list it fills.</summary>
    Friend Sub OpenWindow(processSettings As ProcessSettings, accountFormat As String)
        _mainWindow = New MainWindow(processSettings, accountFormat) With {.ConnCls = _connection, .FormStatusBar = StatusBarGP}
        Me.Text = String.Format("ezBank Rec - {0} ({1})", _company.CompanyName, _company.InterID)
        _mainWindow.ClearWindow(Me)
        FillChoices()
        StatusBarGP.Text = String.Format("{0} ({1}) on {2} as {3}", _company.CompanyName, _company.InterID, _connection.Server, _connection.User)
    End Sub
#End Region

#Region "List check handlers (attached and removed by BNK.ListviewExtensions)"
    ''' <summary>Refuses a check whose linked lines on both lists do not total the same.</summary>
    Friend Sub DragNDropListViewGP_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        ValidateCheck(sender, e)
    End Sub

    Friend Sub DragAndDropListViewBank_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        ValidateCheck(sender, e)
    End Sub

    ''' <summary>Marks the linked lines of both lists cleared (or not).</summary>
    Friend Sub DragNDropListViewGP_ItemChecked(sender As Object, e As ItemCheckedEventArgs)
        UpdateCleared(sender, e)
    End Sub

    Friend Sub DragAndDropListViewBank_ItemChecked(sender As Object, e As ItemCheckedEventArgs)
        UpdateCleared(sender, e)
    End Sub

    Private Sub ValidateCheck(sender As Object, e As ItemCheckEventArgs)
        Try
            _mainWindow.ValidateMatch(sender, e, DragNDropListViewGP, DragAndDropListViewBank, StatusBarGP, StatusBarBank)
        Catch ex As Exception
            e.NewValue = e.CurrentValue
            StatusBarGP.Text = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' The checked (or unchecked) line's link is marked on both lists and in the tables, with the
    ''' check handlers detached meanwhile; a checked link whose totals differ is unmarked again.
    ''' </summary>
    Private Sub UpdateCleared(sender As Object, e As ItemCheckedEventArgs)
        Dim checkbookID = CStr(ddlCheckbookID.SelectedItem)
        ' The clicked line is its list's focused line, as MarkListviewStatus expects (a click on the box does not focus it).
        e.Item.Focused = True
        DragNDropListViewGP.RemoveLVCheckHandler(Me) : DragNDropListViewGP.RemoveLVCheckedHandler(Me)
        DragAndDropListViewBank.RemoveLVCheckHandler(Me) : DragAndDropListViewBank.RemoveLVCheckedHandler(Me)
        Try
            _mainWindow.UpdatedClearedAmounts(sender, e, checkbookID, DragNDropListViewGP, DragAndDropListViewBank, StatusBarGP, StatusBarBank)
            If e.Item.Checked Then
                Try
                    _mainWindow.ValidateMatch(sender, e, DragNDropListViewGP, DragAndDropListViewBank, StatusBarGP, StatusBarBank)
                Catch ex As MainWindow.MatchingException
                    e.Item.Checked = False
                    _mainWindow.UpdatedClearedAmounts(sender, e, checkbookID, DragNDropListViewGP, DragAndDropListViewBank, StatusBarGP, StatusBarBank)
                    StatusBarGP.Text = ex.Message
                End Try
            End If
            PopulateReconciliation()
        Catch ex As Exception
            ' A line that cannot be cleared (not linked) does not stay checked.
            If e.Item.Checked Then e.Item.Checked = False
            StatusBarGP.Text = ex.Message
        Finally
            DragNDropListViewGP.AddLVCheckHandler(Me) : DragNDropListViewGP.AddLVCheckedHandler(Me)
            DragAndDropListViewBank.AddLVCheckHandler(Me) : DragAndDropListViewBank.AddLVCheckedHandler(Me)
        End Try
        _mainWindow.SetTotals(DragNDropListViewGP, Me, True)
        _mainWindow.SetTotals(DragAndDropListViewBank, Me, False)
    End Sub
#End Region

#Region "Reconciliation panel, reconcile, delete (ReconcileWindow)"
    ''' <summary>A ReconcileWindow for one action: its data context keeps what it read, so each action reads anew.</summary>
    Private ReadOnly Property Reconciler As ReconcileWindow
        Get
            Return New ReconcileWindow With {.ConnCls = _connection}
        End Get
    End Property

    ''' <summary>Fills the reconciliation panel while the checkbook shown has an unposted reconciliation.</summary>
    Friend Sub PopulateReconciliation()
        Dim checkbookID = CStr(ddlCheckbookID.SelectedItem)
        If String.IsNullOrEmpty(checkbookID) Then Return
        Using db As New CompanyDataDataContext(Security.ConvertToUnsecureString(_connection.SecuredConnectionString))
            _connection.dbConnect(db)
            If Not db.existsActiveReconciliation(checkbookID, ReconciledState.Unposted) Then Return
        End Using
        Reconciler.PopulateWindow(Me, checkbookID, dtCutoffDate.Value, dtStatementEndDate.Value)
    End Sub

    ''' <summary>Zeroes the reconciliation panel and the list totals when a checkbook is picked and once its reconciliation is posted or deleted.</summary>
    Private Sub ClearReconciliationPanel()
        For Each field In PanelExReconciliation.Controls.OfType(Of GPStyleNumericField)()
            field.Text = FormatNumber(0, 2, TriState.UseDefault, TriState.False)
        Next
        txtReconBKUnclearedItems.ForeColor = Color.Green
        _mainWindow.SetTotals(DragNDropListViewGP, Me, True)
        _mainWindow.SetTotals(DragAndDropListViewBank, Me, False)
    End Sub

    ''' <summary>Saves the header on screen, then posts the checkbook's reconciliation when it balances; otherwise shows why not.</summary>
    Private Sub btnReconcile_Click(sender As Object, e As EventArgs) Handles btnReconcile.Click
        Dim checkbookID = CStr(ddlCheckbookID.SelectedItem)
        If String.IsNullOrEmpty(checkbookID) Then Return
        Try
            _mainWindow.SaveBankRecHeader(Me)
            Reconciler.Reconcile(checkbookID, ReconciliationInfo)
            PickCheckbook(checkbookID)
            StatusBarGP.Text = String.Format("Checkbook {0}: the reconciliation was posted.", checkbookID.Trim())
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>Deletes the checkbook's unposted reconciliation: the bank side, then the GP side and its header.</summary>
    Private Sub btnDeleteReconciliation_Click(sender As Object, e As EventArgs) Handles btnDeleteReconciliation.Click
        Dim checkbookID = CStr(ddlCheckbookID.SelectedItem)
        If String.IsNullOrEmpty(checkbookID) Then Return
        Try
            _mainWindow.DeleteBankReconciliation(checkbookID)
            _mainWindow.DeleteGPReconciliation(checkbookID, Me)
            PickCheckbook(checkbookID)
            StatusBarGP.Text = String.Format("Checkbook {0}: the reconciliation was deleted.", checkbookID.Trim())
        Catch ex As Exception
            MessageBox.Show(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

End Class
