''' <summary>
''' A chooser form that returns one Options value to its caller. Each button handler stores a value
''' in SelectedOption and then closes the form, so the caller reads SelectedOption once the form has
''' closed. The field starts as Cancel, so closing the form any other way reports Cancel. No handler
''' here assigns Match. Exceptions in a handler are shown in a message box, not passed on.
''' </summary>
Public Class PopUp

#Region "Enums"
    Public Enum Options
        Link
        Unlink
        Match
        AdjustmentAdd
        AdjustmentEdit
        Cancel
    End Enum
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Holds Cancel until a button handler assigns it.
    ''' </summary>
    Private _options As Options = Options.Cancel
#End Region
#Region "Properties"
    ''' <summary>
    ''' The setter is public, so a caller can set a value before showing the form; any button press
    ''' overwrites it.
    ''' </summary>
    Public Property SelectedOption() As Options
        Get
            Return Me._options
        End Get
        Set(ByVal value As Options)
            Me._options = value
        End Set
    End Property
#End Region
#Region "Class events"
    Public Sub New()
        InitializeComponent()
    End Sub
#End Region

    Private Sub pbBBCancel_Click(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ClickEventArgs) Handles pbBBCancel.Click
        Try
            ' The value is assigned before Close so it is already in place when the caller, or any
            ' closing handler, reads it.
            SelectedOption = Options.Cancel
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' This button reports AdjustmentAdd.
    ''' </summary>
    Private Sub pbBBTransactions_Click(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ClickEventArgs) Handles pbBBTransactions.Click
        Try
            SelectedOption = Options.AdjustmentAdd
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub pbBBLink_Click(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ClickEventArgs) Handles pbBBLink.Click
        Try
            SelectedOption = Options.Link
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub pbBBUnLink_Click(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ClickEventArgs) Handles pbBBUnLink.Click
        Try
            SelectedOption = Options.Unlink
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' This handler is wired to pbFakeCancel and takes plain EventArgs, unlike the other handlers,
    ''' but it records Cancel just as pbBBCancel does.
    ''' </summary>
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbFakeCancel.Click
        Try
            SelectedOption = Options.Cancel
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' AdjustmentEdit is reported here, separately from AdjustmentAdd, so the caller can tell the
    ''' two apart.
    ''' </summary>
    Private Sub pbBBAdjustmentEdit_Click(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ClickEventArgs) Handles pbBBAdjustmentEdit.Click
        Try
            SelectedOption = Options.AdjustmentEdit
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
