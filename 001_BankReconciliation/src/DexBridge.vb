Public Class DexBridge

    Public Sub New()
        MyBase.New()
    End Sub
#Region "This region of code is used for AutoLink and other utilities"

    ''' <summary>
    ''' This function is used for the AutoLink function;
    ''' it is used to show the version number of the dll that actually gets executed
    ''' when the team is lauched from Dynamics GP
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function helpVersion() As String
        ' The sole purpose of this function is a check to see which DLL loads from AutoLink
        Dim vStr As String
        Dim ver As Version
        ' Reads the version of this assembly itself, not of the hosting application.
        ver = System.Reflection.Assembly.GetExecutingAssembly.GetName().Version
        vStr = String.Format("Dll Version {0}.{1:00}.{2}.{3}", ver.Major, ver.Minor, ver.Build, ver.Revision)
        Return vStr
    End Function

#End Region

End Class
