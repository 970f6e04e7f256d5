Imports System.Globalization

Namespace dravonix

    ''' <summary>
    ''' Sorts a list view by several columns at once. Each column of the list has a sorter type
    ''' (an IListViewSorter that compares two cell texts); the columns to sort by are given in
    ''' order of precedence, each with its own sort order. Creating the manager sorts the list and
    ''' leaves it sorted that way as rows are added; without columns it leaves the list unsorted.
    ''' </summary>
    Public Class ListViewSortManager
        Implements IComparer

        Private ReadOnly _listView As ListView
        Private ReadOnly _sorters() As IListViewSorter
        Private ReadOnly _columns() As Integer
        Private ReadOnly _orders() As SortOrder

        Public Sub New(listView As ListView, sorterTypes() As Type, columns() As Integer, sortOrders() As SortOrder)
            _listView = listView
            _sorters = sorterTypes.Select(Function(t) CType(Activator.CreateInstance(t), IListViewSorter)).ToArray()
            _columns = columns
            _orders = sortOrders
            ' With no column to sort by (the sorts were cleared) the rows keep the order they have.
            If _columns.Length = 0 Then
                _listView.ListViewItemSorter = Nothing
                Return
            End If
            _listView.ListViewItemSorter = Me
            _listView.Sort()
        End Sub

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Dim itemX = CType(x, ListViewItem)
            Dim itemY = CType(y, ListViewItem)
            For i = 0 To _columns.Length - 1
                Dim column = _columns(i)
                If _orders(i) = SortOrder.None OrElse column >= _sorters.Length Then Continue For
                Dim result = _sorters(column).Compare(CellText(itemX, column), CellText(itemY, column))
                If result <> 0 Then Return If(_orders(i) = SortOrder.Descending, -result, result)
            Next
            Return 0
        End Function

        Private Shared Function CellText(item As ListViewItem, column As Integer) As String
            Return If(column < item.SubItems.Count, item.SubItems(column).Text, String.Empty)
        End Function
    End Class

    ''' <summary>Orders cell texts as text, ignoring case.</summary>
    Public Class ListViewTextSort
        Implements IListViewSorter

        Public Function Compare(lhs As String, rhs As String) As Integer Implements IListViewSorter.Compare
            Return String.Compare(lhs, rhs, StringComparison.CurrentCultureIgnoreCase)
        End Function
    End Class

    ''' <summary>Orders cell texts as whole numbers; text that is no number sorts first.</summary>
    Public Class ListViewInt32Sort
        Implements IListViewSorter

        Public Function Compare(lhs As String, rhs As String) As Integer Implements IListViewSorter.Compare
            Return ReadDecimal(lhs, NumberStyles.Integer Or NumberStyles.AllowThousands).CompareTo(ReadDecimal(rhs, NumberStyles.Integer Or NumberStyles.AllowThousands))
        End Function
    End Class

    ''' <summary>Orders cell texts as numbers; text that is no number sorts first.</summary>
    Public Class ListViewDoubleSort
        Implements IListViewSorter

        Public Function Compare(lhs As String, rhs As String) As Integer Implements IListViewSorter.Compare
            Return ReadDecimal(lhs, NumberStyles.Float Or NumberStyles.AllowThousands).CompareTo(ReadDecimal(rhs, NumberStyles.Float Or NumberStyles.AllowThousands))
        End Function
    End Class

    ''' <summary>Orders cell texts as amounts, with or without a currency sign; text that is no amount sorts first.</summary>
    Public Class ListViewCurrencySort
        Implements IListViewSorter

        Public Function Compare(lhs As String, rhs As String) As Integer Implements IListViewSorter.Compare
            Return ReadDecimal(lhs, NumberStyles.Currency).CompareTo(ReadDecimal(rhs, NumberStyles.Currency))
        End Function
    End Class

    ''' <summary>Orders cell texts as dates; text that is no date sorts first.</summary>
    Public Class ListViewDateSort
        Implements IListViewSorter

        Public Function Compare(lhs As String, rhs As String) As Integer Implements IListViewSorter.Compare
            Return ReadDate(lhs).CompareTo(ReadDate(rhs))
        End Function

        Private Shared Function ReadDate(text As String) As Date
            Dim value As Date
            Return If(Date.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, value), value, Date.MinValue)
        End Function
    End Class

    Friend Module SortParsing
        Friend Function ReadDecimal(text As String, styles As NumberStyles) As Decimal
            Dim value As Decimal
            Return If(Decimal.TryParse(text, styles, CultureInfo.CurrentCulture, value), value, Decimal.MinValue)
        End Function
    End Module

End Namespace
