<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CompaniesSelectPopup
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CompaniesSelectPopup))
        Me.pbSelect = New DevComponents.DotNetBar.ButtonX()
        Me.ddlCompanies = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.pbCancel = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'pbSelect
        '
        Me.pbSelect.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.pbSelect.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.pbSelect.Image = My.Resources.Resources.Select_icon
        Me.pbSelect.Location = New System.Drawing.Point(243, 13)
        Me.pbSelect.Name = "pbSelect"
        Me.pbSelect.Size = New System.Drawing.Size(75, 23)
        Me.pbSelect.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.pbSelect.TabIndex = 0
        Me.pbSelect.Text = "&Select"
        '
        'ddlCompanies
        '
        Me.ddlCompanies.DisplayMember = "Text"
        Me.ddlCompanies.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ddlCompanies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ddlCompanies.FormattingEnabled = True
        Me.ddlCompanies.ItemHeight = 14
        Me.ddlCompanies.Location = New System.Drawing.Point(37, 14)
        Me.ddlCompanies.Name = "ddlCompanies"
        Me.ddlCompanies.Size = New System.Drawing.Size(200, 20)
        Me.ddlCompanies.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ddlCompanies.TabIndex = 1
        '
        'pbCancel
        '
        Me.pbCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.pbCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.pbCancel.Image = My.Resources.Resources.Toolbar_Cancel
        Me.pbCancel.Location = New System.Drawing.Point(243, 43)
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.Size = New System.Drawing.Size(75, 23)
        Me.pbCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.pbCancel.TabIndex = 2
        Me.pbCancel.Text = "&Cancel"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.Class = ""
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Location = New System.Drawing.Point(37, 114)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(281, 23)
        Me.LabelX1.TabIndex = 3
        Me.LabelX1.Text = "Please make a selection from above."
        '
        'CompaniesSelectPopup
        '
        Me.ClientSize = New System.Drawing.Size(343, 151)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.ddlCompanies)
        Me.Controls.Add(Me.pbSelect)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(343, 151)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(343, 151)
        Me.Name = "CompaniesSelectPopup"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "CompaniesSelectPopup"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbSelect As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ddlCompanies As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents pbCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
