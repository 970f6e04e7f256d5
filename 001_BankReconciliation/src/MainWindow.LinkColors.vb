' Highlights linked transactions in the main window's drag-and-drop list views, where each row is
' identified by its TrxSeqNumber column. CreateListOfLinkedItems maps linked sequence numbers to
' row indexes. ColorListSubItems writes a link ID into those rows, colors them and records their
' indexes in a list the caller owns. ClearPriorHighlights later uses that list to undo the
' coloring, and ColorFocusedSelections bolds linked rows that are also selected. CheckLinkRecords
' finds the checkbook's unreconciled reconciliation and passes its number to another
' CheckLinkRecords overload.
Option Strict On
Imports System.Data.Linq.SqlClient
Imports System.Linq.Dynamic
Imports DevComponents.DotNetBar
Imports System.Transactions
Imports System.Data.SqlClient
Imports EvtaNex
Imports EvtaNex.Authentication
Imports EvtaNex.Common
Imports EvtaNex.EzBankRec.ConfigProcessor
Imports EvtaNex.EzBankRec.DataModel
Imports EvtaNex.EzBankRec.Common
Imports CrystalDecisions.CrystalReports.Engine
Imports DevComponents.DotNetBar.Rendering
Imports EvtaNex.EzBankRec
Imports EvtaNex.EzBankRec.BankFormatter
Imports System.Threading
Imports EvtaNex.EzBankRec.CustomerSupport
Imports EvtaNex.EzBankRec.ErrorMsgProcessor
Imports BankReconciliation.DragNDrop
Imports EvtaNex.EzBankRec.Reporting

