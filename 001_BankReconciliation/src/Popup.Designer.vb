<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PopUp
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PopUp))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.BubbleBar1 = New DevComponents.DotNetBar.BubbleBar()
        Me.BubbleBarTab1 = New DevComponents.DotNetBar.BubbleBarTab(Me.components)
        Me.pbBBUnLink = New DevComponents.DotNetBar.BubbleButton()
        Me.pbBBLink = New DevComponents.DotNetBar.BubbleButton()
        Me.pbBBTransactions = New DevComponents.DotNetBar.BubbleButton()
        Me.pbBBCancel = New DevComponents.DotNetBar.BubbleButton()
        Me.pbFakeCancel = New DevComponents.DotNetBar.ButtonX()
        Me.pbBBAdjustmentEdit = New DevComponents.DotNetBar.BubbleButton()
        Me.PanelEx1.SuspendLayout()
        CType(Me.BubbleBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.BubbleBar1)
        Me.PanelEx1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.PanelEx1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEx1.Location = New System.Drawing.Point(0, 0)
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.ShowFocusRectangle = True
        Me.PanelEx1.Size = New System.Drawing.Size(177, 53)
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.PanelEx1.TabIndex = 0
        '
        'BubbleBar1
        '
        Me.BubbleBar1.Alignment = DevComponents.DotNetBar.eBubbleButtonAlignment.Bottom
        Me.BubbleBar1.AntiAlias = True
        Me.BubbleBar1.BackgroundStyle.Class = ""
        Me.BubbleBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BubbleBar1.ButtonBackAreaStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(66, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.BubbleBar1.ButtonBackAreaStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.BubbleBar1.ButtonBackAreaStyle.BorderBottomWidth = 1
        Me.BubbleBar1.ButtonBackAreaStyle.BorderColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.BubbleBar1.ButtonBackAreaStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.BubbleBar1.ButtonBackAreaStyle.BorderLeftWidth = 1
        Me.BubbleBar1.ButtonBackAreaStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.BubbleBar1.ButtonBackAreaStyle.BorderRightWidth = 1
        Me.BubbleBar1.ButtonBackAreaStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.BubbleBar1.ButtonBackAreaStyle.BorderTopWidth = 1
        Me.BubbleBar1.ButtonBackAreaStyle.Class = ""
        Me.BubbleBar1.ButtonBackAreaStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.BubbleBar1.ButtonBackAreaStyle.PaddingBottom = 3
        Me.BubbleBar1.ButtonBackAreaStyle.PaddingLeft = 3
        Me.BubbleBar1.ButtonBackAreaStyle.PaddingRight = 3
        Me.BubbleBar1.ButtonBackAreaStyle.PaddingTop = 3
        Me.BubbleBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BubbleBar1.ImageSizeNormal = New System.Drawing.Size(24, 24)
        Me.BubbleBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.BubbleBar1.Location = New System.Drawing.Point(0, 0)
        Me.BubbleBar1.MouseOverTabColors.BorderColor = System.Drawing.SystemColors.Highlight
        Me.BubbleBar1.Name = "BubbleBar1"
        Me.BubbleBar1.SelectedTab = Me.BubbleBarTab1
        Me.BubbleBar1.SelectedTabColors.BorderColor = System.Drawing.Color.Black
        Me.BubbleBar1.Size = New System.Drawing.Size(177, 53)
        Me.BubbleBar1.TabIndex = 0
        Me.BubbleBar1.Tabs.Add(Me.BubbleBarTab1)
        Me.BubbleBar1.Text = "Actions"
        Me.BubbleBar1.TooltipFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BubbleBar1.TooltipOutlineColor = System.Drawing.Color.Gray
        Me.BubbleBar1.TooltipTextColor = System.Drawing.Color.Red
        '
        'BubbleBarTab1
        '
        Me.BubbleBarTab1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(247, Byte), Integer))
        Me.BubbleBarTab1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(138, Byte), Integer), CType(CType(168, Byte), Integer), CType(CType(228, Byte), Integer))
        Me.BubbleBarTab1.Buttons.AddRange(New DevComponents.DotNetBar.BubbleButton() {Me.pbBBUnLink, Me.pbBBLink, Me.pbBBTransactions, Me.pbBBAdjustmentEdit, Me.pbBBCancel})
        Me.BubbleBarTab1.DarkBorderColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.BubbleBarTab1.LightBorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BubbleBarTab1.Name = "BubbleBarTab1"
        Me.BubbleBarTab1.PredefinedColor = DevComponents.DotNetBar.eTabItemColor.Blue
        Me.BubbleBarTab1.Text = "Actions"
        Me.BubbleBarTab1.TextColor = System.Drawing.Color.Maroon
        '
        'pbBBUnLink
        '
        Me.pbBBUnLink.Image = CType(resources.GetObject("pbBBUnLink.Image"), System.Drawing.Image)
        Me.pbBBUnLink.ImageLarge = CType(resources.GetObject("pbBBUnLink.ImageLarge"), System.Drawing.Image)
        Me.pbBBUnLink.Name = "pbBBUnLink"
        Me.pbBBUnLink.TooltipText = "UnLink"
        '
        'pbBBLink
        '
        Me.pbBBLink.Image = CType(resources.GetObject("pbBBLink.Image"), System.Drawing.Image)
        Me.pbBBLink.ImageLarge = CType(resources.GetObject("pbBBLink.ImageLarge"), System.Drawing.Image)
        Me.pbBBLink.Name = "pbBBLink"
        Me.pbBBLink.TooltipText = "Link"
        '
        'pbBBTransactions
        '
        Me.pbBBTransactions.Image = CType(resources.GetObject("pbBBTransactions.Image"), System.Drawing.Image)
        Me.pbBBTransactions.ImageLarge = CType(resources.GetObject("pbBBTransactions.ImageLarge"), System.Drawing.Image)
        Me.pbBBTransactions.Name = "pbBBTransactions"
        Me.pbBBTransactions.TooltipText = "Adjustments"
        '
        'pbBBCancel
        '
        Me.pbBBCancel.Image = CType(resources.GetObject("pbBBCancel.Image"), System.Drawing.Image)
        Me.pbBBCancel.ImageLarge = CType(resources.GetObject("pbBBCancel.ImageLarge"), System.Drawing.Image)
        Me.pbBBCancel.Name = "pbBBCancel"
        Me.pbBBCancel.TooltipText = "Cancel"
        '
        'pbFakeCancel
        '
        Me.pbFakeCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.pbFakeCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.pbFakeCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.pbFakeCancel.Location = New System.Drawing.Point(137, 12)
        Me.pbFakeCancel.Name = "pbFakeCancel"
        Me.pbFakeCancel.Size = New System.Drawing.Size(1, 1)
        Me.pbFakeCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.pbFakeCancel.TabIndex = 1
        Me.pbFakeCancel.Text = "ButtonX1"
        Me.pbFakeCancel.Visible = False
        '
        'pbBBAdjustmentEdit
        '
        Me.pbBBAdjustmentEdit.Image = CType(resources.GetObject("pbBBAdjustmentEdit.Image"), System.Drawing.Image)
        Me.pbBBAdjustmentEdit.ImageLarge = CType(resources.GetObject("pbBBAdjustmentEdit.ImageLarge"), System.Drawing.Image)
        Me.pbBBAdjustmentEdit.Name = "pbBBAdjustmentEdit"
        Me.pbBBAdjustmentEdit.TooltipText = "Edit Adjustment"
        '
        'PopUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.pbFakeCancel
        Me.ClientSize = New System.Drawing.Size(177, 53)
        Me.ControlBox = False
        Me.Controls.Add(Me.pbFakeCancel)
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "PopUp"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Actions"
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.BubbleBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents BubbleBar1 As DevComponents.DotNetBar.BubbleBar
    Friend WithEvents BubbleBarTab1 As DevComponents.DotNetBar.BubbleBarTab
    Friend WithEvents pbBBUnLink As DevComponents.DotNetBar.BubbleButton
    Friend WithEvents pbBBLink As DevComponents.DotNetBar.BubbleButton
    Friend WithEvents pbBBTransactions As DevComponents.DotNetBar.BubbleButton
    Friend WithEvents pbBBCancel As DevComponents.DotNetBar.BubbleButton
    Friend WithEvents pbFakeCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents pbBBAdjustmentEdit As DevComponents.DotNetBar.BubbleButton
End Class
