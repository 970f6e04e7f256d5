''' <summary>
''' Plays the ERP's part for 001's add-in face and no more: asks DexBridge.helpVersion, opens
''' AccountLookup on the company database and prints the account index it returns.
''' Usage: DexHost server[,port] user password companyDatabase
''' </summary>
Module Program

    <STAThread>
    Sub Main(ByVal args As String())
        Dim conn As New TWO.Connection.Connection With {
            .Server = args(0), .User = args(1),
            .Password = TWO.Authentication.Security.ConvertToSecureString(args(2)), .Database = args(3)}

        Console.WriteLine(New BankReconciliation.DexBridge().helpVersion())

        Dim chosen As Integer = 0
        Using lookup As New BankReconciliation.AccountLookup
            AddHandler lookup.ReturnVariable, Sub(sender, e) chosen = e.CallbackParm
            lookup.openForm(conn)
            lookup.ShowDialog()
        End Using

        Console.WriteLine(If(chosen = 0, "No account chosen.", "Account index: " & chosen))
    End Sub

End Module
