Imports JALVANO

Public Class GroupListTests
    <Fact>
    Public Sub ListFollowsAddsRemovesAndRenamesOfItsGroups()
        OnUI(Sub()
                 Using oForm As New Form
                     ' Filling the form gives the list a real size, so row rectangles can be
                     ' measured.
                     Dim oList As New GroupListBox With {.Dock = DockStyle.Fill}
                     oForm.Controls.Add(oList)
                     oForm.Show()
                     Dim oFirst As New GroupItemCollection("First")
                     Dim oSecond As New GroupItemCollection("Second")
                     Dim oOne As New WaveSample("One", {0.1F})
                     oFirst.Add(oOne)
                     oList.Groups.Add(oFirst)
                     oList.Groups.Add(oSecond)
                     ' The list flattens its groups: each header is followed by its items, in the
                     ' order they were added.
                     Assert.Equal(New Object() {oFirst, oOne, oSecond}, oList.Items.ToArray)

                     Dim oTwo As New WaveSample("Two", {0.2F})
                     oSecond.Add(oTwo)
                     oFirst.Add(New WaveSample("Three", {0.3F}))
                     ' Items added later go to the end of their own group, even when added after
                     ' another group.
                     Assert.Equal({"First", "One", "Three", "Second", "Two"}, oList.Items.Cast(Of IGroupItem).Select(Function(i) i.Name))
                     Assert.Same(oSecond, oList.Groups.GroupOf(oTwo))
                     Assert.True(oList.Groups.Contains(oSecond))
                     ' Only the groups themselves count as contained, not the items inside them.
                     Assert.False(oList.Groups.Contains(oTwo))
                     Assert.False(oList.Groups.Contains(Nothing))

                     ' Collapsed groups hide their rows; a click on the header opens them.
                     Assert.Equal(0, oList.GetItemRectangle(oTwo).Height)
                     ' The header row of the second group, which is collapsed at this point.
                     Dim oHeader As Rectangle = oList.GetItemRectangle(oSecond)
                     ' Down, up and click are raised in order at a point inside the header, as a
                     ' real click would produce.
                     Raise(oList, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, oHeader.X + 30, oHeader.Y + 5, 0))
                     Raise(oList, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, oHeader.X + 30, oHeader.Y + 5, 0))
                     Raise(oList, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, oHeader.X + 30, oHeader.Y + 5, 0))
                     ' The list's indexer, given a group, now reads True after the header was
                     ' clicked.
                     Assert.True(oList(oSecond))
                     Assert.True(oList.GetItemRectangle(oTwo).Height > 0)

                     ' A rename raises ItemNameChanged for the edited item.
                     Dim oRenamed As IGroupItem = Nothing
                     ' Records which item the event reports.
                     AddHandler oList.ItemNameChanged, Sub(s, e) oRenamed = e.Item
                     ' The selection is placed on a different item, so the check shows the event
                     ' reports the edited item rather than the selected one.
                     oList.SelectedItem = oOne
                     oList.StartEdit(oTwo)
                     RenameInPlace(oList, "Deux")
                     Assert.Same(oTwo, oRenamed)
                     Assert.Equal("Deux", oTwo.Name)

                     ' Sorting reorders the rows of collapsed groups too.
                     Dim oBeta As New WaveSample("Beta", {0.4F})
                     oFirst.Add(oBeta)
                     ' The first group was never opened, yet its items are still sorted below.
                     Assert.False(oList(oFirst))
                     ' Sorting orders the items within each group by name; Beta now comes before
                     ' One.
                     oList.Sorted = True
                     Assert.Equal({"First", "Beta", "One", "Three", "Second", "Deux"}, oList.Items.Cast(Of IGroupItem).Select(Function(i) i.Name))

                     ' The selection stays on its item when a row above it goes.
                     oList.SelectedItem = oOne
                     ' Beta's row is above One's, so the selected row shifts up.
                     oFirst.Remove(oBeta)
                     Assert.Same(oOne, oList.SelectedItem)
                     ' Removing the selected item itself takes it out of the list.
                     oFirst.Remove(oOne)
                     Assert.DoesNotContain(oOne, oList.Items.Cast(Of Object))

                     ' A subscriber can cancel a selection.
                     AddHandler oList.SelectedIndexChanging, Sub(s, e) e.Cancel = True
                     oList.SelectedItem = oTwo
                     Assert.NotSame(oTwo, oList.SelectedItem)
                     ' Clearing the groups leaves the list with no rows.
                     oList.Groups.Clear()
                     Assert.Empty(oList.Items.Cast(Of Object))
                 End Using
             End Sub)
    End Sub

    <Fact>
    Public Sub WavesLeftOutOfACollectionNoLongerReportToIt()
        Dim oWaves As New CollectionWave("Waves")
        Dim iChanges As Integer = 0
        ' Counts every item change the collection reports.
        AddHandler oWaves.GroupItemsChanged, Sub(s, e) iChanges += 1
        Dim oRemoved As New WaveSample("Removed", {0.1F})
        Dim oCleared As New WaveSample("Cleared", {0.2F})
        oWaves.Add(oRemoved)
        oWaves.Add(oCleared)
        oWaves.Remove(oRemoved)
        ' Clear must detach from Cleared just as Remove detached from Removed.
        oWaves.Clear()
        ' Add, Remove and Clear raised changes of their own, so the count starts again here.
        iChanges = 0
        oRemoved.Name = "Renamed"
        oCleared.Name = "Renamed too"
        ' Renaming waves that are no longer in the collection reports nothing to it.
        Assert.Equal(0, iChanges)
    End Sub
End Class
