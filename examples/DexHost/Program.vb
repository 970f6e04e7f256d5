''' <summary>
''' Plays the ERP's part for 001's add-in face and no more: asks DexBridge.helpVersion which DLL it
''' loaded and prints the answer.
''' </summary>
Module Program

    Sub Main()
        Console.WriteLine(New BankReconciliation.DexBridge().helpVersion())
    End Sub

End Module
