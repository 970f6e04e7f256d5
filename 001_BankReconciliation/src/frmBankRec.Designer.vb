<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBankRec
    Inherits DevComponents.DotNetBar.RibbonForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBankRec))
        Me.lblCheckbookID = New System.Windows.Forms.Label()
        Me.ddlCheckbookID = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.CheckBookDesc = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblAccountNumber = New System.Windows.Forms.Label()
        Me.txtAccountNumber = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblStatementEndDate = New System.Windows.Forms.Label()
        Me.dtStatementEndDate = New System.Windows.Forms.DateTimePicker()
        Me.lblCutoffDate = New System.Windows.Forms.Label()
        Me.dtCutoffDate = New System.Windows.Forms.DateTimePicker()
        Me.lblBankEndingBalance = New System.Windows.Forms.Label()
        Me.BankEndingBalance = New BankReconciliation.GPStyleNumericField()
        Me.lblLastReconcileDate = New System.Windows.Forms.Label()
        Me.dtLastReconcileDate = New System.Windows.Forms.DateTimePicker()
        Me.PanelGP = New System.Windows.Forms.Panel()
        Me.DragNDropListViewGP = New BankReconciliation.DragNDrop.DragAndDropListView()
        Me.PanelHeaderGP = New System.Windows.Forms.Panel()
        Me.lblGPList = New System.Windows.Forms.Label()
        Me.StatusBarGP = New System.Windows.Forms.StatusBar()
        Me.PanelBank = New System.Windows.Forms.Panel()
        Me.DragAndDropListViewBank = New BankReconciliation.DragNDrop.DragAndDropListView()
        Me.PanelHeaderBank = New System.Windows.Forms.Panel()
        Me.lblBankList = New System.Windows.Forms.Label()
        Me.lblBankFilter = New System.Windows.Forms.Label()
        Me.DDLBankFilter = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.btnImport = New DevComponents.DotNetBar.ButtonX()
        Me.btnImportHistory = New DevComponents.DotNetBar.ButtonX()
        Me.btnMatch = New DevComponents.DotNetBar.ButtonX()
        Me.btnUnmatch = New DevComponents.DotNetBar.ButtonX()
        Me.lblGPFilter = New System.Windows.Forms.Label()
        Me.DDLGPFilter = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.btnLoadReconciliation = New DevComponents.DotNetBar.ButtonX()
        Me.StatusBarBank = New System.Windows.Forms.StatusBar()
        Me.lblDepositsGP = New System.Windows.Forms.Label()
        Me.lblPaymentsGP = New System.Windows.Forms.Label()
        Me.lblClearedGP = New System.Windows.Forms.Label()
        Me.txtClearedItemCountDepGP = New BankReconciliation.GPStyleNumericField()
        Me.txtClearedTotalsDepGP = New BankReconciliation.GPStyleNumericField()
        Me.txtClearedItemCountPmtsGP = New BankReconciliation.GPStyleNumericField()
        Me.txtClearedTotalsPmtsGP = New BankReconciliation.GPStyleNumericField()
        Me.lblSelectedGP = New System.Windows.Forms.Label()
        Me.txtSelectedItemCountDepGP = New BankReconciliation.GPStyleNumericField()
        Me.txtSelectedItemTotalsDepGP = New BankReconciliation.GPStyleNumericField()
        Me.txtSelectedItemCountPmtsGP = New BankReconciliation.GPStyleNumericField()
        Me.txtSelectedItemTotalsPmtsGP = New BankReconciliation.GPStyleNumericField()
        Me.lblDepositsBK = New System.Windows.Forms.Label()
        Me.lblPaymentsBK = New System.Windows.Forms.Label()
        Me.lblClearedBK = New System.Windows.Forms.Label()
        Me.txtClearedItemCountDepBK = New BankReconciliation.GPStyleNumericField()
        Me.txtClearedTotalsDepBK = New BankReconciliation.GPStyleNumericField()
        Me.txtClearedItemCountPmtBK = New BankReconciliation.GPStyleNumericField()
        Me.txtClearedTotalsPmtBK = New BankReconciliation.GPStyleNumericField()
        Me.lblSelectedBK = New System.Windows.Forms.Label()
        Me.txtSelectedItemCountDepBK = New BankReconciliation.GPStyleNumericField()
        Me.txtSelectedItemTotalsDepBK = New BankReconciliation.GPStyleNumericField()
        Me.txtSelectedItemCountPmtBK = New BankReconciliation.GPStyleNumericField()
        Me.txtSelectedItemTotalsPmtBK = New BankReconciliation.GPStyleNumericField()
        Me.lblDifference = New System.Windows.Forms.Label()
        Me.txtDepositsDifference = New BankReconciliation.GPStyleNumericField()
        Me.txtPaymentsDifference = New BankReconciliation.GPStyleNumericField()
        Me.PanelExReconciliation = New DevComponents.DotNetBar.PanelEx()
        Me.btnReconcile = New DevComponents.DotNetBar.ButtonX()
        Me.btnDeleteReconciliation = New DevComponents.DotNetBar.ButtonX()
        Me.lblReconPriorBalance = New System.Windows.Forms.Label()
        Me.txtReconPriorBalance = New BankReconciliation.GPStyleNumericField()
        Me.lblReconClearedGPPayments = New System.Windows.Forms.Label()
        Me.txtReconClearedGPPayments = New BankReconciliation.GPStyleNumericField()
        Me.lblReconClearedGPDeposits = New System.Windows.Forms.Label()
        Me.txtReconClearedGPDeposits = New BankReconciliation.GPStyleNumericField()
        Me.lblReconClearedGPAdjustments = New System.Windows.Forms.Label()
        Me.txtReconClearedGPAdjustments = New BankReconciliation.GPStyleNumericField()
        Me.lblReconGPAdjustedBalance = New System.Windows.Forms.Label()
        Me.txtReconGPAdjustedBalance = New BankReconciliation.GPStyleNumericField()
        Me.lblReconBKPriorBalance = New System.Windows.Forms.Label()
        Me.txtReconBKPriorBalance = New BankReconciliation.GPStyleNumericField()
        Me.lblReconBKClearedPayments = New System.Windows.Forms.Label()
        Me.txtReconBKClearedPayments = New BankReconciliation.GPStyleNumericField()
        Me.lblReconBKClearedDeposits = New System.Windows.Forms.Label()
        Me.txtReconBKClearedDeposits = New BankReconciliation.GPStyleNumericField()
        Me.lblReconBKUnclearedItems = New System.Windows.Forms.Label()
        Me.txtReconBKUnclearedItems = New BankReconciliation.GPStyleNumericField()
        Me.lblReconBKAdjustedBalance = New System.Windows.Forms.Label()
        Me.txtReconBKAdjustedBalance = New BankReconciliation.GPStyleNumericField()
        Me.lblBankStatmentBalanceMirror = New System.Windows.Forms.Label()
        Me.txtBankStatmentBalanceMirror = New BankReconciliation.GPStyleNumericField()
        Me.lblAdjustedBankDifference = New System.Windows.Forms.Label()
        Me.txtAdjustedBankDifference = New BankReconciliation.GPStyleNumericField()
        Me.lblReconBKAdjustedBalanceMirror = New System.Windows.Forms.Label()
        Me.txtReconBKAdjustedBalanceMirror = New BankReconciliation.GPStyleNumericField()
        Me.lblAdjBalancesDifference = New System.Windows.Forms.Label()
        Me.txtAdjBalancesDifference = New BankReconciliation.GPStyleNumericField()
        Me.PanelGP.SuspendLayout()
        Me.PanelHeaderGP.SuspendLayout()
        Me.PanelBank.SuspendLayout()
        Me.PanelHeaderBank.SuspendLayout()
        Me.PanelExReconciliation.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCheckbookID
        '
        Me.lblCheckbookID.Location = New System.Drawing.Point(10, 13)
        Me.lblCheckbookID.Size = New System.Drawing.Size(95, 17)
        Me.lblCheckbookID.Text = "Checkbook ID"
        Me.lblCheckbookID.Name = "lblCheckbookID"
        '
        'ddlCheckbookID
        '
        Me.ddlCheckbookID.Location = New System.Drawing.Point(110, 10)
        Me.ddlCheckbookID.Size = New System.Drawing.Size(160, 21)
        Me.ddlCheckbookID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCheckbookID.Name = "ddlCheckbookID"
        Me.ddlCheckbookID.TabIndex = 0
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(285, 13)
        Me.lblDescription.Size = New System.Drawing.Size(75, 17)
        Me.lblDescription.Text = "Description"
        Me.lblDescription.Name = "lblDescription"
        '
        'CheckBookDesc
        '
        Me.CheckBookDesc.Location = New System.Drawing.Point(365, 10)
        Me.CheckBookDesc.Size = New System.Drawing.Size(260, 20)
        Me.CheckBookDesc.ReadOnly = True
        Me.CheckBookDesc.Name = "CheckBookDesc"
        Me.CheckBookDesc.TabIndex = 1
        '
        'lblAccountNumber
        '
        Me.lblAccountNumber.Location = New System.Drawing.Point(640, 13)
        Me.lblAccountNumber.Size = New System.Drawing.Size(60, 17)
        Me.lblAccountNumber.Text = "Account"
        Me.lblAccountNumber.Name = "lblAccountNumber"
        '
        'txtAccountNumber
        '
        Me.txtAccountNumber.Location = New System.Drawing.Point(705, 10)
        Me.txtAccountNumber.Size = New System.Drawing.Size(220, 20)
        Me.txtAccountNumber.ReadOnly = True
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.TabIndex = 2
        '
        'lblStatementEndDate
        '
        Me.lblStatementEndDate.Location = New System.Drawing.Point(10, 43)
        Me.lblStatementEndDate.Size = New System.Drawing.Size(95, 17)
        Me.lblStatementEndDate.Text = "Statement Date"
        Me.lblStatementEndDate.Name = "lblStatementEndDate"
        '
        'dtStatementEndDate
        '
        Me.dtStatementEndDate.Location = New System.Drawing.Point(110, 40)
        Me.dtStatementEndDate.Size = New System.Drawing.Size(160, 20)
        Me.dtStatementEndDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtStatementEndDate.Enabled = True
        Me.dtStatementEndDate.Name = "dtStatementEndDate"
        Me.dtStatementEndDate.TabIndex = 3
        '
        'lblCutoffDate
        '
        Me.lblCutoffDate.Location = New System.Drawing.Point(285, 43)
        Me.lblCutoffDate.Size = New System.Drawing.Size(75, 17)
        Me.lblCutoffDate.Text = "Cutoff Date"
        Me.lblCutoffDate.Name = "lblCutoffDate"
        '
        'dtCutoffDate
        '
        Me.dtCutoffDate.Location = New System.Drawing.Point(365, 40)
        Me.dtCutoffDate.Size = New System.Drawing.Size(120, 20)
        Me.dtCutoffDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtCutoffDate.Enabled = True
        Me.dtCutoffDate.Name = "dtCutoffDate"
        Me.dtCutoffDate.TabIndex = 4
        '
        'lblBankEndingBalance
        '
        Me.lblBankEndingBalance.Location = New System.Drawing.Point(500, 43)
        Me.lblBankEndingBalance.Size = New System.Drawing.Size(125, 17)
        Me.lblBankEndingBalance.Text = "Bank Ending Balance"
        Me.lblBankEndingBalance.Name = "lblBankEndingBalance"
        '
        'BankEndingBalance
        '
        Me.BankEndingBalance.Location = New System.Drawing.Point(630, 40)
        Me.BankEndingBalance.Size = New System.Drawing.Size(130, 20)
        Me.BankEndingBalance.NumberOfDecimalPlaces = 2
        Me.BankEndingBalance.ReadOnly = False
        Me.BankEndingBalance.Name = "BankEndingBalance"
        Me.BankEndingBalance.TabIndex = 5
        '
        'lblLastReconcileDate
        '
        Me.lblLastReconcileDate.Location = New System.Drawing.Point(780, 43)
        Me.lblLastReconcileDate.Size = New System.Drawing.Size(95, 17)
        Me.lblLastReconcileDate.Text = "Last Reconciled"
        Me.lblLastReconcileDate.Name = "lblLastReconcileDate"
        '
        'dtLastReconcileDate
        '
        Me.dtLastReconcileDate.Location = New System.Drawing.Point(880, 40)
        Me.dtLastReconcileDate.Size = New System.Drawing.Size(120, 20)
        Me.dtLastReconcileDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtLastReconcileDate.Enabled = False
        Me.dtLastReconcileDate.Name = "dtLastReconcileDate"
        Me.dtLastReconcileDate.TabIndex = 6
        '
        'PanelGP
        '
        Me.PanelGP.Location = New System.Drawing.Point(10, 72)
        Me.PanelGP.Size = New System.Drawing.Size(575, 385)
        Me.PanelGP.Name = "PanelGP"
        Me.PanelGP.Controls.Add(Me.DragNDropListViewGP)
        Me.PanelGP.Controls.Add(Me.PanelHeaderGP)
        Me.PanelGP.Controls.Add(Me.StatusBarGP)
        '
        'DragNDropListViewGP
        '
        Me.DragNDropListViewGP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DragNDropListViewGP.View = System.Windows.Forms.View.Details
        Me.DragNDropListViewGP.FullRowSelect = True
        Me.DragNDropListViewGP.CheckBoxes = True
        Me.DragNDropListViewGP.HideSelection = False
        Me.DragNDropListViewGP.Name = "DragNDropListViewGP"
        Me.DragNDropListViewGP.TabIndex = 7
        '
        'PanelHeaderGP
        '
        Me.PanelHeaderGP.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeaderGP.Size = New System.Drawing.Size(575, 26)
        Me.PanelHeaderGP.Name = "PanelHeaderGP"
        Me.PanelHeaderGP.Controls.Add(Me.btnMatch)
        Me.PanelHeaderGP.Controls.Add(Me.btnUnmatch)
        Me.PanelHeaderGP.Controls.Add(Me.lblGPList)
        Me.PanelHeaderGP.Controls.Add(Me.lblGPFilter)
        Me.PanelHeaderGP.Controls.Add(Me.DDLGPFilter)
        '
        'lblGPList
        '
        Me.lblGPList.Location = New System.Drawing.Point(0, 5)
        Me.lblGPList.Size = New System.Drawing.Size(250, 17)
        Me.lblGPList.Text = "Dynamics GP transactions"
        Me.lblGPList.Name = "lblGPList"
        '
        'StatusBarGP
        '
        Me.StatusBarGP.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBarGP.Size = New System.Drawing.Size(575, 22)
        Me.StatusBarGP.Name = "StatusBarGP"
        '
        'PanelBank
        '
        Me.PanelBank.Location = New System.Drawing.Point(595, 72)
        Me.PanelBank.Size = New System.Drawing.Size(575, 385)
        Me.PanelBank.Name = "PanelBank"
        Me.PanelBank.Controls.Add(Me.DragAndDropListViewBank)
        Me.PanelBank.Controls.Add(Me.PanelHeaderBank)
        Me.PanelBank.Controls.Add(Me.StatusBarBank)
        '
        'DragAndDropListViewBank
        '
        Me.DragAndDropListViewBank.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DragAndDropListViewBank.View = System.Windows.Forms.View.Details
        Me.DragAndDropListViewBank.FullRowSelect = True
        Me.DragAndDropListViewBank.CheckBoxes = True
        Me.DragAndDropListViewBank.HideSelection = False
        Me.DragAndDropListViewBank.Name = "DragAndDropListViewBank"
        Me.DragAndDropListViewBank.TabIndex = 8
        '
        'PanelHeaderBank
        '
        Me.PanelHeaderBank.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeaderBank.Size = New System.Drawing.Size(575, 26)
        Me.PanelHeaderBank.Name = "PanelHeaderBank"
        Me.PanelHeaderBank.Controls.Add(Me.btnImport)
        Me.PanelHeaderBank.Controls.Add(Me.btnImportHistory)
        Me.PanelHeaderBank.Controls.Add(Me.lblBankList)
        Me.PanelHeaderBank.Controls.Add(Me.lblBankFilter)
        Me.PanelHeaderBank.Controls.Add(Me.DDLBankFilter)
        '
        'lblBankList
        '
        Me.lblBankList.Location = New System.Drawing.Point(0, 5)
        Me.lblBankList.Size = New System.Drawing.Size(250, 17)
        Me.lblBankList.Text = "Bank transactions"
        Me.lblBankList.Name = "lblBankList"
        '
        'lblBankFilter
        '
        Me.lblBankFilter.Location = New System.Drawing.Point(330, 5)
        Me.lblBankFilter.Size = New System.Drawing.Size(40, 17)
        Me.lblBankFilter.Text = "Filter"
        Me.lblBankFilter.Name = "lblBankFilter"
        '
        'DDLBankFilter
        '
        Me.DDLBankFilter.Location = New System.Drawing.Point(375, 2)
        Me.DDLBankFilter.Size = New System.Drawing.Size(200, 21)
        Me.DDLBankFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DDLBankFilter.Name = "DDLBankFilter"
        Me.DDLBankFilter.TabIndex = 9
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(150, 2)
        Me.btnImport.Size = New System.Drawing.Size(80, 22)
        Me.btnImport.Text = "Import..."
        Me.btnImport.Name = "btnImport"
        '
        'btnImportHistory
        '
        Me.btnImportHistory.Location = New System.Drawing.Point(235, 2)
        Me.btnImportHistory.Size = New System.Drawing.Size(85, 22)
        Me.btnImportHistory.Text = "History..."
        Me.btnImportHistory.Name = "btnImportHistory"
        '
        'btnMatch
        '
        Me.btnMatch.Location = New System.Drawing.Point(150, 2)
        Me.btnMatch.Size = New System.Drawing.Size(80, 22)
        Me.btnMatch.Text = "Match"
        Me.btnMatch.Name = "btnMatch"
        '
        'btnUnmatch
        '
        Me.btnUnmatch.Location = New System.Drawing.Point(235, 2)
        Me.btnUnmatch.Size = New System.Drawing.Size(85, 22)
        Me.btnUnmatch.Text = "Unmatch"
        Me.btnUnmatch.Name = "btnUnmatch"
        '
        'lblGPFilter
        '
        Me.lblGPFilter.Location = New System.Drawing.Point(330, 5)
        Me.lblGPFilter.Size = New System.Drawing.Size(40, 17)
        Me.lblGPFilter.Text = "Filter"
        Me.lblGPFilter.Name = "lblGPFilter"
        '
        'DDLGPFilter
        '
        Me.DDLGPFilter.Location = New System.Drawing.Point(375, 2)
        Me.DDLGPFilter.Size = New System.Drawing.Size(200, 21)
        Me.DDLGPFilter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DDLGPFilter.Name = "DDLGPFilter"
        Me.DDLGPFilter.TabIndex = 10
        '
        'btnLoadReconciliation
        '
        Me.btnLoadReconciliation.Location = New System.Drawing.Point(1010, 38)
        Me.btnLoadReconciliation.Size = New System.Drawing.Size(90, 24)
        Me.btnLoadReconciliation.Text = "Load"
        Me.btnLoadReconciliation.Name = "btnLoadReconciliation"
        Me.btnLoadReconciliation.TabIndex = 11
        '
        'StatusBarBank
        '
        Me.StatusBarBank.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBarBank.Size = New System.Drawing.Size(575, 22)
        Me.StatusBarBank.Name = "StatusBarBank"
        '
        'lblDepositsGP
        '
        Me.lblDepositsGP.Location = New System.Drawing.Point(85, 463)
        Me.lblDepositsGP.Size = New System.Drawing.Size(180, 17)
        Me.lblDepositsGP.Text = "Deposits"
        Me.lblDepositsGP.Name = "lblDepositsGP"
        '
        'lblPaymentsGP
        '
        Me.lblPaymentsGP.Location = New System.Drawing.Point(310, 463)
        Me.lblPaymentsGP.Size = New System.Drawing.Size(180, 17)
        Me.lblPaymentsGP.Text = "Payments"
        Me.lblPaymentsGP.Name = "lblPaymentsGP"
        '
        'lblClearedGP
        '
        Me.lblClearedGP.Location = New System.Drawing.Point(10, 485)
        Me.lblClearedGP.Size = New System.Drawing.Size(70, 17)
        Me.lblClearedGP.Text = "Cleared"
        Me.lblClearedGP.Name = "lblClearedGP"
        '
        'txtClearedItemCountDepGP
        '
        Me.txtClearedItemCountDepGP.Location = New System.Drawing.Point(85, 482)
        Me.txtClearedItemCountDepGP.Size = New System.Drawing.Size(60, 20)
        Me.txtClearedItemCountDepGP.NumberOfDecimalPlaces = 0
        Me.txtClearedItemCountDepGP.ReadOnly = True
        Me.txtClearedItemCountDepGP.Name = "txtClearedItemCountDepGP"
        Me.txtClearedItemCountDepGP.TabIndex = 10
        '
        'txtClearedTotalsDepGP
        '
        Me.txtClearedTotalsDepGP.Location = New System.Drawing.Point(150, 482)
        Me.txtClearedTotalsDepGP.Size = New System.Drawing.Size(110, 20)
        Me.txtClearedTotalsDepGP.NumberOfDecimalPlaces = 2
        Me.txtClearedTotalsDepGP.ReadOnly = True
        Me.txtClearedTotalsDepGP.Name = "txtClearedTotalsDepGP"
        Me.txtClearedTotalsDepGP.TabIndex = 11
        '
        'txtClearedItemCountPmtsGP
        '
        Me.txtClearedItemCountPmtsGP.Location = New System.Drawing.Point(310, 482)
        Me.txtClearedItemCountPmtsGP.Size = New System.Drawing.Size(60, 20)
        Me.txtClearedItemCountPmtsGP.NumberOfDecimalPlaces = 0
        Me.txtClearedItemCountPmtsGP.ReadOnly = True
        Me.txtClearedItemCountPmtsGP.Name = "txtClearedItemCountPmtsGP"
        Me.txtClearedItemCountPmtsGP.TabIndex = 12
        '
        'txtClearedTotalsPmtsGP
        '
        Me.txtClearedTotalsPmtsGP.Location = New System.Drawing.Point(375, 482)
        Me.txtClearedTotalsPmtsGP.Size = New System.Drawing.Size(110, 20)
        Me.txtClearedTotalsPmtsGP.NumberOfDecimalPlaces = 2
        Me.txtClearedTotalsPmtsGP.ReadOnly = True
        Me.txtClearedTotalsPmtsGP.Name = "txtClearedTotalsPmtsGP"
        Me.txtClearedTotalsPmtsGP.TabIndex = 13
        '
        'lblSelectedGP
        '
        Me.lblSelectedGP.Location = New System.Drawing.Point(10, 509)
        Me.lblSelectedGP.Size = New System.Drawing.Size(70, 17)
        Me.lblSelectedGP.Text = "Selected"
        Me.lblSelectedGP.Name = "lblSelectedGP"
        '
        'txtSelectedItemCountDepGP
        '
        Me.txtSelectedItemCountDepGP.Location = New System.Drawing.Point(85, 506)
        Me.txtSelectedItemCountDepGP.Size = New System.Drawing.Size(60, 20)
        Me.txtSelectedItemCountDepGP.NumberOfDecimalPlaces = 0
        Me.txtSelectedItemCountDepGP.ReadOnly = True
        Me.txtSelectedItemCountDepGP.Name = "txtSelectedItemCountDepGP"
        Me.txtSelectedItemCountDepGP.TabIndex = 14
        '
        'txtSelectedItemTotalsDepGP
        '
        Me.txtSelectedItemTotalsDepGP.Location = New System.Drawing.Point(150, 506)
        Me.txtSelectedItemTotalsDepGP.Size = New System.Drawing.Size(110, 20)
        Me.txtSelectedItemTotalsDepGP.NumberOfDecimalPlaces = 2
        Me.txtSelectedItemTotalsDepGP.ReadOnly = True
        Me.txtSelectedItemTotalsDepGP.Name = "txtSelectedItemTotalsDepGP"
        Me.txtSelectedItemTotalsDepGP.TabIndex = 15
        '
        'txtSelectedItemCountPmtsGP
        '
        Me.txtSelectedItemCountPmtsGP.Location = New System.Drawing.Point(310, 506)
        Me.txtSelectedItemCountPmtsGP.Size = New System.Drawing.Size(60, 20)
        Me.txtSelectedItemCountPmtsGP.NumberOfDecimalPlaces = 0
        Me.txtSelectedItemCountPmtsGP.ReadOnly = True
        Me.txtSelectedItemCountPmtsGP.Name = "txtSelectedItemCountPmtsGP"
        Me.txtSelectedItemCountPmtsGP.TabIndex = 16
        '
        'txtSelectedItemTotalsPmtsGP
        '
        Me.txtSelectedItemTotalsPmtsGP.Location = New System.Drawing.Point(375, 506)
        Me.txtSelectedItemTotalsPmtsGP.Size = New System.Drawing.Size(110, 20)
        Me.txtSelectedItemTotalsPmtsGP.NumberOfDecimalPlaces = 2
        Me.txtSelectedItemTotalsPmtsGP.ReadOnly = True
        Me.txtSelectedItemTotalsPmtsGP.Name = "txtSelectedItemTotalsPmtsGP"
        Me.txtSelectedItemTotalsPmtsGP.TabIndex = 17
        '
        'lblDepositsBK
        '
        Me.lblDepositsBK.Location = New System.Drawing.Point(670, 463)
        Me.lblDepositsBK.Size = New System.Drawing.Size(180, 17)
        Me.lblDepositsBK.Text = "Deposits"
        Me.lblDepositsBK.Name = "lblDepositsBK"
        '
        'lblPaymentsBK
        '
        Me.lblPaymentsBK.Location = New System.Drawing.Point(895, 463)
        Me.lblPaymentsBK.Size = New System.Drawing.Size(180, 17)
        Me.lblPaymentsBK.Text = "Payments"
        Me.lblPaymentsBK.Name = "lblPaymentsBK"
        '
        'lblClearedBK
        '
        Me.lblClearedBK.Location = New System.Drawing.Point(595, 485)
        Me.lblClearedBK.Size = New System.Drawing.Size(70, 17)
        Me.lblClearedBK.Text = "Cleared"
        Me.lblClearedBK.Name = "lblClearedBK"
        '
        'txtClearedItemCountDepBK
        '
        Me.txtClearedItemCountDepBK.Location = New System.Drawing.Point(670, 482)
        Me.txtClearedItemCountDepBK.Size = New System.Drawing.Size(60, 20)
        Me.txtClearedItemCountDepBK.NumberOfDecimalPlaces = 0
        Me.txtClearedItemCountDepBK.ReadOnly = True
        Me.txtClearedItemCountDepBK.Name = "txtClearedItemCountDepBK"
        Me.txtClearedItemCountDepBK.TabIndex = 18
        '
        'txtClearedTotalsDepBK
        '
        Me.txtClearedTotalsDepBK.Location = New System.Drawing.Point(735, 482)
        Me.txtClearedTotalsDepBK.Size = New System.Drawing.Size(110, 20)
        Me.txtClearedTotalsDepBK.NumberOfDecimalPlaces = 2
        Me.txtClearedTotalsDepBK.ReadOnly = True
        Me.txtClearedTotalsDepBK.Name = "txtClearedTotalsDepBK"
        Me.txtClearedTotalsDepBK.TabIndex = 19
        '
        'txtClearedItemCountPmtBK
        '
        Me.txtClearedItemCountPmtBK.Location = New System.Drawing.Point(895, 482)
        Me.txtClearedItemCountPmtBK.Size = New System.Drawing.Size(60, 20)
        Me.txtClearedItemCountPmtBK.NumberOfDecimalPlaces = 0
        Me.txtClearedItemCountPmtBK.ReadOnly = True
        Me.txtClearedItemCountPmtBK.Name = "txtClearedItemCountPmtBK"
        Me.txtClearedItemCountPmtBK.TabIndex = 20
        '
        'txtClearedTotalsPmtBK
        '
        Me.txtClearedTotalsPmtBK.Location = New System.Drawing.Point(960, 482)
        Me.txtClearedTotalsPmtBK.Size = New System.Drawing.Size(110, 20)
        Me.txtClearedTotalsPmtBK.NumberOfDecimalPlaces = 2
        Me.txtClearedTotalsPmtBK.ReadOnly = True
        Me.txtClearedTotalsPmtBK.Name = "txtClearedTotalsPmtBK"
        Me.txtClearedTotalsPmtBK.TabIndex = 21
        '
        'lblSelectedBK
        '
        Me.lblSelectedBK.Location = New System.Drawing.Point(595, 509)
        Me.lblSelectedBK.Size = New System.Drawing.Size(70, 17)
        Me.lblSelectedBK.Text = "Selected"
        Me.lblSelectedBK.Name = "lblSelectedBK"
        '
        'txtSelectedItemCountDepBK
        '
        Me.txtSelectedItemCountDepBK.Location = New System.Drawing.Point(670, 506)
        Me.txtSelectedItemCountDepBK.Size = New System.Drawing.Size(60, 20)
        Me.txtSelectedItemCountDepBK.NumberOfDecimalPlaces = 0
        Me.txtSelectedItemCountDepBK.ReadOnly = True
        Me.txtSelectedItemCountDepBK.Name = "txtSelectedItemCountDepBK"
        Me.txtSelectedItemCountDepBK.TabIndex = 22
        '
        'txtSelectedItemTotalsDepBK
        '
        Me.txtSelectedItemTotalsDepBK.Location = New System.Drawing.Point(735, 506)
        Me.txtSelectedItemTotalsDepBK.Size = New System.Drawing.Size(110, 20)
        Me.txtSelectedItemTotalsDepBK.NumberOfDecimalPlaces = 2
        Me.txtSelectedItemTotalsDepBK.ReadOnly = True
        Me.txtSelectedItemTotalsDepBK.Name = "txtSelectedItemTotalsDepBK"
        Me.txtSelectedItemTotalsDepBK.TabIndex = 23
        '
        'txtSelectedItemCountPmtBK
        '
        Me.txtSelectedItemCountPmtBK.Location = New System.Drawing.Point(895, 506)
        Me.txtSelectedItemCountPmtBK.Size = New System.Drawing.Size(60, 20)
        Me.txtSelectedItemCountPmtBK.NumberOfDecimalPlaces = 0
        Me.txtSelectedItemCountPmtBK.ReadOnly = True
        Me.txtSelectedItemCountPmtBK.Name = "txtSelectedItemCountPmtBK"
        Me.txtSelectedItemCountPmtBK.TabIndex = 24
        '
        'txtSelectedItemTotalsPmtBK
        '
        Me.txtSelectedItemTotalsPmtBK.Location = New System.Drawing.Point(960, 506)
        Me.txtSelectedItemTotalsPmtBK.Size = New System.Drawing.Size(110, 20)
        Me.txtSelectedItemTotalsPmtBK.NumberOfDecimalPlaces = 2
        Me.txtSelectedItemTotalsPmtBK.ReadOnly = True
        Me.txtSelectedItemTotalsPmtBK.Name = "txtSelectedItemTotalsPmtBK"
        Me.txtSelectedItemTotalsPmtBK.TabIndex = 25
        '
        'lblDifference
        '
        Me.lblDifference.Location = New System.Drawing.Point(595, 535)
        Me.lblDifference.Size = New System.Drawing.Size(140, 17)
        Me.lblDifference.Text = "Difference (GP - Bank)"
        Me.lblDifference.Name = "lblDifference"
        '
        'txtDepositsDifference
        '
        Me.txtDepositsDifference.Location = New System.Drawing.Point(735, 532)
        Me.txtDepositsDifference.Size = New System.Drawing.Size(110, 20)
        Me.txtDepositsDifference.NumberOfDecimalPlaces = 2
        Me.txtDepositsDifference.ReadOnly = True
        Me.txtDepositsDifference.Name = "txtDepositsDifference"
        Me.txtDepositsDifference.TabIndex = 26
        '
        'txtPaymentsDifference
        '
        Me.txtPaymentsDifference.Location = New System.Drawing.Point(960, 532)
        Me.txtPaymentsDifference.Size = New System.Drawing.Size(110, 20)
        Me.txtPaymentsDifference.NumberOfDecimalPlaces = 2
        Me.txtPaymentsDifference.ReadOnly = True
        Me.txtPaymentsDifference.Name = "txtPaymentsDifference"
        Me.txtPaymentsDifference.TabIndex = 27
        '
        'btnReconcile
        '
        Me.btnReconcile.Location = New System.Drawing.Point(1000, 8)
        Me.btnReconcile.Size = New System.Drawing.Size(140, 30)
        Me.btnReconcile.Name = "btnReconcile"
        Me.btnReconcile.Text = "Reconcile"
        Me.btnReconcile.TabIndex = 30
        '
        'btnDeleteReconciliation
        '
        Me.btnDeleteReconciliation.Location = New System.Drawing.Point(1000, 46)
        Me.btnDeleteReconciliation.Size = New System.Drawing.Size(140, 30)
        Me.btnDeleteReconciliation.Name = "btnDeleteReconciliation"
        Me.btnDeleteReconciliation.Text = "Delete Reconciliation"
        Me.btnDeleteReconciliation.TabIndex = 31
        '
        'PanelExReconciliation
        '
        Me.PanelExReconciliation.Location = New System.Drawing.Point(10, 562)
        Me.PanelExReconciliation.Size = New System.Drawing.Size(1160, 140)
        Me.PanelExReconciliation.Name = "PanelExReconciliation"
        Me.PanelExReconciliation.Controls.Add(Me.lblReconPriorBalance)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconPriorBalance)
        Me.PanelExReconciliation.Controls.Add(Me.lblReconClearedGPPayments)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconClearedGPPayments)
        Me.PanelExReconciliation.Controls.Add(Me.lblReconClearedGPDeposits)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconClearedGPDeposits)
        Me.PanelExReconciliation.Controls.Add(Me.lblReconClearedGPAdjustments)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconClearedGPAdjustments)
        Me.PanelExReconciliation.Controls.Add(Me.lblReconGPAdjustedBalance)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconGPAdjustedBalance)
        Me.PanelExReconciliation.Controls.Add(Me.lblReconBKPriorBalance)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconBKPriorBalance)
        Me.PanelExReconciliation.Controls.Add(Me.lblReconBKClearedPayments)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconBKClearedPayments)
        Me.PanelExReconciliation.Controls.Add(Me.lblReconBKClearedDeposits)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconBKClearedDeposits)
        Me.PanelExReconciliation.Controls.Add(Me.lblReconBKUnclearedItems)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconBKUnclearedItems)
        Me.PanelExReconciliation.Controls.Add(Me.lblReconBKAdjustedBalance)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconBKAdjustedBalance)
        Me.PanelExReconciliation.Controls.Add(Me.lblBankStatmentBalanceMirror)
        Me.PanelExReconciliation.Controls.Add(Me.txtBankStatmentBalanceMirror)
        Me.PanelExReconciliation.Controls.Add(Me.lblAdjustedBankDifference)
        Me.PanelExReconciliation.Controls.Add(Me.txtAdjustedBankDifference)
        Me.PanelExReconciliation.Controls.Add(Me.lblReconBKAdjustedBalanceMirror)
        Me.PanelExReconciliation.Controls.Add(Me.txtReconBKAdjustedBalanceMirror)
        Me.PanelExReconciliation.Controls.Add(Me.lblAdjBalancesDifference)
        Me.PanelExReconciliation.Controls.Add(Me.txtAdjBalancesDifference)
        Me.PanelExReconciliation.Controls.Add(Me.btnReconcile)
        Me.PanelExReconciliation.Controls.Add(Me.btnDeleteReconciliation)
        '
        'lblReconPriorBalance
        '
        Me.lblReconPriorBalance.Location = New System.Drawing.Point(10, 11)
        Me.lblReconPriorBalance.Size = New System.Drawing.Size(130, 17)
        Me.lblReconPriorBalance.Text = "Prior balance"
        Me.lblReconPriorBalance.Name = "lblReconPriorBalance"
        '
        'txtReconPriorBalance
        '
        Me.txtReconPriorBalance.Location = New System.Drawing.Point(145, 8)
        Me.txtReconPriorBalance.Size = New System.Drawing.Size(120, 20)
        Me.txtReconPriorBalance.NumberOfDecimalPlaces = 2
        Me.txtReconPriorBalance.ReadOnly = True
        Me.txtReconPriorBalance.Name = "txtReconPriorBalance"
        Me.txtReconPriorBalance.TabIndex = 28
        '
        'lblReconClearedGPPayments
        '
        Me.lblReconClearedGPPayments.Location = New System.Drawing.Point(10, 37)
        Me.lblReconClearedGPPayments.Size = New System.Drawing.Size(130, 17)
        Me.lblReconClearedGPPayments.Text = "Cleared payments"
        Me.lblReconClearedGPPayments.Name = "lblReconClearedGPPayments"
        '
        'txtReconClearedGPPayments
        '
        Me.txtReconClearedGPPayments.Location = New System.Drawing.Point(145, 34)
        Me.txtReconClearedGPPayments.Size = New System.Drawing.Size(120, 20)
        Me.txtReconClearedGPPayments.NumberOfDecimalPlaces = 2
        Me.txtReconClearedGPPayments.ReadOnly = True
        Me.txtReconClearedGPPayments.Name = "txtReconClearedGPPayments"
        Me.txtReconClearedGPPayments.TabIndex = 29
        '
        'lblReconClearedGPDeposits
        '
        Me.lblReconClearedGPDeposits.Location = New System.Drawing.Point(10, 63)
        Me.lblReconClearedGPDeposits.Size = New System.Drawing.Size(130, 17)
        Me.lblReconClearedGPDeposits.Text = "Cleared deposits"
        Me.lblReconClearedGPDeposits.Name = "lblReconClearedGPDeposits"
        '
        'txtReconClearedGPDeposits
        '
        Me.txtReconClearedGPDeposits.Location = New System.Drawing.Point(145, 60)
        Me.txtReconClearedGPDeposits.Size = New System.Drawing.Size(120, 20)
        Me.txtReconClearedGPDeposits.NumberOfDecimalPlaces = 2
        Me.txtReconClearedGPDeposits.ReadOnly = True
        Me.txtReconClearedGPDeposits.Name = "txtReconClearedGPDeposits"
        Me.txtReconClearedGPDeposits.TabIndex = 30
        '
        'lblReconClearedGPAdjustments
        '
        Me.lblReconClearedGPAdjustments.Location = New System.Drawing.Point(10, 89)
        Me.lblReconClearedGPAdjustments.Size = New System.Drawing.Size(130, 17)
        Me.lblReconClearedGPAdjustments.Text = "Adjustments"
        Me.lblReconClearedGPAdjustments.Name = "lblReconClearedGPAdjustments"
        '
        'txtReconClearedGPAdjustments
        '
        Me.txtReconClearedGPAdjustments.Location = New System.Drawing.Point(145, 86)
        Me.txtReconClearedGPAdjustments.Size = New System.Drawing.Size(120, 20)
        Me.txtReconClearedGPAdjustments.NumberOfDecimalPlaces = 2
        Me.txtReconClearedGPAdjustments.ReadOnly = True
        Me.txtReconClearedGPAdjustments.Name = "txtReconClearedGPAdjustments"
        Me.txtReconClearedGPAdjustments.TabIndex = 31
        '
        'lblReconGPAdjustedBalance
        '
        Me.lblReconGPAdjustedBalance.Location = New System.Drawing.Point(10, 115)
        Me.lblReconGPAdjustedBalance.Size = New System.Drawing.Size(130, 17)
        Me.lblReconGPAdjustedBalance.Text = "Adjusted balance"
        Me.lblReconGPAdjustedBalance.Name = "lblReconGPAdjustedBalance"
        '
        'txtReconGPAdjustedBalance
        '
        Me.txtReconGPAdjustedBalance.Location = New System.Drawing.Point(145, 112)
        Me.txtReconGPAdjustedBalance.Size = New System.Drawing.Size(120, 20)
        Me.txtReconGPAdjustedBalance.NumberOfDecimalPlaces = 2
        Me.txtReconGPAdjustedBalance.ReadOnly = True
        Me.txtReconGPAdjustedBalance.Name = "txtReconGPAdjustedBalance"
        Me.txtReconGPAdjustedBalance.TabIndex = 32
        '
        'lblReconBKPriorBalance
        '
        Me.lblReconBKPriorBalance.Location = New System.Drawing.Point(300, 11)
        Me.lblReconBKPriorBalance.Size = New System.Drawing.Size(130, 17)
        Me.lblReconBKPriorBalance.Text = "Bank prior balance"
        Me.lblReconBKPriorBalance.Name = "lblReconBKPriorBalance"
        '
        'txtReconBKPriorBalance
        '
        Me.txtReconBKPriorBalance.Location = New System.Drawing.Point(435, 8)
        Me.txtReconBKPriorBalance.Size = New System.Drawing.Size(120, 20)
        Me.txtReconBKPriorBalance.NumberOfDecimalPlaces = 2
        Me.txtReconBKPriorBalance.ReadOnly = True
        Me.txtReconBKPriorBalance.Name = "txtReconBKPriorBalance"
        Me.txtReconBKPriorBalance.TabIndex = 33
        '
        'lblReconBKClearedPayments
        '
        Me.lblReconBKClearedPayments.Location = New System.Drawing.Point(300, 37)
        Me.lblReconBKClearedPayments.Size = New System.Drawing.Size(130, 17)
        Me.lblReconBKClearedPayments.Text = "Cleared payments"
        Me.lblReconBKClearedPayments.Name = "lblReconBKClearedPayments"
        '
        'txtReconBKClearedPayments
        '
        Me.txtReconBKClearedPayments.Location = New System.Drawing.Point(435, 34)
        Me.txtReconBKClearedPayments.Size = New System.Drawing.Size(120, 20)
        Me.txtReconBKClearedPayments.NumberOfDecimalPlaces = 2
        Me.txtReconBKClearedPayments.ReadOnly = True
        Me.txtReconBKClearedPayments.Name = "txtReconBKClearedPayments"
        Me.txtReconBKClearedPayments.TabIndex = 34
        '
        'lblReconBKClearedDeposits
        '
        Me.lblReconBKClearedDeposits.Location = New System.Drawing.Point(300, 63)
        Me.lblReconBKClearedDeposits.Size = New System.Drawing.Size(130, 17)
        Me.lblReconBKClearedDeposits.Text = "Cleared deposits"
        Me.lblReconBKClearedDeposits.Name = "lblReconBKClearedDeposits"
        '
        'txtReconBKClearedDeposits
        '
        Me.txtReconBKClearedDeposits.Location = New System.Drawing.Point(435, 60)
        Me.txtReconBKClearedDeposits.Size = New System.Drawing.Size(120, 20)
        Me.txtReconBKClearedDeposits.NumberOfDecimalPlaces = 2
        Me.txtReconBKClearedDeposits.ReadOnly = True
        Me.txtReconBKClearedDeposits.Name = "txtReconBKClearedDeposits"
        Me.txtReconBKClearedDeposits.TabIndex = 35
        '
        'lblReconBKUnclearedItems
        '
        Me.lblReconBKUnclearedItems.Location = New System.Drawing.Point(300, 89)
        Me.lblReconBKUnclearedItems.Size = New System.Drawing.Size(130, 17)
        Me.lblReconBKUnclearedItems.Text = "Uncleared items"
        Me.lblReconBKUnclearedItems.Name = "lblReconBKUnclearedItems"
        '
        'txtReconBKUnclearedItems
        '
        Me.txtReconBKUnclearedItems.Location = New System.Drawing.Point(435, 86)
        Me.txtReconBKUnclearedItems.Size = New System.Drawing.Size(120, 20)
        Me.txtReconBKUnclearedItems.NumberOfDecimalPlaces = 2
        Me.txtReconBKUnclearedItems.ReadOnly = True
        Me.txtReconBKUnclearedItems.Name = "txtReconBKUnclearedItems"
        Me.txtReconBKUnclearedItems.TabIndex = 36
        '
        'lblReconBKAdjustedBalance
        '
        Me.lblReconBKAdjustedBalance.Location = New System.Drawing.Point(300, 115)
        Me.lblReconBKAdjustedBalance.Size = New System.Drawing.Size(130, 17)
        Me.lblReconBKAdjustedBalance.Text = "Adjusted balance"
        Me.lblReconBKAdjustedBalance.Name = "lblReconBKAdjustedBalance"
        '
        'txtReconBKAdjustedBalance
        '
        Me.txtReconBKAdjustedBalance.Location = New System.Drawing.Point(435, 112)
        Me.txtReconBKAdjustedBalance.Size = New System.Drawing.Size(120, 20)
        Me.txtReconBKAdjustedBalance.NumberOfDecimalPlaces = 2
        Me.txtReconBKAdjustedBalance.ReadOnly = True
        Me.txtReconBKAdjustedBalance.Name = "txtReconBKAdjustedBalance"
        Me.txtReconBKAdjustedBalance.TabIndex = 37
        '
        'lblBankStatmentBalanceMirror
        '
        Me.lblBankStatmentBalanceMirror.Location = New System.Drawing.Point(600, 11)
        Me.lblBankStatmentBalanceMirror.Size = New System.Drawing.Size(170, 17)
        Me.lblBankStatmentBalanceMirror.Text = "Bank statement balance"
        Me.lblBankStatmentBalanceMirror.Name = "lblBankStatmentBalanceMirror"
        '
        'txtBankStatmentBalanceMirror
        '
        Me.txtBankStatmentBalanceMirror.Location = New System.Drawing.Point(775, 8)
        Me.txtBankStatmentBalanceMirror.Size = New System.Drawing.Size(120, 20)
        Me.txtBankStatmentBalanceMirror.NumberOfDecimalPlaces = 2
        Me.txtBankStatmentBalanceMirror.ReadOnly = True
        Me.txtBankStatmentBalanceMirror.Name = "txtBankStatmentBalanceMirror"
        Me.txtBankStatmentBalanceMirror.TabIndex = 38
        '
        'lblAdjustedBankDifference
        '
        Me.lblAdjustedBankDifference.Location = New System.Drawing.Point(600, 37)
        Me.lblAdjustedBankDifference.Size = New System.Drawing.Size(170, 17)
        Me.lblAdjustedBankDifference.Text = "Difference"
        Me.lblAdjustedBankDifference.Name = "lblAdjustedBankDifference"
        '
        'txtAdjustedBankDifference
        '
        Me.txtAdjustedBankDifference.Location = New System.Drawing.Point(775, 34)
        Me.txtAdjustedBankDifference.Size = New System.Drawing.Size(120, 20)
        Me.txtAdjustedBankDifference.NumberOfDecimalPlaces = 2
        Me.txtAdjustedBankDifference.ReadOnly = True
        Me.txtAdjustedBankDifference.Name = "txtAdjustedBankDifference"
        Me.txtAdjustedBankDifference.TabIndex = 39
        '
        'lblReconBKAdjustedBalanceMirror
        '
        Me.lblReconBKAdjustedBalanceMirror.Location = New System.Drawing.Point(600, 63)
        Me.lblReconBKAdjustedBalanceMirror.Size = New System.Drawing.Size(170, 17)
        Me.lblReconBKAdjustedBalanceMirror.Text = "Bank adjusted balance"
        Me.lblReconBKAdjustedBalanceMirror.Name = "lblReconBKAdjustedBalanceMirror"
        '
        'txtReconBKAdjustedBalanceMirror
        '
        Me.txtReconBKAdjustedBalanceMirror.Location = New System.Drawing.Point(775, 60)
        Me.txtReconBKAdjustedBalanceMirror.Size = New System.Drawing.Size(120, 20)
        Me.txtReconBKAdjustedBalanceMirror.NumberOfDecimalPlaces = 2
        Me.txtReconBKAdjustedBalanceMirror.ReadOnly = True
        Me.txtReconBKAdjustedBalanceMirror.Name = "txtReconBKAdjustedBalanceMirror"
        Me.txtReconBKAdjustedBalanceMirror.TabIndex = 40
        '
        'lblAdjBalancesDifference
        '
        Me.lblAdjBalancesDifference.Location = New System.Drawing.Point(600, 89)
        Me.lblAdjBalancesDifference.Size = New System.Drawing.Size(170, 17)
        Me.lblAdjBalancesDifference.Text = "Adjusted balances difference"
        Me.lblAdjBalancesDifference.Name = "lblAdjBalancesDifference"
        '
        'txtAdjBalancesDifference
        '
        Me.txtAdjBalancesDifference.Location = New System.Drawing.Point(775, 86)
        Me.txtAdjBalancesDifference.Size = New System.Drawing.Size(120, 20)
        Me.txtAdjBalancesDifference.NumberOfDecimalPlaces = 2
        Me.txtAdjBalancesDifference.ReadOnly = True
        Me.txtAdjBalancesDifference.Name = "txtAdjBalancesDifference"
        Me.txtAdjBalancesDifference.TabIndex = 41
        '
        'frmBankRec
        '
        Me.ClientSize = New System.Drawing.Size(1180, 712)
        Me.Controls.Add(Me.lblCheckbookID)
        Me.Controls.Add(Me.ddlCheckbookID)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.CheckBookDesc)
        Me.Controls.Add(Me.lblAccountNumber)
        Me.Controls.Add(Me.txtAccountNumber)
        Me.Controls.Add(Me.lblStatementEndDate)
        Me.Controls.Add(Me.dtStatementEndDate)
        Me.Controls.Add(Me.lblCutoffDate)
        Me.Controls.Add(Me.dtCutoffDate)
        Me.Controls.Add(Me.lblBankEndingBalance)
        Me.Controls.Add(Me.BankEndingBalance)
        Me.Controls.Add(Me.lblLastReconcileDate)
        Me.Controls.Add(Me.dtLastReconcileDate)
        Me.Controls.Add(Me.btnLoadReconciliation)
        Me.Controls.Add(Me.PanelGP)
        Me.Controls.Add(Me.PanelBank)
        Me.Controls.Add(Me.lblDepositsGP)
        Me.Controls.Add(Me.lblPaymentsGP)
        Me.Controls.Add(Me.lblClearedGP)
        Me.Controls.Add(Me.txtClearedItemCountDepGP)
        Me.Controls.Add(Me.txtClearedTotalsDepGP)
        Me.Controls.Add(Me.txtClearedItemCountPmtsGP)
        Me.Controls.Add(Me.txtClearedTotalsPmtsGP)
        Me.Controls.Add(Me.lblSelectedGP)
        Me.Controls.Add(Me.txtSelectedItemCountDepGP)
        Me.Controls.Add(Me.txtSelectedItemTotalsDepGP)
        Me.Controls.Add(Me.txtSelectedItemCountPmtsGP)
        Me.Controls.Add(Me.txtSelectedItemTotalsPmtsGP)
        Me.Controls.Add(Me.lblDepositsBK)
        Me.Controls.Add(Me.lblPaymentsBK)
        Me.Controls.Add(Me.lblClearedBK)
        Me.Controls.Add(Me.txtClearedItemCountDepBK)
        Me.Controls.Add(Me.txtClearedTotalsDepBK)
        Me.Controls.Add(Me.txtClearedItemCountPmtBK)
        Me.Controls.Add(Me.txtClearedTotalsPmtBK)
        Me.Controls.Add(Me.lblSelectedBK)
        Me.Controls.Add(Me.txtSelectedItemCountDepBK)
        Me.Controls.Add(Me.txtSelectedItemTotalsDepBK)
        Me.Controls.Add(Me.txtSelectedItemCountPmtBK)
        Me.Controls.Add(Me.txtSelectedItemTotalsPmtBK)
        Me.Controls.Add(Me.lblDifference)
        Me.Controls.Add(Me.txtDepositsDifference)
        Me.Controls.Add(Me.txtPaymentsDifference)
        Me.Controls.Add(Me.PanelExReconciliation)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(1196, 750)
        Me.Name = "frmBankRec"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ezBank Rec"
        Me.PanelGP.ResumeLayout(False)
        Me.PanelHeaderGP.ResumeLayout(False)
        Me.PanelBank.ResumeLayout(False)
        Me.PanelHeaderBank.ResumeLayout(False)
        Me.PanelExReconciliation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend lblCheckbookID As System.Windows.Forms.Label
    Friend WithEvents ddlCheckbookID As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend lblDescription As System.Windows.Forms.Label
    Friend CheckBookDesc As DevComponents.DotNetBar.Controls.TextBoxX
    Friend lblAccountNumber As System.Windows.Forms.Label
    Friend txtAccountNumber As DevComponents.DotNetBar.Controls.TextBoxX
    Friend lblStatementEndDate As System.Windows.Forms.Label
    Friend dtStatementEndDate As System.Windows.Forms.DateTimePicker
    Friend lblCutoffDate As System.Windows.Forms.Label
    Friend dtCutoffDate As System.Windows.Forms.DateTimePicker
    Friend lblBankEndingBalance As System.Windows.Forms.Label
    Friend BankEndingBalance As BankReconciliation.GPStyleNumericField
    Friend lblLastReconcileDate As System.Windows.Forms.Label
    Friend dtLastReconcileDate As System.Windows.Forms.DateTimePicker
    Friend PanelGP As System.Windows.Forms.Panel
    Friend WithEvents DragNDropListViewGP As BankReconciliation.DragNDrop.DragAndDropListView
    Friend PanelHeaderGP As System.Windows.Forms.Panel
    Friend lblGPList As System.Windows.Forms.Label
    Friend StatusBarGP As System.Windows.Forms.StatusBar
    Friend PanelBank As System.Windows.Forms.Panel
    Friend WithEvents DragAndDropListViewBank As BankReconciliation.DragNDrop.DragAndDropListView
    Friend PanelHeaderBank As System.Windows.Forms.Panel
    Friend lblBankList As System.Windows.Forms.Label
    Friend lblBankFilter As System.Windows.Forms.Label
    Friend WithEvents DDLBankFilter As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents btnImport As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnImportHistory As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnMatch As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnUnmatch As DevComponents.DotNetBar.ButtonX
    Friend lblGPFilter As System.Windows.Forms.Label
    Friend WithEvents DDLGPFilter As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents btnLoadReconciliation As DevComponents.DotNetBar.ButtonX
    Friend StatusBarBank As System.Windows.Forms.StatusBar
    Friend lblDepositsGP As System.Windows.Forms.Label
    Friend lblPaymentsGP As System.Windows.Forms.Label
    Friend lblClearedGP As System.Windows.Forms.Label
    Friend txtClearedItemCountDepGP As BankReconciliation.GPStyleNumericField
    Friend txtClearedTotalsDepGP As BankReconciliation.GPStyleNumericField
    Friend txtClearedItemCountPmtsGP As BankReconciliation.GPStyleNumericField
    Friend txtClearedTotalsPmtsGP As BankReconciliation.GPStyleNumericField
    Friend lblSelectedGP As System.Windows.Forms.Label
    Friend txtSelectedItemCountDepGP As BankReconciliation.GPStyleNumericField
    Friend txtSelectedItemTotalsDepGP As BankReconciliation.GPStyleNumericField
    Friend txtSelectedItemCountPmtsGP As BankReconciliation.GPStyleNumericField
    Friend txtSelectedItemTotalsPmtsGP As BankReconciliation.GPStyleNumericField
    Friend lblDepositsBK As System.Windows.Forms.Label
    Friend lblPaymentsBK As System.Windows.Forms.Label
    Friend lblClearedBK As System.Windows.Forms.Label
    Friend txtClearedItemCountDepBK As BankReconciliation.GPStyleNumericField
    Friend txtClearedTotalsDepBK As BankReconciliation.GPStyleNumericField
    Friend txtClearedItemCountPmtBK As BankReconciliation.GPStyleNumericField
    Friend txtClearedTotalsPmtBK As BankReconciliation.GPStyleNumericField
    Friend lblSelectedBK As System.Windows.Forms.Label
    Friend txtSelectedItemCountDepBK As BankReconciliation.GPStyleNumericField
    Friend txtSelectedItemTotalsDepBK As BankReconciliation.GPStyleNumericField
    Friend txtSelectedItemCountPmtBK As BankReconciliation.GPStyleNumericField
    Friend txtSelectedItemTotalsPmtBK As BankReconciliation.GPStyleNumericField
    Friend lblDifference As System.Windows.Forms.Label
    Friend txtDepositsDifference As BankReconciliation.GPStyleNumericField
    Friend txtPaymentsDifference As BankReconciliation.GPStyleNumericField
    Friend PanelExReconciliation As DevComponents.DotNetBar.PanelEx
    Friend lblReconPriorBalance As System.Windows.Forms.Label
    Friend txtReconPriorBalance As BankReconciliation.GPStyleNumericField
    Friend lblReconClearedGPPayments As System.Windows.Forms.Label
    Friend txtReconClearedGPPayments As BankReconciliation.GPStyleNumericField
    Friend lblReconClearedGPDeposits As System.Windows.Forms.Label
    Friend txtReconClearedGPDeposits As BankReconciliation.GPStyleNumericField
    Friend lblReconClearedGPAdjustments As System.Windows.Forms.Label
    Friend txtReconClearedGPAdjustments As BankReconciliation.GPStyleNumericField
    Friend lblReconGPAdjustedBalance As System.Windows.Forms.Label
    Friend txtReconGPAdjustedBalance As BankReconciliation.GPStyleNumericField
    Friend lblReconBKPriorBalance As System.Windows.Forms.Label
    Friend txtReconBKPriorBalance As BankReconciliation.GPStyleNumericField
    Friend lblReconBKClearedPayments As System.Windows.Forms.Label
    Friend txtReconBKClearedPayments As BankReconciliation.GPStyleNumericField
    Friend lblReconBKClearedDeposits As System.Windows.Forms.Label
    Friend txtReconBKClearedDeposits As BankReconciliation.GPStyleNumericField
    Friend lblReconBKUnclearedItems As System.Windows.Forms.Label
    Friend txtReconBKUnclearedItems As BankReconciliation.GPStyleNumericField
    Friend lblReconBKAdjustedBalance As System.Windows.Forms.Label
    Friend txtReconBKAdjustedBalance As BankReconciliation.GPStyleNumericField
    Friend lblBankStatmentBalanceMirror As System.Windows.Forms.Label
    Friend txtBankStatmentBalanceMirror As BankReconciliation.GPStyleNumericField
    Friend lblAdjustedBankDifference As System.Windows.Forms.Label
    Friend txtAdjustedBankDifference As BankReconciliation.GPStyleNumericField
    Friend lblReconBKAdjustedBalanceMirror As System.Windows.Forms.Label
    Friend txtReconBKAdjustedBalanceMirror As BankReconciliation.GPStyleNumericField
    Friend lblAdjBalancesDifference As System.Windows.Forms.Label
    Friend txtAdjBalancesDifference As BankReconciliation.GPStyleNumericField
    Friend WithEvents btnReconcile As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnDeleteReconciliation As DevComponents.DotNetBar.ButtonX
End Class
