Namespace Recon
    ''' <summary>
    ''' Has no members and is NotInheritable, so it cannot be derived from.
    ''' </summary>
    Friend NotInheritable Class Program

    End Class
End Namespace
