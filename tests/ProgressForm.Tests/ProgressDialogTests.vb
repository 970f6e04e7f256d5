Imports ProgressForm

Public Class ProgressDialogTests

    Private Shared Function TextOf(dlg As ProgressDialog, name As String) As String
        Dim c = dlg.Controls.Find(name, True)(0)
        Return CStr(dlg.Invoke(Function() c.Text))
    End Function

    Private Shared Sub WaitFor(cond As Func(Of Boolean))
        Dim until = Date.Now.AddSeconds(20)
        While Not cond()
            If Date.Now > until Then Throw New TimeoutException()
            Thread.Sleep(50)
        End While
    End Sub

    ' As 001 runs it: built on the caller's thread, shown by Progress() on a worker thread,
    ' updated and closed from the caller's thread.
    <Fact>
    Public Sub ShownOnAWorkerThread_UpdatesAndQuitsFromTheCaller()
        Dim dlg As New ProgressDialog With {.Title = "Bank Reconciliation", .Message = "Importing...",
                                            .VersionInfo = New Version(5, 1, 2, 3)}
        Dim worker As New Thread(AddressOf dlg.Progress)
        worker.Start()
        WaitFor(Function() dlg.IsHandleCreated AndAlso dlg.Visible)

        Assert.Equal("Bank Reconciliation", TextOf(dlg, "ApplicationTitle"))
        Assert.Equal("Version 5.01.2.3", TextOf(dlg, "Version"))
        dlg.MessageUpdate("Row 10 of 20")
        Assert.Equal("Row 10 of 20", TextOf(dlg, "ProcessMsg"))
        Assert.Equal("Row 10 of 20", dlg.Message)

        dlg.Quit()
        Assert.True(worker.Join(20000), "Progress() did not return after Quit")
        Assert.False(dlg.Visible)
    End Sub

    ' A Quit that comes before Progress (the work ended before the worker thread ran) keeps the dialog
    ' from showing at all: Progress returns without loading it.
    <Fact>
    Public Sub Quit_BeforeProgress_KeepsItFromShowing()
        Using dlg As New ProgressDialog()
            Dim loaded = False
            AddHandler dlg.Load, Sub() loaded = True
            dlg.Quit()
            dlg.Progress()
            Assert.False(loaded)
        End Using
    End Sub

    ' Before the dialog has a window there is nothing to invoke on: the text is set directly.
    <Fact>
    Public Sub MessageUpdate_BeforeShown_SetsTheMessageDirectly()
        Using dlg As New ProgressDialog()
            dlg.MessageUpdate("Waiting")
            Assert.False(dlg.IsHandleCreated)
            Assert.Equal("Waiting", dlg.Message)
            Assert.Equal("Waiting", dlg.Controls.Find("ProcessMsg", True)(0).Text)
        End Using
    End Sub

End Class
