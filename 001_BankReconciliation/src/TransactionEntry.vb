''' <summary>
''' The adjustment entry form, as far as MainWindow.3's adjustment routines read it (whether the
''' record was deleted or already existed, and its CM record number). The full form comes with
''' the adjustment job (helper "link"), which replaces this file.
''' </summary>
Partial Friend Class TransactionEntry
    Inherits Form

    Friend txtCmrecnum As New GPStyleNumericField
    Friend Property RecordDeleted As Boolean
    Friend Property ExistingRecord As Boolean
End Class
