Imports BankReconciliation.BNK

''' <summary>
''' frmBankRec's link, unlink, match and adjustment triggers: the pop-up menu (right click on either
''' list), the Match and Unmatch buttons, the linked lines shown when a linked line is selected, and
''' the adjustments that MainWindow reports through AdjustmentCalled.
''' </summary>
Partial Public Class frmBankRec

    ''' <summary>An adjustment was saved (MainWindow.AutoAdjust); the open window shows it in its GP list.</summary>
    Public Shared Event AdjustmentCalled(ByVal e As AddAdjustmentEventArgs)

    Public Shared Sub RaiseAdjustmentCalled(ByVal e As AddAdjustmentEventArgs)
        RaiseEvent AdjustmentCalled(e)
    End Sub

    ''' <summary>The colour of the lines of the selected link.</summary>
    Friend Shared ReadOnly LinkColor As Color = Color.LightSkyBlue

    Private ReadOnly _coloredGP As New List(Of Integer)
    Private ReadOnly _coloredBank As New List(Of Integer)

    Private Sub frmBankRec_LinkLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        AddHandler AdjustmentCalled, AddressOf ShowAdjustment
        DragNDropListViewGP.AddLVCheckHandler(Me)
        DragNDropListViewGP.AddLVCheckedHandler(Me)
        DragAndDropListViewBank.AddLVCheckHandler(Me)
        DragAndDropListViewBank.AddLVCheckedHandler(Me)
    End Sub

    Private Sub frmBankRec_LinkClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler AdjustmentCalled, AddressOf ShowAdjustment
    End Sub

    ''' <summary>The pop-up menu: Link, Unlink, Add or Edit an adjustment, Cancel.</summary>
    Private Sub List_MouseUp(sender As Object, e As MouseEventArgs) Handles DragNDropListViewGP.MouseUp, DragAndDropListViewBank.MouseUp
        If e.Button <> MouseButtons.Right OrElse _mainWindow Is Nothing OrElse ddlCheckbookID.SelectedItem Is Nothing Then Return
        Dim choice As PopUp.Options
        Using menu As New PopUp With {.StartPosition = FormStartPosition.Manual, .Location = Cursor.Position}
            menu.ShowDialog(Me)
            choice = menu.SelectedOption
        End Using
        ' Unlink works on the focused list's selection, and the pop-up took the focus.
        DirectCast(sender, Control).Focus()
        Try
            RunPopUpOption(choice)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Match (True) or Unmatch: clears or unclears the selected link's lines in both lists.</summary>
    Private Sub MatchButtons_Click(sender As Object, e As EventArgs) Handles btnMatch.Click, btnUnmatch.Click
        If _mainWindow Is Nothing OrElse ddlCheckbookID.SelectedItem Is Nothing Then Return
        Try
            MatchSelectedLink(sender Is btnMatch)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error message", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>MatchLinkedRecords and UnMatchLinkedRecords detach and reattach the check handlers themselves.</summary>
    Friend Sub MatchSelectedLink(ByVal match As Boolean)
        Dim checkbookID = CStr(ddlCheckbookID.SelectedItem)
        If match Then
            _mainWindow.MatchLinkedRecords(Me, checkbookID)
        Else
            _mainWindow.UnMatchLinkedRecords(Me, checkbookID)
        End If
        ShowTotals()
    End Sub

    Friend Sub RunPopUpOption(ByVal choice As PopUp.Options)
        Dim checkbookID = CStr(ddlCheckbookID.SelectedItem)
        ' Linking and unlinking check and uncheck lines themselves: the check handlers are detached meanwhile.
        DragNDropListViewGP.RemoveLVCheckHandler(Me) : DragNDropListViewGP.RemoveLVCheckedHandler(Me)
        DragAndDropListViewBank.RemoveLVCheckHandler(Me) : DragAndDropListViewBank.RemoveLVCheckedHandler(Me)
        Try
            Select Case choice
                Case PopUp.Options.Link
                    _mainWindow.LinkRecords(DragNDropListViewGP, DragAndDropListViewBank, checkbookID, _coloredGP, _coloredBank, LinkColor,
                                            StatusBarGP, True, ReconciliationInfo, GetAccountFormat(_connection))
                Case PopUp.Options.Unlink
                    _mainWindow.UnlinkRecords(DragNDropListViewGP, DragAndDropListViewBank, checkbookID, _coloredGP, _coloredBank, LinkColor, StatusBarGP)
                Case PopUp.Options.AdjustmentAdd
                    EnterAdjustment(checkbookID, 0D, 0)
                Case PopUp.Options.AdjustmentEdit
                    Dim lvi = DragNDropListViewGP.SelectedItems.Cast(Of ListViewItem).FirstOrDefault
                    If lvi Is Nothing OrElse Not lvi.SubItems(MainWindow.ColumnHeaderNames.TrxType.ToString).Text.Trim.ToTrxTypesGPLV.IsAdjustmentType Then
                        Throw New ApplicationException("Select the adjustment to edit in the GP list.")
                    End If
                    EnterAdjustment(checkbookID, CDec(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxCMRecNum.ToString).Text),
                                    ToInt(lvi.SubItems(MainWindow.ColumnHeaderNames.TrxLinkID.ToString).Text))
                Case Else
                    Return
            End Select
        Finally
            DragNDropListViewGP.AddLVCheckHandler(Me) : DragNDropListViewGP.AddLVCheckedHandler(Me)
            DragAndDropListViewBank.AddLVCheckHandler(Me) : DragAndDropListViewBank.AddLVCheckedHandler(Me)
        End Try
        ShowTotals()
    End Sub

    Private Sub ShowTotals()
        _mainWindow.SetTotals(DragNDropListViewGP, Me, True)
        _mainWindow.SetTotals(DragAndDropListViewBank, Me, False)
        PopulateReconciliation()
    End Sub

    ''' <summary>The adjustment form for a new (cmRecNum 0) or an existing adjustment; a saved one is shown in the GP list.</summary>
    Private Sub EnterAdjustment(ByVal checkbookID As String, ByVal cmRecNum As Decimal, ByVal linkID As Integer)
        Using f As New TransactionEntry(_connection, checkbookID, cmRecNum, linkID, False, ReconciliationInfo, GetAccountFormat(_connection), 0)
            f.ShowDialog(Me)
            If f.DataChanged Then
                _mainWindow.AdjustmentsAddEdit(f, DragNDropListViewGP, checkbookID, _gpSortStates, _gpSortManager, StatusBarGP)
            End If
        End Using
    End Sub

    ''' <summary>An automatic adjustment of a link: added after the selected GP lines.</summary>
    Private Sub ShowAdjustment(ByVal e As AddAdjustmentEventArgs)
        Using gl As New GPListView With {.ConnCls = DirectCast(_connection.Clone, TWO.Connection.Connection)}
            gl.addAdjustment(DragNDropListViewGP, e.CheckBookID, e.CMRecNumber)
        End Using
    End Sub

    ''' <summary>A selected linked line shows its link's lines in both lists.</summary>
    Private Sub List_ItemSelectionChanged(sender As Object, e As ListViewItemSelectionChangedEventArgs) Handles DragNDropListViewGP.ItemSelectionChanged, DragAndDropListViewBank.ItemSelectionChanged
        If Not e.IsSelected OrElse _mainWindow Is Nothing OrElse ddlCheckbookID.SelectedItem Is Nothing Then Return
        Try
            _mainWindow.SetLinkRecordsHightLight(e.Item, DragNDropListViewGP, DragAndDropListViewBank, _coloredGP, _coloredBank,
                                                 CStr(ddlCheckbookID.SelectedItem), LinkColor, StatusBarGP)
        Catch ex As Exception
            StatusBarGP.Text = ex.Message
        End Try
    End Sub

End Class
