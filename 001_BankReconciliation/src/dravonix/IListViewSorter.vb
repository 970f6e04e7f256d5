' Declares a contract for comparing two strings, lhs and rhs, that yields an integer result.
Namespace dravonix

    Public Interface IListViewSorter

        Function Compare(lhs As String, _
                         rhs As String) As Integer

    End Interface

End Namespace
