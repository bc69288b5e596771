Imports System.IO
Imports WELVALIX.Controls

''' <summary>
''' 80 px pictures, 2 px apart.
''' </summary>
Public Class ImagePreviewListTests
    ''' <summary>
    ''' CanDelete lets the delete button be placed on whichever picture is selected.
    ''' </summary>
    Private ReadOnly _list As New ImagePreviewList With {.CanDelete = True}
    Private ReadOnly _events As New List(Of String)

    Public Sub New()
        ' Selection and deletion are logged in one list so the test can check the order in which
        ' they are reported.
        AddHandler _list.SelectedChanged, Sub() _events.Add("selected " & _list.SelectedIndex)
        AddHandler _list.DeletedFile, Sub(sender, index) _events.Add("deleted " & index)
        Ui.Show(_list)
        _list.ElementImgSize = New Size(80, 60)
    End Sub

    <Fact>
    Public Sub AddSelectDeleteAndClear()
        Dim file As String = Path.GetTempFileName()
        ' The blue 160x120 file is added by path, and the test expects it to be scaled to the
        ' 80x60 element size like the bitmaps are.
        Solid(Color.Blue, 160, 120).Save(file, Imaging.ImageFormat.Png)
        _list.AddImage(Solid(Color.Red))
        _list.AddImage(file)
        _list.AddImage(Solid(Color.Lime))
        Assert.Equal(New Size(80, 60), _list.GetItemByIndex(1).Image.Size)
        ' A 2 px margin and an 82 px pitch (an 80 px picture plus a 2 px gap) give 2, 84 and 166.
        Assert.Equal({2, 84, 166}, Enumerable.Range(0, 3).Select(Function(i) _list.GetItemByIndex(i).Left))

        ClickAt(_list.GetItemByIndex(1), 5, 5)
        Assert.Equal(1, _list.SelectedIndex)
        Assert.Same(_list.GetItemByIndex(1), _list.Btn_Delete.Parent)
        ' Child index 0 puts the delete button at the front of the picture's z-order.
        Assert.Equal(0, _list.GetItemByIndex(1).Controls.GetChildIndex(_list.Btn_Delete))

        ' Deleting index 1 is expected to be reported, followed by a move of the selection to
        ' index 0. The lime picture then slides into slot 1 at left 84.
        ClickAt(_list.Btn_Delete, 5, 5)
        Assert.Equal({"selected 1", "deleted 1", "selected 0"}, _events)
        Assert.Equal({2, 84}, Enumerable.Range(0, 2).Select(Function(i) _list.GetItemByIndex(i).Left))
        Assert.Equal(Color.Lime.ToArgb, DirectCast(_list.GetItemByIndex(1).Image, Bitmap).GetPixel(1, 1).ToArgb)

        ' After Clear the selection is -1 and the strip is empty, yet a new picture can still be
        ' selected and host the delete button again.
        _list.Clear()
        Assert.Equal(-1, _list.SelectedIndex)
        Assert.Equal(0, _list.Pan_ShowPic.Controls.Count)
        _list.AddImage(Solid(Color.Red))
        ClickAt(_list.GetItemByIndex(0), 5, 5)
        Assert.Same(_list.GetItemByIndex(0), _list.Btn_Delete.Parent)
    End Sub

    ''' <summary>
    ''' Each press of an arrow starts the handle gliding over a few timer ticks, up to the strip's end.
    ''' </summary>
    <Fact>
    Public Sub ArrowsScrollToTheEndsOfTheStrip()
        ' Six 80 px pictures are wider than the visible border, so the scroll handle is expected
        ' to appear.
        For i As Integer = 1 To 6
            _list.AddImage(Solid(Color.Red))
        Next
        Assert.True(_list.Pic_Roll.Visible)
        Dim timer = DirectCast(_list.FindChild("Timer_ImageMove"), Timer)
        ' Ticks are raised by hand until the timer stops itself, so each glide finishes before the
        ' next press. A timer that never stopped would keep this loop running.
        Dim pressAndWait = Sub(button As Control)
                               Press(button, 5, 5)
                               Release(button, 5, 5)
                               While timer.Enabled
                                   Raise(timer, "OnTick", EventArgs.Empty)
                               End While
                           End Sub
        ' This is how much wider the strip is than its visible border, which is the furthest the
        ' strip can shift left.
        Dim hidden As Integer = _list.Pan_ShowPic.Width - _list.Pan_ImageBorder.Width
        pressAndWait(_list.Btn_Right)
        ' One press should move the strip some of the way, but neither zero nor all the way.
        Assert.InRange(_list.Pan_ShowPic.Left, 1 - hidden, -1)
        For i As Integer = 1 To 4
            pressAndWait(_list.Btn_Right)
        Next
        Assert.Equal(-hidden, _list.Pan_ShowPic.Left)
        For i As Integer = 1 To 5
            pressAndWait(_list.Btn_Left)
        Next
        Assert.Equal(0, _list.Pan_ShowPic.Left)
    End Sub
End Class
