Imports WELVALIX.Controls

''' <summary>
''' Three groups, the first of 90 px tiles in two columns and built expanded, the others built
''' collapsed, in a bar on a shown form.
''' </summary>
Public Class CustomSideBarTests
    Private ReadOnly _bar As New CustomSideBar With {.Size = New Size(202, 409)}
    Private ReadOnly _tiles As New List(Of CustomSideBarSubItem)
    Private ReadOnly _first As CustomSideBarItem
    Private ReadOnly _second As CustomSideBarItem
    Private ReadOnly _third As CustomSideBarItem

    Public Sub New()
        For i As Integer = 0 To 4
            ' The tiles are 89 px square and differ only in red, 40 * i, so a pixel tells which
            ' tile's picture is showing; tile 3 is red 120.
            _tiles.Add(New CustomSideBarSubItem(i, Solid(Color.FromArgb(40 * i, 0, 0), 30, 30), 89, 89, "tile" & i, i))
        Next
        _first = New CustomSideBarItem(1, "first", "First", 2, _tiles, True)
        _second = New CustomSideBarItem(2, "second", "Second", 2, New List(Of CustomSideBarSubItem), False)
        _third = New CustomSideBarItem(3, "third", "Third", 2, New List(Of CustomSideBarSubItem), False)
        _bar.AddSideBarItem(_first, _second, _third)
        Ui.Show(_bar)
        ' Sub-items are added only after the bar is shown, so the asserted layout uses the size
        ' the shown bar really has.
        _first.AddSubItem()
    End Sub

    <Fact>
    Public Sub OneGroupExpandsToFillTheBar()
        ' Collapsed groups keep 20 px headers and stack under the expanded group, so each Top is
        ' the sum of the heights above it: 0, 339 and 339 + 20.
        Assert.Equal({339, 20, 20}, {_first.Height, _second.Height, _third.Height})
        Assert.Equal({0, 339, 359}, {_first.Top, _second.Top, _third.Top})

        ClickAt(_third, 50, 10)
        Assert.Equal({False, False, True}, {_first.IsExpand, _second.IsExpand, _third.IsExpand})
        Assert.Equal({0, 20, 40}, {_first.Top, _second.Top, _third.Top})
        Assert.Equal({20, 20, 339}, {_first.Height, _second.Height, _third.Height})

        ' The whole 100 px of growth is expected to go to the expanded group, which goes from 339
        ' to 439.
        _bar.Height += 100
        Assert.Equal(439, _third.Height)
    End Sub

    <Fact>
    Public Sub TilesSelectAndReportTheirName()
        ' The tiles sit 2 px in with a 92 px pitch across two columns, so tile 4 starts the third
        ' row at y = 2 + 2 * 92 = 186.
        Assert.Equal({New Point(2, 2), New Point(94, 2), New Point(2, 94), New Point(94, 94), New Point(2, 186)}, _tiles.Select(Function(t) t.Location))
        Dim clicked As New List(Of String)
        For Each tile In _tiles
            AddHandler tile.ItemClick, Sub(name) clicked.Add(name)
            AddHandler tile.SettingClick, Sub(name) clicked.Add("setting " & name)
        Next
        ' A press alone is expected to report ItemClick. Pressing tile 3 after tile 1 should leave
        ' only tile 3 marked down.
        Press(_tiles(1), 10, 10)
        Press(_tiles(3), 10, 10)
        Assert.Same(_tiles(3), _first.NextSelectSubItem)
        Assert.Equal({False, False, False, True, False}, _tiles.Select(Function(t) t.IsMouseDown))
        ClickAt(DirectCast(_tiles(3).FindChild("Setting_IB"), WELVALIXImageButton), 5, 5)
        Assert.Equal({"tile1", "tile3", "setting tile3"}, clicked)
    End Sub

    <Fact>
    Public Sub HoveredTileShowsItsPictureEnlarged()
        Raise(_tiles(3), "OnMouseEnter", EventArgs.Empty)
        Assert.True(_first.HintPan.Visible)
        Assert.Equal(New Rectangle(2, 184, 182, 182), _first.HintPan.Bounds)
        ' The centre pixel (91, 91) of the 182 px enlarged picture should carry tile 3's colour,
        ' red 40 * 3 = 120.
        Assert.Equal(Color.FromArgb(120, 0, 0).ToArgb, DirectCast(_first.HintPic.Image, Bitmap).GetPixel(91, 91).ToArgb)
        Raise(_tiles(3), "OnMouseLeave", EventArgs.Empty)
        Assert.False(_first.HintPan.Visible)
    End Sub
End Class
