''' <summary>
''' Five 102 px items in three columns of a 400 px group: rows start 43 px in.
''' </summary>
Public Class PicGroupTests
    Private ReadOnly _group As New PicGroup With {.Size = New Size(400, 300), .SubItemCount = 3}
    Private ReadOnly _items As New List(Of PicGroupItem)

    Public Sub New()
        For i As Integer = 0 To 4
            ' Each item carries its own three strings so the click report can be matched to the
            ' item that sent it.
            _items.Add(New PicGroupItem(Solid(Color.Red), 100, 60, "type" & i, "path" & i, "mask" & i))
        Next
        _group.ListSubItem = _items
        Ui.Show(_group)
        _group.AddSubItem()
    End Sub

    <Fact>
    Public Sub ItemsAreLaidOutInCentredRows()
        ' The columns are 106 px apart starting at x 43, and the rows are 64 px apart starting at
        ' y 2.
        Assert.Equal({New Point(43, 2), New Point(149, 2), New Point(255, 2), New Point(43, 66), New Point(149, 66)}, _items.Select(Function(i) i.Location))
        ' ChangeLocation is expected to skip hidden items, so items 2 to 4 each move up one slot.
        _items(1).Visible = False
        _group.ChangeLocation()
        Assert.Equal({New Point(43, 2), New Point(149, 2), New Point(255, 2), New Point(43, 66)}, {0, 2, 3, 4}.Select(Function(i) _items(i).Location))
    End Sub

    <Fact>
    Public Sub PressSelectsOneAndClickReportsIt()
        Dim clicked As New List(Of String)
        For Each item In _items
            AddHandler item.ItemClick, Sub(type, path, mask) clicked.Add(type & " " & path & " " & mask)
        Next
        ClickAt(_items(0), 5, 5)
        ' A second click leaves only the newest item marked down, and each click reports its
        ' item's type, path and mask.
        ClickAt(_items(2), 5, 5)
        Assert.Same(_items(2), _group.NextSelectSubItem)
        Assert.Equal({False, False, True, False, False}, _items.Select(Function(i) i.IsMouseDown))
        Assert.Equal({"type0 path0 mask0", "type2 path2 mask2"}, clicked)
    End Sub
End Class
