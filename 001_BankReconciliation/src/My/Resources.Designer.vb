Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The program's images (My/Resources.resx), looked up by name.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("BankReconciliation.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Select_icon() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Select_icon"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Toolbar_Cancel() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Toolbar_Cancel"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
