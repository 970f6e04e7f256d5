
Partial Friend Class MainWindow

    ''' <summary>A selected GP line that is linked (LinkID not 0): one MatchLinkedRecords marks cleared.</summary>
    Private Shared Function IsGPItemValidSelected(ByVal item As ListViewItem) As Boolean
        Return item.Selected AndAlso TWO.Shared.Common.ToInt(item.SubItems(ColumnHeaderNames.TrxLinkID.ToString).Text) <> 0
    End Function

    ''' <summary>A selected bank line that is linked: the same test as IsGPItemValidSelected.</summary>
    Private Shared Function IsBKItemValidSelected(ByVal item As ListViewItem) As Boolean
        Return IsGPItemValidSelected(item)
    End Function

End Class
