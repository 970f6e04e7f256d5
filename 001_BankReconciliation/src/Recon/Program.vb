Namespace Recon
    ''' <summary>
    ''' The program's start. NotInheritable, so it cannot be derived from.
    ''' </summary>
    Friend NotInheritable Class Program

        ''' <summary>Runs the main window, which has the user log in and choose a company as it loads.</summary>
        <STAThread()>
        Shared Sub Main()
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)
            Application.Run(My.Forms.frmBankRec)
        End Sub

    End Class
End Namespace
