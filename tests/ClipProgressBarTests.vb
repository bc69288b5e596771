Imports WELVALIX.Controls

''' <summary>
''' A bar 217 px wide at Left 10 with a 17 px thumb: 200 px of travel for 100 seconds.
''' </summary>
Public Class ClipProgressBarTests
    Private ReadOnly _bar As New ClipProgressBar With {.Left = 10, .Width = 217, .VideoSecond = 100}
    Private ReadOnly _seconds As New List(Of Integer)

    Public Sub New()
        AddHandler _bar.ScollLactionChange, Sub(s) _seconds.Add(s)
        Ui.Show(_bar)
    End Sub

    ''' <summary>
    ''' One second a tick, also when the video has more seconds than the bar has pixels.
    ''' </summary>
    <Theory>
    <InlineData(100)>
    <InlineData(300)>
    Public Sub PlayMovesTheThumbUntilTheEnd(ByVal videoSecond As Integer)
        _bar.VideoSecond = videoSecond
        _bar.timer_Scoll.Start()
        For tick As Integer = 1 To videoSecond + 10
            Raise(_bar.timer_Scoll, "OnTick", EventArgs.Empty)
        Next
        Assert.Equal(videoSecond, _seconds.Count)
        Assert.Equal(1, _seconds(0))
        Assert.True(_seconds.Zip(_seconds.Skip(1), Function(a, b) b > a).All(Function(rising) rising))
        Assert.Equal(videoSecond, _bar.CurrentSecond)
        Assert.Equal(200, _bar.BtnRect.Left)
        Assert.False(_bar.timer_Scoll.Enabled)
    End Sub

    <Fact>
    Public Sub ClickAndDragSeek()
        ClickAt(_bar, 110, 8)
        Assert.Equal(102, _bar.BtnRect.Left)
        Assert.Equal(51, _bar.CurrentSecond)
        Assert.Equal({51}, _seconds)

        Press(_bar, 105, 8)
        Move(_bar, 155, 8)
        Assert.Equal(152, _bar.BtnRect.Left)
        Release(_bar, 155, 8)
        Assert.Equal(76, _bar.CurrentSecond)

        Press(_bar, 160, 8)
        Move(_bar, 900, 8)
        Release(_bar, 900, 8)
        Assert.Equal(200, _bar.BtnRect.Left)
        Assert.Equal(100, _bar.CurrentSecond)
        Press(_bar, 205, 8)
        Move(_bar, -500, 8)
        Release(_bar, -500, 8)
        Assert.Equal(0, _bar.CurrentSecond)
    End Sub

    ''' <summary>
    ''' The left marker stops at the right one, the right one at the left one, both inside the bar.
    ''' </summary>
    <Fact>
    Public Sub MarkersStayOrderedInsideTheBar()
        Dim left = DirectCast(_bar.FindChild("LeftButtomP_IB"), WELVALIXImageButton)
        Dim right = DirectCast(_bar.FindChild("RightButtomP_IB"), WELVALIXImageButton)
        Press(left, 5, 5)
        Assert.Same(left.DownImage, left.Image)
        Move(left, 65, 5)
        Assert.Equal(60, left.Left)
        Move(left, 1000, 5)
        Release(left, 1000, 5)
        Assert.Same(left.UpImage, left.Image)
        Assert.Equal(right.Left - left.Width, left.Left)

        Press(right, 5, 5)
        Move(right, -1000, 5)
        Release(right, -1000, 5)
        Assert.Equal(left.Right, right.Left)
        Press(right, 5, 5)
        Move(right, 1000, 5)
        Release(right, 1000, 5)
        Assert.Equal(_bar.Width - right.Width, right.Left)
        Press(left, 5, 5)
        Move(left, -1000, 5)
        Assert.Equal(0, left.Left)
    End Sub
End Class
