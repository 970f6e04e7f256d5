<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewerEmail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewerEmail))
        Me.CrystalReportViewerEmail = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.PageSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrinterSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OutputTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CrystalReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelRecordsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RTFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XMLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextTabDelimitedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendNowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MessageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PrintDialog2 = New System.Windows.Forms.PrintDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CrystalReportViewerEmail
        '
        Me.CrystalReportViewerEmail.ActiveViewIndex = -1
        Me.CrystalReportViewerEmail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CrystalReportViewerEmail.Cursor = System.Windows.Forms.Cursors.Default
        Me.CrystalReportViewerEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CrystalReportViewerEmail.Location = New System.Drawing.Point(0, 24)
        Me.CrystalReportViewerEmail.Name = "CrystalReportViewerEmail"
        Me.CrystalReportViewerEmail.Size = New System.Drawing.Size(1024, 678)
        Me.CrystalReportViewerEmail.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PageSetupToolStripMenuItem, Me.PrinterSetupToolStripMenuItem, Me.OutputTypeToolStripMenuItem, Me.SendNowToolStripMenuItem, Me.MessageToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1024, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'PageSetupToolStripMenuItem
        '
        Me.PageSetupToolStripMenuItem.Enabled = False
        Me.PageSetupToolStripMenuItem.Image = CType(resources.GetObject("PageSetupToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PageSetupToolStripMenuItem.Name = "PageSetupToolStripMenuItem"
        Me.PageSetupToolStripMenuItem.Size = New System.Drawing.Size(94, 20)
        Me.PageSetupToolStripMenuItem.Text = "Page Setup"
        '
        'PrinterSetupToolStripMenuItem
        '
        Me.PrinterSetupToolStripMenuItem.Enabled = False
        Me.PrinterSetupToolStripMenuItem.Image = My.Resources.Resources.PrintPreviewToolStripMenuItem_Image
        Me.PrinterSetupToolStripMenuItem.Name = "PrinterSetupToolStripMenuItem"
        Me.PrinterSetupToolStripMenuItem.Size = New System.Drawing.Size(103, 20)
        Me.PrinterSetupToolStripMenuItem.Text = "Printer Setup"
        '
        'OutputTypeToolStripMenuItem
        '
        Me.OutputTypeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrystalReportToolStripMenuItem, Me.ExcelToolStripMenuItem, Me.ExcelRecordsToolStripMenuItem, Me.RTFToolStripMenuItem, Me.WordToolStripMenuItem, Me.XMLToolStripMenuItem, Me.TextTabDelimitedToolStripMenuItem, Me.PDFToolStripMenuItem})
        Me.OutputTypeToolStripMenuItem.Image = My.Resources.Resources.mail_mark_unread
        Me.OutputTypeToolStripMenuItem.Name = "OutputTypeToolStripMenuItem"
        Me.OutputTypeToolStripMenuItem.Size = New System.Drawing.Size(64, 20)
        Me.OutputTypeToolStripMenuItem.Text = "Email"
        '
        'CrystalReportToolStripMenuItem
        '
        Me.CrystalReportToolStripMenuItem.Name = "CrystalReportToolStripMenuItem"
        Me.CrystalReportToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.CrystalReportToolStripMenuItem.Text = "Crystal Report"
        '
        'ExcelToolStripMenuItem
        '
        Me.ExcelToolStripMenuItem.Name = "ExcelToolStripMenuItem"
        Me.ExcelToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.ExcelToolStripMenuItem.Text = "Excel"
        '
        'ExcelRecordsToolStripMenuItem
        '
        Me.ExcelRecordsToolStripMenuItem.Name = "ExcelRecordsToolStripMenuItem"
        Me.ExcelRecordsToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.ExcelRecordsToolStripMenuItem.Text = "Excel Data"
        '
        'RTFToolStripMenuItem
        '
        Me.RTFToolStripMenuItem.Name = "RTFToolStripMenuItem"
        Me.RTFToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.RTFToolStripMenuItem.Text = "RTF"
        '
        'WordToolStripMenuItem
        '
        Me.WordToolStripMenuItem.Name = "WordToolStripMenuItem"
        Me.WordToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.WordToolStripMenuItem.Text = "Word"
        '
        'XMLToolStripMenuItem
        '
        Me.XMLToolStripMenuItem.Name = "XMLToolStripMenuItem"
        Me.XMLToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.XMLToolStripMenuItem.Text = "XML"
        '
        'TextTabDelimitedToolStripMenuItem
        '
        Me.TextTabDelimitedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TabToolStripMenuItem, Me.CommaToolStripMenuItem, Me.TextToolStripMenuItem})
        Me.TextTabDelimitedToolStripMenuItem.Name = "TextTabDelimitedToolStripMenuItem"
        Me.TextTabDelimitedToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.TextTabDelimitedToolStripMenuItem.Text = "Text"
        '
        'TabToolStripMenuItem
        '
        Me.TabToolStripMenuItem.Name = "TabToolStripMenuItem"
        Me.TabToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.TabToolStripMenuItem.Text = "Tab "
        '
        'CommaToolStripMenuItem
        '
        Me.CommaToolStripMenuItem.Name = "CommaToolStripMenuItem"
        Me.CommaToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.CommaToolStripMenuItem.Text = "Comma"
        '
        'TextToolStripMenuItem
        '
        Me.TextToolStripMenuItem.Name = "TextToolStripMenuItem"
        Me.TextToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.TextToolStripMenuItem.Text = "Text"
        '
        'PDFToolStripMenuItem
        '
        Me.PDFToolStripMenuItem.Name = "PDFToolStripMenuItem"
        Me.PDFToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.PDFToolStripMenuItem.Text = "PDF"
        '
        'SendNowToolStripMenuItem
        '
        Me.SendNowToolStripMenuItem.Image = My.Resources.Resources.mail_send_receive
        Me.SendNowToolStripMenuItem.Name = "SendNowToolStripMenuItem"
        Me.SendNowToolStripMenuItem.Size = New System.Drawing.Size(89, 20)
        Me.SendNowToolStripMenuItem.Text = "Send Now"
        '
        'MessageToolStripMenuItem
        '
        Me.MessageToolStripMenuItem.Image = My.Resources.Resources.Toolbar_Open
        Me.MessageToolStripMenuItem.Name = "MessageToolStripMenuItem"
        Me.MessageToolStripMenuItem.Size = New System.Drawing.Size(81, 20)
        Me.MessageToolStripMenuItem.Text = "Message"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintDialog2
        '
        Me.PrintDialog2.UseEXDialog = True
        '
        'frmViewerEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1024, 702)
        Me.Controls.Add(Me.CrystalReportViewerEmail)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmViewerEmail"
        Me.Text = "Example Company - Crystal Report Viewer"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CrystalReportViewerEmail As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents PageSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrinterSetupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OutputTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendNowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CrystalReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExcelRecordsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RTFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextTabDelimitedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog2 As System.Windows.Forms.PrintDialog
    Friend WithEvents MessageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
