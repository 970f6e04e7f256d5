Imports System.IO
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

''' <summary>
''' The bank import part of the main window: a bank statement file (the canonical delimited file,
''' tab or comma, or OFX) is imported into the checkbook's bank lines, and the import history
''' (VaultTreeView) shows the checkbook's imports, reloads one into the bank lines or deletes it.
''' The work is ImportWindow's and VaultTreeView's; these are its triggers.
''' </summary>
Partial Public Class frmBankRec

    ''' <summary>The import file dialog's filters in FilterIndex order: 1 tab-delimited, 2 comma-delimited, 3 OFX.</summary>
    Friend Const ImportFileFilter As String = "Tab-delimited file (*.txt;*.tab)|*.txt;*.tab|Comma-delimited file (*.csv;*.txt)|*.csv;*.txt|OFX file (*.ofx;*.qfx)|*.ofx;*.qfx"

    Private Function NewImportWindow() As ImportWindow
        Return New ImportWindow(_mainWindow.ProcessSettings.OfxSettings) With {.ConnCls = _connection}
    End Function

    ''' <summary>
    ''' Imports the file into the selected checkbook's bank lines as the dialog's filter (1 tab,
    ''' 2 comma, 3 OFX) says, then fills both lists (the GP list's refill resets links to deleted lines)
    ''' and the reconciliation panel whatever the outcome (a failed import may have deleted the lines
    ''' first); a failure shows on the bank status bar.
    ''' </summary>
    Friend Sub ImportFile(ByVal fileName As String, ByVal filterIndex As Integer)
        Attempt(Sub()
                    Select Case filterIndex
                        Case 3
                            NewImportWindow().ImportOFX(fileName, Me)
                        Case 2
                            NewImportWindow().ImportDelimitedFile(fileName, Me, {","})
                        Case Else
                            NewImportWindow().ImportDelimitedFile(fileName, Me, {vbTab})
                    End Select
                    StatusBarBank.Text = String.Format("Imported {0}.", Path.GetFileName(fileName))
                End Sub, StatusBarBank)
        If _listsLoaded Then Attempt(Sub()
                                        FillGPList()
                                        FillBankList()
                                        PopulateReconciliation()
                                    End Sub, StatusBarBank)
    End Sub

    ''' <summary>
    ''' The checkbook's import history: a tree of its imports (Import ID, first and last date);
    ''' selecting one lists its lines; Reload puts the selected import back into the bank lines,
    ''' Delete removes it from the history.
    ''' </summary>
    Friend Function NewImportHistory(ByVal checkbookID As String) As Form
        Dim vault As New VaultTreeView(CType(_connection.Clone(), TWO.Connection.Connection))
        Dim history As New Form With {.Name = "ImportHistory", .Text = String.Format("Import history - {0}", checkbookID),
            .Size = New Size(640, 420), .StartPosition = FormStartPosition.CenterParent, .ShowInTaskbar = False, .MinimizeBox = False}
        Dim tree As New AdvTree With {.Name = "AdvTreeImports", .Dock = DockStyle.Fill, .HideSelection = False}
        Dim status As New StatusBar With {.Name = "StatusBarImports"}
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
        Dim reload As New ButtonX With {.Name = "btnReloadImport", .Text = "Reload", .Width = 90}
        Dim delete As New ButtonX With {.Name = "btnDeleteImport", .Text = "Delete", .Width = 90}
        buttons.Controls.AddRange({delete, reload})
        history.Controls.AddRange({tree, buttons, status})

        Dim selectedImport = Function() As Node
                                 Dim n = CType(tree.SelectedNode, Node)
                                 Return If(n IsNot Nothing AndAlso n.Level = 2, CType(n.Parent, Node), n)
                             End Function
        Dim build = Sub()
                        vault.ConstructTree(tree, checkbookID)
                        ' Under Mono the cleared tree keeps its old node as the selection.
                        tree.SelectedNode = Nothing
                        tree.Nodes(0).Expand()
                    End Sub
        build()
        AddHandler tree.AfterSelect, Sub(s, e) Attempt(Sub()
                                                           If e.Node.Level = 1 AndAlso e.Node.Nodes.Count = 0 Then
                                                               vault.loadImportIDData(CType(e.Node, Node), CStr(e.Node.Tag))
                                                               e.Node.Expand()
                                                           End If
                                                       End Sub, status)
        AddHandler reload.Click, Sub(s, e) Attempt(Sub()
                                                       Dim n = selectedImport()
                                                       If n Is Nothing OrElse n.Tag Is Nothing Then Throw New ApplicationException("You must select an Import ID from below.")
                                                       NewImportWindow().GetHistoricalBankData(checkbookID, CStr(n.Tag), Me)
                                                       status.Text = String.Format("Import {0} reloaded.", n.Tag)
                                                   End Sub, status)
        AddHandler delete.Click, Sub(s, e) Attempt(Sub()
                                                       Dim n = selectedImport()
                                                       vault.DeleteNode(n, checkbookID)
                                                       build()
                                                       status.Text = String.Format("Import {0} deleted from the history.", n.Tag)
                                                   End Sub, status)
        AddHandler history.FormClosed, Sub(s, e) vault.Dispose()
        Return history
    End Function

#Region "Triggers"
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        If ddlCheckbookID.SelectedItem Is Nothing Then Return
        Using dlg As New OpenFileDialog With {.Title = "Import bank transactions", .Filter = ImportFileFilter}
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            ImportFile(dlg.FileName, dlg.FilterIndex)
        End Using
    End Sub

    Private Sub btnImportHistory_Click(sender As Object, e As EventArgs) Handles btnImportHistory.Click
        If ddlCheckbookID.SelectedItem Is Nothing Then Return
        Dim history As Form = Nothing
        Attempt(Sub() history = NewImportHistory(CStr(ddlCheckbookID.SelectedItem)), StatusBarBank)
        If history Is Nothing Then Return
        Using history
            history.ShowDialog(Me)
        End Using
        If _listsLoaded Then FillLists()
    End Sub
#End Region

End Class
