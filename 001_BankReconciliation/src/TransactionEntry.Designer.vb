<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TransactionEntry
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lblChekbkid = New System.Windows.Forms.Label()
        Me.txtChekbkid = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblReconum = New System.Windows.Forms.Label()
        Me.txtReconum = New BankReconciliation.GPStyleNumericField()
        Me.lblCmrecnum = New System.Windows.Forms.Label()
        Me.txtCmrecnum = New BankReconciliation.GPStyleNumericField()
        Me.lblTrxType = New System.Windows.Forms.Label()
        Me.ddlTrxType = New System.Windows.Forms.ComboBox()
        Me.lblTrxDate = New System.Windows.Forms.Label()
        Me.dtTrxDate = New System.Windows.Forms.DateTimePicker()
        Me.lblDocNumber = New System.Windows.Forms.Label()
        Me.txtDocNumber = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.txtDescription = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lblTrxamnt = New System.Windows.Forms.Label()
        Me.txtTrxamnt = New BankReconciliation.GPStyleNumericField()
        Me.lblAccountNumber = New System.Windows.Forms.Label()
        Me.txtAccountNumber = New CustomToolsDravonix.AccountNumber()
        Me.pbAccountLookup = New DevComponents.DotNetBar.ButtonX()
        Me.pbSave = New DevComponents.DotNetBar.ButtonX()
        Me.pbCancel = New DevComponents.DotNetBar.ButtonX()
        Me.SuperValidator1 = New DevComponents.DotNetBar.Validator.SuperValidator(Me.components)
        Me.SuspendLayout()
        Dim labels() As Label = {Me.lblChekbkid, Me.lblReconum, Me.lblCmrecnum, Me.lblTrxType, Me.lblTrxDate, Me.lblDocNumber, Me.lblDescription, Me.lblTrxamnt, Me.lblAccountNumber}
        Dim texts() As String = {"Checkbook ID", "Reconciliation", "CM Record No.", "Type", "Date", "Document No.", "Description", "Amount", "Account"}
        Dim fields() As Control = {Me.txtChekbkid, Me.txtReconum, Me.txtCmrecnum, Me.ddlTrxType, Me.dtTrxDate, Me.txtDocNumber, Me.txtDescription, Me.txtTrxamnt, Me.txtAccountNumber}
        Dim names() As String = {"txtChekbkid", "txtReconum", "txtCmrecnum", "ddlTrxType", "dtTrxDate", "txtDocNumber", "txtDescription", "txtTrxamnt", "txtAccountNumber"}
        For i As Integer = 0 To labels.Length - 1
            labels(i).AutoSize = True
            labels(i).Location = New System.Drawing.Point(12, 15 + i * 28)
            labels(i).Name = "lbl" & names(i).Substring(3)
            labels(i).Text = texts(i)
            fields(i).Location = New System.Drawing.Point(110, 12 + i * 28)
            fields(i).Name = names(i)
            fields(i).Size = New System.Drawing.Size(200, 20)
            fields(i).TabIndex = i
            Me.Controls.Add(labels(i))
            Me.Controls.Add(fields(i))
        Next
        Me.txtChekbkid.ReadOnly = True
        Me.txtReconum.ReadOnly = True
        Me.txtReconum.NumberOfDecimalPlaces = 0
        Me.txtCmrecnum.ReadOnly = True
        Me.txtCmrecnum.NumberOfDecimalPlaces = 0
        Me.ddlTrxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.dtTrxDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.txtDocNumber.MaxLength = 21
        Me.txtDescription.MaxLength = 31
        Me.txtAccountNumber.Size = New System.Drawing.Size(166, 20)
        Me.txtAccountNumber.AccountNumberX1.ReadOnly = True
        '
        'pbAccountLookup
        '
        Me.pbAccountLookup.Location = New System.Drawing.Point(282, 235)
        Me.pbAccountLookup.Name = "pbAccountLookup"
        Me.pbAccountLookup.Size = New System.Drawing.Size(28, 23)
        Me.pbAccountLookup.TabIndex = 9
        Me.pbAccountLookup.Text = "..."
        Me.SuperValidator1.SetValidator1(Me.ddlTrxType, New DevComponents.DotNetBar.Validator.RequiredFieldValidator("Choose the adjustment type."))
        Me.SuperValidator1.SetValidator1(Me.txtDocNumber, New DevComponents.DotNetBar.Validator.RequiredFieldValidator("Enter the document number."))
        '
        'pbSave
        '
        Me.pbSave.Location = New System.Drawing.Point(154, 274)
        Me.pbSave.Name = "pbSave"
        Me.pbSave.Size = New System.Drawing.Size(75, 25)
        Me.pbSave.TabIndex = 10
        Me.pbSave.Text = "Save"
        '
        'pbCancel
        '
        Me.pbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.pbCancel.Location = New System.Drawing.Point(235, 274)
        Me.pbCancel.Name = "pbCancel"
        Me.pbCancel.Size = New System.Drawing.Size(75, 25)
        Me.pbCancel.TabIndex = 11
        Me.pbCancel.Text = "Cancel"
        '
        'TransactionEntry
        '
        Me.AcceptButton = Me.pbSave
        Me.CancelButton = Me.pbCancel
        Me.ClientSize = New System.Drawing.Size(326, 311)
        Me.Controls.Add(Me.pbAccountLookup)
        Me.Controls.Add(Me.pbSave)
        Me.Controls.Add(Me.pbCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TransactionEntry"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Adjustment"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblChekbkid As System.Windows.Forms.Label
    Friend WithEvents txtChekbkid As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblReconum As System.Windows.Forms.Label
    Friend WithEvents txtReconum As BankReconciliation.GPStyleNumericField
    Friend WithEvents lblCmrecnum As System.Windows.Forms.Label
    Friend WithEvents txtCmrecnum As BankReconciliation.GPStyleNumericField
    Friend WithEvents lblTrxType As System.Windows.Forms.Label
    Friend WithEvents ddlTrxType As System.Windows.Forms.ComboBox
    Friend WithEvents lblTrxDate As System.Windows.Forms.Label
    Friend WithEvents dtTrxDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDocNumber As System.Windows.Forms.Label
    Friend WithEvents txtDocNumber As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lblTrxamnt As System.Windows.Forms.Label
    Friend WithEvents txtTrxamnt As BankReconciliation.GPStyleNumericField
    Friend WithEvents lblAccountNumber As System.Windows.Forms.Label
    Friend WithEvents txtAccountNumber As CustomToolsDravonix.AccountNumber
    Friend WithEvents pbAccountLookup As DevComponents.DotNetBar.ButtonX
    Friend WithEvents pbSave As DevComponents.DotNetBar.ButtonX
    Friend WithEvents pbCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperValidator1 As DevComponents.DotNetBar.Validator.SuperValidator
End Class
