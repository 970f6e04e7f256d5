' Holds the state behind the bank reconciliation form: a connection, process settings, an account
' format string and two table buffers that are filled with defaults when the object is built. The
' copy routines move values between the frmBankRec controls and a CM20500 buffer in either
' direction, with the WindowNames argument choosing the case. ClearWindow resets the form's
' controls and then calls FreezeWindow, which switches the entry controls on or off together.
Imports System.Windows.Forms
Imports EvtaNex
Imports EzBankRec.BankReconciliation.Configuration
Imports EvtaNex.EzBankRec.DataModel

Partial Friend Class MainWindow

#Region "Window Fields"
    Private _statusBar As StatusBar
    Private _accountFormat As String
    Private _connection As New TWO.Connection.Connection()
    Private _BankImportWorkWindowBuffer As New TWO_BankTrxImports_WORK
    Private _cm20500 As New CM20500
    ''' <summary>
    ''' Starts as False and is only read and written through the HandlingGroup property here.
    ''' </summary>
    Private _handlinggroup As Boolean = False
    Private _processSettings As EzBankRec.BAL.ProcessSettings

#End Region

#Region "Window Properties"
    Public Property FormStatusBar As StatusBar
        Get
            Return Me._statusBar
        End Get
        Set(value As StatusBar)
            Me._statusBar = value
        End Set
    End Property
    Public Property HandlingGroup As Boolean
        Get
            Return Me._handlinggroup
        End Get
        Set(ByVal value As Boolean)
            Me._handlinggroup = value
        End Set
    End Property
    Public Property CM20500WindowBuffer As CM20500
        Get
            Return Me._cm20500
        End Get
        Set(ByVal Value As CM20500)
            Me._cm20500 = Value
        End Set
    End Property
#End Region

#Region "Table Properties"
    Public Property BankImportWorkWindowBuffer As TWO_BankTrxImports_WORK
        Get
            Return Me._BankImportWorkWindowBuffer
        End Get
        Set(ByVal Value As TWO_BankTrxImports_WORK)
            Me._BankImportWorkWindowBuffer = Value
        End Set
    End Property

#End Region

#Region "Public Fields"

    Public Property ConnCls As TWO.Connection.Connection
        Get
            Return _connection
        End Get
        Set(ByVal value As TWO.Connection.Connection)
            _connection = value
        End Set
    End Property

    Public Property ProcessSettings As EzBankRec.BAL.ProcessSettings
        Get
            Return _processSettings
        End Get
        Set(ByVal value As EzBankRec.BAL.ProcessSettings)
            _processSettings = value
        End Set
    End Property

#End Region

#Region "Constructors and Destructors"

    ''' <summary>
    ''' Runs loadTblDefaults on both buffers through their properties, so the instances created with
    ''' the fields are filled before any copy routine reads them. The settings are assigned after
    ''' that.
    ''' </summary>
    Public Sub New(ByVal processSettings As EzBankRec.BAL.ProcessSettings, ByVal accountFormat As String)
        MyBase.New()
        _accountFormat = accountFormat
        Call loadTblDefaults(CM20500WindowBuffer)
        Call loadTblDefaults(BankImportWorkWindowBuffer)

        Me.ProcessSettings = processSettings
    End Sub

#End Region

#Region "Cloning Routines"
    ''' <summary>
    ''' For MainWindow, nTable must really be a CM20500, or CType throws InvalidCastException and
    ''' the catch block rethrows it. The checkbook ID is taken from the dropdown's selected item,
    ''' and the two dates and the ending balance from their controls.
    ''' </summary>
    Friend Function copyFromWindowToWindowBuffer(ByVal nTable As Object, ByVal sender As frmBankRec, ByVal nWindow As WindowNames) As Boolean
        If nTable Is Nothing Then Throw New System.ArgumentException("Table buffer not specified")
        If String.IsNullOrEmpty(CStr(CInt(nWindow))) Then Throw New System.ArgumentException("Window Name nuot specified")
        Try
            ' Only MainWindow has a case. Any other WindowNames value skips the block and still
            ' returns True, leaving the buffer unchanged.
            Select Case nWindow
                Case WindowNames.MainWindow
                    Dim CM20500 = CType(nTable, CM20500)
                    With CM20500
                        .CHEKBKID = CStr(sender.ddlCheckbookID.SelectedItem)
                        .StmntDate = sender.dtStatementEndDate.Value
                        .CUTOFDAT = sender.dtCutoffDate.Value
                        .StmntBal = sender.BankEndingBalance.Value
                    End With
            End Select
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Copies in the opposite direction to copyFromWindowToWindowBuffer, but writes back only the
    ''' cutoff date, the statement date and the balance. The checkbook dropdown is not set from the
    ''' buffer.
    ''' </summary>
    Friend Function copyFromWindowBufferToWindows(ByVal nTable As Object, ByVal sender As frmBankRec, ByVal nWindow As WindowNames) As Boolean
        Try
            Select Case nWindow
                Case WindowNames.MainWindow
                    Dim CM20500 = CType(nTable, CM20500)
                    With sender
                        .dtCutoffDate.Value = CM20500.CUTOFDAT
                        .dtStatementEndDate.Value = CM20500.StmntDate
                        .BankEndingBalance.Value = CM20500.StmntBal
                        ' The decimal places are set after the value is assigned, so the balance
                        ' always shows two decimals. For example, 1250.5 is shown as 1250.50.
                        .BankEndingBalance.NumberOfDecimalPlaces = 2
                    End With
            End Select
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Passes the call straight to cloneProperties, and any exception from it is rethrown to the
    ''' caller.
    ''' </summary>
    Friend Sub cloneBuffers(ByVal srcOjb As Object, ByVal destObj As Object)
        Try
            Call cloneProperties(srcOjb, destObj)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    Friend Function ClearWindow(ByVal window As frmBankRec) As Boolean
        Try
            With window
                ' The date text is built by converting DateTime(1900, 1, 1) with CStr, so the text
                ' follows the current culture's date format.
                .dtStatementEndDate.Text = CStr(New DateTime(1900, 1, 1))
                .dtCutoffDate.Text = CStr(New DateTime(1900, 1, 1))
                .BankEndingBalance.Value = 0
                .BankEndingBalance.NumberOfDecimalPlaces = 2
                .DragNDropListViewGP.Items.Clear()
                .DragAndDropListViewBank.Items.Clear()
                .txtAccountNumber.Text = String.Empty
                .CheckBookDesc.Text = String.Empty
                ' The last-reconcile date is set through Value rather than Text, unlike the two
                ' dates above.
                .dtLastReconcileDate.Value = New DateTime(1900, 1, 1)
                ' Passing True turns the four entry controls back on after the clear.
                Call FreezeWindow(window, True)
            End With
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' A value of True enables the cutoff date, statement date, balance and checkbook ID controls,
    ''' and False disables all four.
    ''' </summary>
    Friend Sub FreezeWindow(ByVal window As frmBankRec, ByVal enableFields As Boolean)
        Try
            With window
                .dtCutoffDate.Enabled = enableFields
                .dtStatementEndDate.Enabled = enableFields
                .BankEndingBalance.Enabled = enableFields
                .ddlCheckbookID.Enabled = enableFields
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
