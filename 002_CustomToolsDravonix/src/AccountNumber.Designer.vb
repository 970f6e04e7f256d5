<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccountNumber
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AccountNumberX1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.SuspendLayout()
        '
        'AccountNumberX1
        '
        Me.AccountNumberX1.Border.Class = "TextBoxBorder"
        Me.AccountNumberX1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.AccountNumberX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AccountNumberX1.Location = New System.Drawing.Point(0, 0)
        Me.AccountNumberX1.Name = "AccountNumberX1"
        Me.AccountNumberX1.Size = New System.Drawing.Size(225, 20)
        Me.AccountNumberX1.TabIndex = 0
        '
        'AccountNumber
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.AccountNumberX1)
        Me.Name = "AccountNumber"
        Me.Size = New System.Drawing.Size(225, 24)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents AccountNumberX1 As DevComponents.DotNetBar.Controls.TextBoxX

End Class
