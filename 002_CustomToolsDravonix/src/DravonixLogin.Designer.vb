Namespace Global.TWO.CustomControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DravonixLogin
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDSN = New DevComponents.DotNetBar.LabelX()
        Me.ddlDSN = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lblUserID = New DevComponents.DotNetBar.LabelX()
        Me.txtUserID = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblPassword = New DevComponents.DotNetBar.LabelX()
        Me.txtPassword = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblSysDatabase = New DevComponents.DotNetBar.LabelX()
        Me.txtSysDatabase = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblStatus = New DevComponents.DotNetBar.LabelX()
        Me.pbLogin = New DevComponents.DotNetBar.ButtonX()
        Me.pbCancel = New DevComponents.DotNetBar.ButtonX()
        Me.SuspendLayout()
        '
        'lblDSN
        '
        Me.lblDSN.Location = New System.Drawing.Point(12, 14)
        Me.lblDSN.Name = "lblDSN"
        Me.lblDSN.Size = New System.Drawing.Size(130, 20)
        Me.lblDSN.Text = "Data source / server:"
        '
        'ddlDSN
        '
        Me.ddlDSN.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ddlDSN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.ddlDSN.Location = New System.Drawing.Point(148, 12)
        Me.ddlDSN.Name = "ddlDSN"
        Me.ddlDSN.Size = New System.Drawing.Size(264, 21)
        Me.ddlDSN.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ddlDSN.TabIndex = 0
        '
        'lblUserID
        '
        Me.lblUserID.Location = New System.Drawing.Point(12, 44)
        Me.lblUserID.Name = "lblUserID"
        Me.lblUserID.Size = New System.Drawing.Size(130, 20)
        Me.lblUserID.Text = "User ID:"
        '
        'txtUserID
        '
        Me.txtUserID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserID.Location = New System.Drawing.Point(148, 42)
        Me.txtUserID.Name = "txtUserID"
        Me.txtUserID.Size = New System.Drawing.Size(264, 20)
        Me.txtUserID.TabIndex = 1
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(12, 74)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(130, 20)
        Me.lblPassword.Text = "Password:"
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Location = New System.Drawing.Point(148, 72)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(264, 20)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.UseSystemPasswordChar = True
        '
        'lblSysDatabase
        '
        Me.lblSysDatabase.Location = New System.Drawing.Point(12, 104)
        Me.lblSysDatabase.Name = "lblSysDatabase"
        Me.lblSysDatabase.Size = New System.Drawing.Size(130, 20)
        Me.lblSysDatabase.Text = "System database:"
        '
        'txtSysDatabase
        '
        Me.txtSysDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSysDatabase.Location = New System.Drawing.Point(148, 102)
        Me.txtSysDatabase.Name = "txtSysDatabase"
        Me.txtSysDatabase.Size = New System.Drawing.Size(264, 20)
        Me.txtSysDatabase.TabIndex = 3
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.ForeColor = System.Drawing.Color.Maroon
        Me.lblStatus.Location = New System.Drawing.Point(12, 132)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(400, 34)
        '
        'pbLogin
        '
        Me.pbLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbLogin.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.pbLogin.Location = New System.Drawing.Point(256, 176)
        Me.pbLogin.Name = "pbLogin"
        Me.pbLogin.Size = New System.Drawing.Size(75, 23)
        Me.pbLogin.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.pbLogin.TabIndex = 4
        Me.pbLogin.Text = "&Login"
        '
        'pbCancel
        '
        Me.pbCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.pbCancel.Location = New System.Drawing.Point(337, 176)
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.Size = New System.Drawing.Size(75, 23)
        Me.pbCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.pbCancel.TabIndex = 5
        Me.pbCancel.Text = "&Cancel"
        '
        'DravonixLogin
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.lblDSN)
        Me.Controls.Add(Me.ddlDSN)
        Me.Controls.Add(Me.lblUserID)
        Me.Controls.Add(Me.txtUserID)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblSysDatabase)
        Me.Controls.Add(Me.txtSysDatabase)
        Me.Controls.Add(Me.pbLogin)
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.lblStatus)
        Me.Name = "DravonixLogin"
        Me.Size = New System.Drawing.Size(428, 213)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDSN As DevComponents.DotNetBar.LabelX
    Friend WithEvents ddlDSN As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lblUserID As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtUserID As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblPassword As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtPassword As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblSysDatabase As DevComponents.DotNetBar.LabelX
    Friend WithEvents txtSysDatabase As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblStatus As DevComponents.DotNetBar.LabelX
    Public WithEvents pbLogin As DevComponents.DotNetBar.ButtonX
    Public WithEvents pbCancel As DevComponents.DotNetBar.ButtonX
End Class
End Namespace
