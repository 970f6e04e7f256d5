Imports System.IO

''' <summary>
''' The checkbook part of the main window: the checkbook list, starting or resuming the checkbook's
''' reconciliation (CM20500), the GP and bank lists with their totals, their column sorts and their
''' filters. The work is MainWindow's; these are its triggers.
''' </summary>
Partial Public Class frmBankRec

    ''' <summary>The process settings file (007's XML), beside the program.</summary>
    Friend Const ProcessSettingsFile As String = "ProcessSettings.xml"

    Private _gpSortStates() As ColumnSort
    Private _bankSortStates() As ColumnSort
    Private _gpSortManager As dravonix.ListViewSortManager
    Private _bankSortManager As dravonix.ListViewSortManager
    Private _bankListState As ListviewItemsState = ListviewItemsState.Destroyed
    Private _openReconciliation As Boolean
    Private _listsLoaded As Boolean
    Private _filling As Boolean

    ''' <summary>Reads the process settings (column sizes, day warnings, automatch flags) from their XML.</summary>
    Friend Shared Function LoadProcessSettings(ByVal fileName As String) As ProcessSettings
        Return ProcessConfig.GetProcessSettings(XDocument.Load(fileName))
    End Function

    Friend Shared Function ProcessSettingsPath() As String
        Return Path.Combine(Path.GetDirectoryName(GetType(frmBankRec).Assembly.Location), ProcessSettingsFile)
    End Function

    ''' <summary>
    ''' Fills the company's checkbooks (CM00100), the GP filter (None, Unlinked, the GP transaction
    ''' types) and the bank filter (All, Unlinked, the bank type codes).
    ''' </summary>
    Friend Sub FillChoices()
        _filling = True
        Try
            ddlCheckbookID.Items.Clear()
            DDLGPFilter.Items.Clear()
            DDLBankFilter.Items.Clear()
            DDLGPFilter.Items.Add(RestrictionTypesGP.None.ToString())
            DDLGPFilter.Items.Add(TWO.Shared.Common.GetEnumDescription(RestrictionGPTypes.Unlinked))
            DDLGPFilter.Items.AddRange(_mainWindow.populateGPFilterBy().Values.ToArray())
            DDLBankFilter.Items.Add(TWO.Shared.Common.GetEnumDescription(RestrictionBankTypes.All))
            DDLBankFilter.Items.Add(TWO.Shared.Common.GetEnumDescription(RestrictionBankTypes.Unlinked))
            Using conn = CType(_connection.Clone(), TWO.Connection.Connection)
                Using db As New CompanyDataDataContext(Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                    conn.dbConnect(db)
                    If db.existsCheckbookIDs() Then
                        ddlCheckbookID.Items.AddRange((From c In db.getCheckbookIDs() Order By c.CHEKBKID Select c.CHEKBKID.Trim()).ToArray())
                    End If
                    If db.existsBankTrxType() Then
                        DDLBankFilter.Items.AddRange((From t In db.getBankTrxType() Select t.TRXTYPESTRING.Trim()).ToArray())
                    End If
                End Using
            End Using
            DDLGPFilter.SelectedIndex = 0
            DDLBankFilter.SelectedIndex = 0
        Finally
            _filling = False
        End Try
    End Sub

    ''' <summary>
    ''' Shows the checkbook's description, GL account and last reconciliation. Its open
    ''' reconciliation, if any, comes back into the header and both lists; otherwise the header
    ''' is left for the user to fill and Load starts the reconciliation. Returns False when another
    ''' user is reconciling the checkbook.
    ''' </summary>
    Friend Function PickCheckbook(ByVal checkbookID As String) As Boolean
        _listsLoaded = False
        _mainWindow.ClearWindow(Me)
        ClearReconciliationPanel()
        Using conn = CType(_connection.Clone(), TWO.Connection.Connection)
            Using db As New CompanyDataDataContext(Security.ConvertToUnsecureString(conn.SecuredConnectionString))
                conn.dbConnect(db)
                Dim checkbook = db.getCheckbookIDs(checkbookID).Single()
                CheckBookDesc.Text = checkbook.DSCRIPTN.Trim()
                txtAccountNumber.Text = If(db.existsAccountIndex(checkbook.ACTINDX), db.getAccountNumber(checkbook.ACTINDX), String.Empty)
            End Using
        End Using
        Using cm As New CM20500Handler With {.ConnCls = CType(_connection.Clone(), TWO.Connection.Connection)}
            Dim last = cm.getGPLastBankRecInfo(checkbookID)
            dtLastReconcileDate.Value = last.LastReconDate
            txtReconPriorBalance.Value = last.LastReconBalance
        End Using

        Dim activeUser = _mainWindow.existsCheckbookActivity(checkbookID)
        If activeUser IsNot Nothing AndAlso Not String.Equals(activeUser, _connection.User.Trim(), StringComparison.OrdinalIgnoreCase) Then
            StatusBarGP.Text = String.Format("Checkbook {0} is being reconciled by {1}.", checkbookID, activeUser)
            Return False
        End If

        _openReconciliation = _mainWindow.CheckForExistingImport(checkbookID, Me, StatusBarGP)
        If _openReconciliation Then
            FillLists()
        Else
            dtStatementEndDate.Value = Date.Today
            dtCutoffDate.Value = Date.Today
            StatusBarGP.Text = "Enter the statement date, the cutoff date and the bank ending balance, then Load."
        End If
        Return True
    End Function

    ''' <summary>
    ''' Starts the checkbook's reconciliation from the header when none is open, saves the header
    ''' (statement date, cutoff date, ending balance) and fills both lists.
    ''' </summary>
    Friend Sub LoadReconciliation()
        Dim checkbookID = CStr(ddlCheckbookID.SelectedItem)
        If String.IsNullOrEmpty(checkbookID) Then Return
        _mainWindow.copyFromWindowToWindowBuffer(_mainWindow.CM20500WindowBuffer, Me, WindowNames.MainWindow)
        If Not _openReconciliation Then
            _mainWindow.ReserveReconciliation(checkbookID, dtCutoffDate.Value.Date)
            _openReconciliation = True
        End If
        _mainWindow.SaveBankRecHeader(Me)
        FillLists()
    End Sub

    ''' <summary>
    ''' Fills the GP list with the ERP's transactions up to the cutoff date and the bank list with the
    ''' imported lines up to the statement date, each with its filter, and their totals.
    ''' </summary>
    Friend Sub FillLists()
        Dim checkbookID = CStr(ddlCheckbookID.SelectedItem)
        ReconciliationInfo = New Reconciliation With {.Reconum = _mainWindow.getReconum(checkbookID),
            .CutoffDateGP = dtCutoffDate.Value.Date, .CutoffDateBank = dtStatementEndDate.Value.Date,
            .BankEndingBalance = BankEndingBalance.Value, .CheckbookAccountNumber = txtAccountNumber.Text}
        StatusBarGP.Text = String.Empty
        StatusBarBank.Text = String.Empty
        FillGPList()
        FillBankList()
        _listsLoaded = True
        PopulateReconciliation()
    End Sub

    Private Sub FillGPList()
        DragNDropListViewGP.ListViewItemSorter = Nothing
        _mainWindow.PopulateGPListview(CStr(ddlCheckbookID.SelectedItem), DragNDropListViewGP, Me, FilterTypes.All,
            CStr(DDLGPFilter.SelectedItem), ReconciliationInfo, StatusBarGP, ReconciliationInfo)
        _gpSortStates = MainWindow.ClearSortStates(_gpSortStates, DragNDropListViewGP)
        _mainWindow.SetTotals(DragNDropListViewGP, Me, True)
    End Sub

    Private Sub FillBankList()
        DragAndDropListViewBank.ListViewItemSorter = Nothing
        _mainWindow.PopulateBankListview(CStr(ddlCheckbookID.SelectedItem), Me, DragAndDropListViewBank, FilterTypes.All,
            ReconciliationInfo, _bankListState)
        _bankSortStates = MainWindow.ClearSortStates(_bankSortStates, DragAndDropListViewBank)
        _mainWindow.SetTotals(DragAndDropListViewBank, Me, False)
    End Sub

    ''' <summary>Runs a window action; a failure shows on the status bar.</summary>
    Private Sub Attempt(ByVal action As Action, ByVal statusbar As StatusBar)
        Try
            Cursor = Cursors.WaitCursor
            action()
        Catch ex As Exception
            statusbar.Text = ex.Message
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#Region "Triggers"
    Private Sub ddlCheckbookID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ddlCheckbookID.SelectedIndexChanged
        If _filling OrElse ddlCheckbookID.SelectedItem Is Nothing Then Return
        Attempt(Sub() PickCheckbook(CStr(ddlCheckbookID.SelectedItem)), StatusBarGP)
    End Sub

    Private Sub btnLoadReconciliation_Click(sender As Object, e As EventArgs) Handles btnLoadReconciliation.Click
        Attempt(AddressOf LoadReconciliation, StatusBarGP)
    End Sub

    Private Sub DDLGPFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DDLGPFilter.SelectedIndexChanged
        If _filling OrElse Not _listsLoaded Then Return
        Attempt(AddressOf FillGPList, StatusBarGP)
    End Sub

    Private Sub DDLBankFilter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles DDLBankFilter.SelectedIndexChanged
        If _filling OrElse Not _listsLoaded Then Return
        Attempt(AddressOf FillBankList, StatusBarBank)
    End Sub

    Friend Sub DragNDropListViewGP_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles DragNDropListViewGP.ColumnClick
        If _gpSortStates Is Nothing Then Return
        Dim list = DragNDropListViewGP
        Attempt(Sub() _mainWindow.ManageGPSortStates(sender, e, _gpSortStates, list, _gpSortManager, StatusBarGP), StatusBarGP)
    End Sub

    Friend Sub DragAndDropListViewBank_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles DragAndDropListViewBank.ColumnClick
        If _bankSortStates Is Nothing Then Return
        Dim list = DragAndDropListViewBank
        Attempt(Sub() _mainWindow.ManageBankSortStates(sender, e, _bankSortStates, list, _bankSortManager, StatusBarBank), StatusBarBank)
    End Sub

    Private Sub DragNDropListViewGP_Totals(sender As Object, e As EventArgs) Handles DragNDropListViewGP.SelectedIndexChanged, DragNDropListViewGP.ItemChecked
        If _listsLoaded Then _mainWindow.SetTotals(DragNDropListViewGP, Me, True)
    End Sub

    Private Sub DragAndDropListViewBank_Totals(sender As Object, e As EventArgs) Handles DragAndDropListViewBank.SelectedIndexChanged, DragAndDropListViewBank.ItemChecked
        If _listsLoaded Then _mainWindow.SetTotals(DragAndDropListViewBank, Me, False)
    End Sub
#End Region

End Class
