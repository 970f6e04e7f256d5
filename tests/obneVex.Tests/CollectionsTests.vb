''' <summary>
''' Checks ListOf as a list of values: three strings are added, counted and searched, with FindIndex
''' giving the zero-based position or -1, and Sort putting them in alphabetical order.
''' </summary>
Public Class CollectionsTests

    <Fact>
    Public Sub ListOf_AddsFindsAndSortsByValue()
        Dim list As New ListOf()
        list.Add("pear") : list.Add("apple") : list.Add("fig")

        Assert.Equal(3, list.Count)
        Assert.True(list.Exists("apple"))
        Assert.Equal(2, list.FindIndex("fig"))
        Assert.Equal(-1, list.FindIndex("kiwi"))
        list.Sort()
        Assert.Equal("apple", CStr(list.Item(0)))
        Assert.Equal("pear", CStr(list.Item(2)))
    End Sub

End Class
