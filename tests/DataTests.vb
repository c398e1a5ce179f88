Imports yLend2

Public Class DataTests

    <Fact>
    Public Sub DataFileGivesBackWhatWasWritten()
        Dim Written As New clsItems
        ' The title holds &, < and >, the names hold letters outside ASCII and the address holds a
        ' line break, so the round trip tests that the text is escaped and decoded; the 29
        ' February date is a leap day.
        Written.AddItem(New clsItem With {.Title = "Pots & <pans> > 2", .LentTo = "Zoë Ærøskøbing", .Phone = "+45 12", .Address = "Vej 1" & vbCrLf & "Ærø", .DateLent = #2/29/2024#})
        Written.AddItem(New clsItem With {.Title = "Book", .LentTo = "Bob", .DateLent = #12/31/1999#})
        Dim Data As New Text.StringBuilder
        Assert.True(Written.WriteXML(Data))

        Dim Read As New clsItems
        Assert.True(Read.CreateFromXML(Data.ToString))

        Assert.Equal(2, Read.Count)
        For i As Integer = 1 To 2
            Dim Before As clsItem = Written.ItemByIndex(i), After As clsItem = Read.ItemByIndex(i)
            ' Both items are compared as arrays of strings, with DateLent in the sortable "s"
            ' form, which keeps the time only to the second.
            Assert.Equal({Before.ID.ToString, Before.Title, Before.LentTo, Before.Phone, Before.Address, Before.DateLent.ToString("s")},
                         {After.ID.ToString, After.Title, After.LentTo, After.Phone, After.Address, After.DateLent.ToString("s")})
            ' Neither item set a SortOrder, so the item's 1-based position in the list is what
            ' must come back here.
            Assert.Equal(i, After.SortOrder)
        Next
    End Sub

    <Fact>
    Public Sub ResortOrdersBySortOrderAndKeepsTies()
        Dim List As New clsItems
        For Each Entry As String In {"a3", "b1", "c2", "d1", "e2"}
            List.AddItem(New clsItem With {.Title = Entry(0), .SortOrder = CInt(CStr(Entry(1)))})
        Next
        List.Resort()
        ' The sort orders are a3 b1 c2 d1 e2, giving b and d, then c and e, then a; the ties keep
        ' the order they were added in only if the sort is stable.
        Assert.Equal("bdcea", String.Concat(List.Select(Function(Item) Item.Title)))
    End Sub

    <Fact>
    Public Sub AnIDThatIsNotInTheListIsLoggedAndChangesNothing()
        NewDataFolder()
        Dim List As New clsItems
        Dim Item As New clsItem With {.Title = "Ladder"}
        List.AddItem(Item)
        Assert.True(Item.AddedToProject)
        ' With only one item in the list, its ID plus one cannot be taken.
        Assert.False(List.IDUsed(Item.ID + 1))
        Assert.Null(List.ItemByID(Item.ID + 1))

        List.RemoveItemByID(Item.ID + 1)
        ' AddAction only keeps the line in memory, so it must be flushed before the log file is
        ' read.
        cLog.WriteActionsToLog()

        Assert.Same(Item, List.Single)
        Assert.Contains("Tried to remove item with ID " & (Item.ID + 1) & " but it's not in the project.", File.ReadAllText(cLog.CurrentLogFilename))
    End Sub

End Class
