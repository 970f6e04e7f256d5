<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Login
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Connection1 As TWO.Connection.Connection = New TWO.Connection.Connection
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Login))
        Me.DravonixLogin2 = New EvtaNex.CustomControls.DravonixLogin
        Me.SuspendLayout()
        '
        'DravonixLogin2
        '
        Me.DravonixLogin2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DravonixLogin2.Companies = Nothing
        Connection1.ConnStr = Nothing
        Connection1.Database = Nothing
        Connection1.ErrMessage = Nothing
        Connection1.ErrNumber = 0
        Connection1.ErrorCode = 0
        Connection1.IsCreated = True
        Connection1.IsInitialized = False
        Connection1.Password = Nothing
        Connection1.SecuredConnectionString = Nothing
        Connection1.Server = Nothing
        Connection1.SysDatabase = Nothing
        Connection1.TimeOut = CType(0, Short)
        Connection1.User = Nothing
        Me.DravonixLogin2.ConnClass = Connection1
        Me.DravonixLogin2.Connected = False
        Me.DravonixLogin2.ControlHeightTotal = 407
        Me.DravonixLogin2.ControlWidthTotal = 407
        Me.DravonixLogin2.DataBindings.Add(New System.Windows.Forms.Binding("DefaultDatabase", Global.BankReconciliation.My.MySettings.Default, "EzBankRecLastSystemDatabase", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DravonixLogin2.DataBindings.Add(New System.Windows.Forms.Binding("LastPassword", Global.BankReconciliation.My.MySettings.Default, "EzBankRecLastPassword", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DravonixLogin2.DataBindings.Add(New System.Windows.Forms.Binding("LastUserID", Global.BankReconciliation.My.MySettings.Default, "EzBankRecLastUser", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DravonixLogin2.DataBindings.Add(New System.Windows.Forms.Binding("LastDsn", Global.BankReconciliation.My.MySettings.Default, "EzBankRecLastDSN", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.DravonixLogin2.DefaultDatabase = Global.BankReconciliation.My.MySettings.Default.EzBankRecLastSystemDatabase
        Me.DravonixLogin2.DSNList = Nothing
        Me.DravonixLogin2.LastDsn = Global.BankReconciliation.My.MySettings.Default.EzBankRecLastDSN
        Me.DravonixLogin2.LastPassword = Global.BankReconciliation.My.MySettings.Default.EzBankRecLastPassword
        Me.DravonixLogin2.LastUserID = Global.BankReconciliation.My.MySettings.Default.EzBankRecLastUser
        Me.DravonixLogin2.Location = New System.Drawing.Point(1, 2)
        Me.DravonixLogin2.Name = "DravonixLogin2"
        Me.DravonixLogin2.Password = Nothing
        Me.DravonixLogin2.SelectedCompany = Nothing
        Me.DravonixLogin2.Size = New System.Drawing.Size(428, 213)
        Me.DravonixLogin2.TabIndex = 0
        Me.DravonixLogin2.UserID = Nothing
        '
        'Login
        '
        Me.ClientSize = New System.Drawing.Size(432, 217)
        Me.Controls.Add(Me.DravonixLogin2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(448, 256)
        Me.MinimumSize = New System.Drawing.Size(448, 256)
        Me.Name = "Login"
        Me.Text = "ezBank Rec Login"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DravonixLogin2 As EvtaNex.CustomControls.DravonixLogin
End Class
