''' <summary>
''' frmBankRec's link, unlink, match and adjustment triggers: the pop-up menu on both lists, and the
''' adjustments that MainWindow reports through AdjustmentCalled.
''' </summary>
Partial Public Class frmBankRec

    ''' <summary>An adjustment was saved (MainWindow.AutoAdjust); the open window shows it in its GP list.</summary>
    Public Shared Event AdjustmentCalled(ByVal e As AddAdjustmentEventArgs)

    Public Shared Sub RaiseAdjustmentCalled(ByVal e As AddAdjustmentEventArgs)
        RaiseEvent AdjustmentCalled(e)
    End Sub

End Class