Partial Friend Class MainWindow

    ''' <summary>
    ''' Bolds every subitem of each row that is both selected and a key of nItemsToBeColored, at 8
    ''' points in the row's existing font family; for example, with rows 2 and 5 selected and keys
    ''' {5, 7}, only row 5 changes.
    ''' </summary>
    Private Sub ColorFocusedSelections(ByVal nListview As DragAndDropListView, ByVal nItemsToBeColored As Dictionary(Of Integer, Integer), ByVal nColor As Drawing.Color)

        Dim _values As List(Of Integer) = (From itms In nListview.Items.Cast(Of Object)() Let i As ListViewItem = CType(itms, ListViewItem) Where i.Selected Select i.Index).ToList
        Dim _lnkitms As List(Of Integer) = (From sel In _values Join col In nItemsToBeColored On sel Equals col.Key Select key = col.Key).ToList

        For Each itm As ListViewItem In (From _itm As ListViewItem In nListview.SelectedItems.Cast(Of ListViewItem)() Where _lnkitms.Contains(_itm.Index))
            'linked records
            For Each col As ListViewItem.ListViewSubItem In itm.SubItems
                Dim explink_siz As Single = 8.0
                col.Font = New System.Drawing.Font(col.Font.FontFamily, explink_siz, Drawing.FontStyle.Bold)

            Next
        Next

    End Sub

    ''' <summary>
    ''' Resets the rows whose indexes were recorded in nColorList to default colors and styles, then
    ''' empties the list so the same rows are not reset again.
    ''' </summary>
    Private Sub ClearPriorHighlights(ByVal nColorList As List(Of Integer), ByVal nListview As DragAndDropListView)

        For Each incr In nColorList

            ' An index past the end, such as one left over after the view was refilled with fewer
            ' rows, is skipped rather than throwing.
            If incr < nListview.Items.Count Then
                Dim itm = nListview.Items(incr)

                itm.BackColor = Drawing.Color.Empty
                For Each col As ListViewItem.ListViewSubItem In itm.SubItems
                    col.BackColor = Drawing.Color.Empty
                    col.ResetStyle()
                Next

            End If

        Next

        nColorList.Clear()

    End Sub

    ''' <summary>
    ''' Returns row index to TrxSeqNumber for the rows whose TrxSeqNumber is a value in the lookup
    ''' groups. A repeated row makes Add throw, and a missing row raises "not visible".
    ''' </summary>
    Private Function CreateListOfLinkedItems(ByVal nLinks As ILookup(Of Decimal, Decimal), ByVal nListview As DragAndDropListView) As Dictionary(Of Integer, Integer)

        Dim _linkedTrx As New Dictionary(Of Integer, Integer)
        Try


            ' Only the elements of each group are looked up; the group keys themselves are never
            ' matched against rows.
            For Each _Links As IGrouping(Of Decimal, Decimal) In nLinks

                For Each _Key As Decimal In _Links

                    ' Convert.ToInt32 rounds a fractional decimal to the nearest even integer, so
                    ' 2.5 becomes 2 and is matched against sequence number 2.
                    Dim _Value As Integer = Convert.ToInt32(_Key)

                    ' Every row is scanned once per linked value, and only the first entry of the
                    ' matches is added.
                    Dim _list As Dictionary(Of Integer, Integer) = (From i As ListViewItem In nListview.Items.Cast(Of ListViewItem)() Where CInt(i.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text) = _Value Select Index = i.Index, Seqnumber = CInt(i.SubItems(ColumnHeaderNames.TrxSeqNumber.ToString).Text)).ToDictionary(Function(k) k.Index, Function(k) k.Seqnumber)

                    If _list.Count > 0 Then
                        _linkedTrx.Add(_list.Keys(0), _list.Values(0))
                    Else
                        Throw New myException("The linked record is not visible")
                    End If

                Next

            Next
            Return _linkedTrx
        Catch ex As Exception
            Throw ex

        End Try

    End Function

    Private Sub ColorListSubItems(ByVal nItemList As Dictionary(Of Integer, Integer), ByVal nListview As DragAndDropListView, ByVal nColorList As List(Of Integer), ByVal nLinkID As Integer, ByVal nColor As Drawing.Color)

        ' Clearing here discards earlier indexes without resetting their colors, so
        ' ClearPriorHighlights must run first if old highlights are to be removed.
        nColorList.Clear()

        For Each itms As KeyValuePair(Of Integer, Integer) In nItemList

            Dim itm As ListViewItem = nListview.Items(itms.Key)
            Dim _subitm As ListViewItem.ListViewSubItemCollection = itm.SubItems()
            ' The link ID gets thousands grouping, so 1234 shows as "1,234" under a culture that
            ' groups with commas.
            _subitm.Item(ColumnHeaderNames.TrxLinkID.ToString).Text = String.Format("{0:#,##0}", nLinkID)
            nColorList.Add(itm.Index)

            itm.BackColor = nColor
            For Each col As ListViewItem.ListViewSubItem In itm.SubItems
                col.BackColor = nColor
            Next
        Next

    End Sub

    ''' <summary>
    ''' Returns True whenever no exception occurs; the link checking itself happens in the overload
    ''' that takes a reconciliation number.
    ''' </summary>
    Friend Function CheckLinkRecords(ByVal nCheckBookID As String) As Boolean

        Try
            Using _cnn As Connection = CType(ConnCls.Clone, Connection)
                Using _context As CompanyDataDataContext = New CompanyDataDataContext(Security.ConvertToUnsecureString(_cnn.SecuredConnectionString))
                    _context.CommandTimeout = CInt(_cnn.TimeOut)
                    _cnn.dbConnect(_context)


                    If _context.existsActiveReconciliation(nCheckBookID, ReconciledState.unreconciled) Then
                        ' SingleOrDefault throws if more than one active unreconciled
                        ' reconciliation comes back for the checkbook.
                        CheckLinkRecords(nCheckBookID, _context.getActiveReconciliation(nCheckBookID, ReconciledState.unreconciled).Select(Function(r) r.RECONUM).SingleOrDefault)
                    End If
                    _context.Connection.Close()

                End Using
            End Using
            Return True

        Catch ex As Exception
            Throw ex
        End Try


    End Function

End Class
