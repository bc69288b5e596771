''' <summary>
''' A 180 px track with a 13 px thumb: ScollX runs from 0 to 167.
''' </summary>
Public Class TrackBarPicTests
    Private ReadOnly _track As New TrackBarPic With {.TWidth = 180, .SWidth = 13, .THeight = 13, .ScollBitmap = Solid(Color.Blue, 13, 13), .TranControl = New Panel}
    Private _repaints As Integer

    Public Sub New()
        AddHandler _track.TranControl.Invalidated, Sub() _repaints += 1
        Ui.Show(_track, _track.TranControl)
    End Sub

    <Fact>
    Public Sub PressAndDragSetTheValue()
        Press(_track, 50, 5)
        Assert.Equal(50, _track.ScollX)
        Assert.Equal(76, _track.ScollTranValue)
        Release(_track, 50, 5)
        Assert.Equal(1, _repaints)

        ' A drag moves the thumb under the pointer, a few pixels an event.
        Press(_track, 55, 5)
        Move(_track, 60, 5)
        Move(_track, 65, 5)
        Assert.Equal(60, _track.ScollX)
        Assert.Equal(92, _track.ScollTranValue)
        Release(_track, 65, 5)
        Assert.Equal(3, _repaints)

        Press(_track, 20, 5)
        Assert.Equal(20, _track.ScollX)
        Assert.Equal(31, _track.ScollTranValue)

        Press(_track, 175, 5)
        Assert.Equal(167, _track.ScollX)
        Assert.Equal(255, _track.ScollTranValue)

        ' Dragging on past either end moves the value only as far as the thumb goes.
        Press(_track, 165, 5)
        Press(_track, 166, 5)
        Move(_track, 177, 5)
        Assert.Equal(167, _track.ScollX)
        Assert.Equal(255, _track.ScollTranValue)
        Press(_track, 2, 5)
        Press(_track, 12, 5)
        Move(_track, 3, 5)
        Assert.Equal(0, _track.ScollX)
        Assert.Equal(0, _track.ScollTranValue)
    End Sub
End Class
