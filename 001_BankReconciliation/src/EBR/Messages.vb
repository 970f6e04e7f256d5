' Keeps user-facing message text as public string constants, so every caller shares one wording.
Namespace EBR

    Public Module Messages

        Public Const BankRecIsOpenAlready As String = "There is a Dynamics GP Reconciliation already in progress.  You must either complete the Dynamics GP Reconciliation or delete it."

    End Module

End Namespace
