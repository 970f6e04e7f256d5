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

    <Fact>
    Public Sub Dictionaries_AddReadAndReplaceByKeyOrPosition()
        Dim names As New DictionaryOfStrStr()
        names.Add("DEP", "Deposit")
        names.Add("CHK", "Check")
        names.Item("CHK") = "Cheque"
        names.SetValueAtElement(0, "Deposit In")

        Dim found As String = Nothing
        Assert.True(names.TryGetValue("CHK", found))
        Assert.Equal("Cheque", found)
        Assert.Equal("Deposit In", names.Item("DEP"))
        Assert.False(names.TryGetValue("WDL", found))
        Assert.Throws(Of ArgumentException)(Sub() names.Add("DEP", "again"))

        Dim codes As New DictionaryOfStrInt()
        codes.Add("DEP", 1)
        Assert.Equal(1, codes.Item("DEP"))
        Dim byCode As New DictionaryOfIntStr()
        byCode.Add(3, "CHK")
        Assert.Equal("CHK", byCode.ElementAt(0))
    End Sub

End Class
