<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class AccountLookup
    Inherits Microsoft.Dexterity.Shell.DexUIForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccountLookup))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.pbSelect = New System.Windows.Forms.Button()
        Me.pbCancel = New System.Windows.Forms.Button()
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.DataGridView1)
        Me.Panel1.Location = New System.Drawing.Point(-1, 25)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(621, 238)
        Me.Panel1.TabIndex = 0
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(621, 238)
        Me.DataGridView1.TabIndex = 0
        '
        'pbSelect
        '
        Me.pbSelect.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pbSelect.BackColor = System.Drawing.Color.Transparent
        Me.DexButtonProvider.SetButtonType(Me.pbSelect, Global.Microsoft.Dexterity.Shell.DexButtonType.ToolbarWithSeparator)
        Me.pbSelect.FlatAppearance.BorderSize = 0
        Me.pbSelect.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.pbSelect.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.pbSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pbSelect.Image = CType(resources.GetObject("pbSelect.Image"), System.Drawing.Image)
        Me.pbSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pbSelect.Location = New System.Drawing.Point(2, -1)
        Me.pbSelect.Name = "pbSelect"
        Me.pbSelect.Size = New System.Drawing.Size(72, 24)
        Me.pbSelect.TabIndex = 1
        Me.pbSelect.Text = "Select"
        Me.pbSelect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.pbSelect.UseVisualStyleBackColor = False
        '
        'pbCancel
        '
        Me.pbCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.pbCancel.BackColor = System.Drawing.Color.Transparent
        Me.DexButtonProvider.SetButtonType(Me.pbCancel, Global.Microsoft.Dexterity.Shell.DexButtonType.ToolbarWithSeparator)
        Me.pbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.pbCancel.FlatAppearance.BorderSize = 0
        Me.pbCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Transparent
        Me.pbCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.pbCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.pbCancel.Image = CType(resources.GetObject("pbCancel.Image"), System.Drawing.Image)
        Me.pbCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pbCancel.Location = New System.Drawing.Point(78, -1)
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.Size = New System.Drawing.Size(72, 24)
        Me.pbCancel.TabIndex = 2
        Me.pbCancel.Text = "Cancel"
        Me.pbCancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.pbCancel.UseVisualStyleBackColor = False
        '
        'AccountLookup
        '
        Me.AcceptButton = Me.pbSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.pbCancel
        Me.ClientSize = New System.Drawing.Size(620, 289)
        Me.Controls.Add(Me.pbCancel)
        Me.Controls.Add(Me.pbSelect)
        Me.Controls.Add(Me.Panel1)
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "AccountLookup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Account Lookup"
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents pbSelect As System.Windows.Forms.Button
    Friend WithEvents pbCancel As System.Windows.Forms.Button
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
    Friend WithEvents ACTDESCR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ACTNUMST As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ACTINDX As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
