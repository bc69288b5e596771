Imports WELVALIX.Controls

Public Class ButtonControlTests
    ''' <summary>
    ''' DoEvents first lets pending paints run. The two samples are x = 10 and three quarters across
    ''' (75 on a 100 px button), which lies past a 20 px picture's own width, so both match only if
    ''' the picture is stretched.
    ''' </summary>
    Private Shared Sub AssertPainted(ByVal expected As Color, ByVal button As Control)
        Application.DoEvents()
        Dim painted As Bitmap = Ui.Painted(button)
        Assert.Equal(expected.ToArgb, painted.GetPixel(10, 10).ToArgb)
        Assert.Equal(expected.ToArgb, painted.GetPixel(button.Width * 3 \ 4, 10).ToArgb)
    End Sub

    ''' <summary>
    ''' Normal, hover, pressed, released and disabled pictures of the first set, then of the second
    ''' set once ButtonState is not "Normal". Each picture is as high as the button but narrower,
    ''' and is stretched across its whole width.
    ''' </summary>
    <Fact>
    Public Sub PaintsThePictureOfEachState()
        ' The pictures are 20 × 40 against a 100 × 40 button.
        Dim narrow = Function(c As Color) Solid(c, 20, 40)
        Dim button As New ButtonControl With {.Size = New Size(100, 40),
            .MouNormal = narrow(Color.Red), .MouMouseOn = narrow(Color.Lime), .MouMouseDown = narrow(Color.Blue), .MouDisabled = narrow(Color.Gray),
            .MouNormalChange = narrow(Color.Yellow), .MouMouseOnChange = narrow(Color.Cyan), .MouMouseDownChange = narrow(Color.Magenta), .MouDisabledChange = narrow(Color.Black)}
        Dim frm As Form = Ui.Show(button)
        For Each state In {"Normal", "Selected"}
            button.ButtonState = state
            Dim colors() As Color = If(state = "Normal", {Color.Red, Color.Lime, Color.Blue, Color.Gray}, {Color.Yellow, Color.Cyan, Color.Magenta, Color.Black})
            AssertPainted(colors(0), button)
            Raise(button, "OnMouseEnter", EventArgs.Empty)
            AssertPainted(colors(1), button)
            Press(button, 10, 10)
            AssertPainted(colors(2), button)
            ' After release the normal picture is expected, not the hover one.
            Release(button, 10, 10)
            AssertPainted(colors(0), button)
            button.Enabled = False
            AssertPainted(colors(3), button)
            ' Re-enabled so the next pass starts from an enabled button.
            button.Enabled = True
        Next
        frm.Close()
    End Sub

    ''' <summary>
    ''' ImageButton shows its B pictures and SelectedImage while Selected.
    ''' </summary>
    <Fact>
    Public Sub ImageButtonSelectedShowsTheSecondSet()
        Dim button As New ImageButton With {.MouNormal = Solid(Color.Red), .MouNormalB = Solid(Color.Yellow)}
        Dim frm As Form = Ui.Show(button)
        AssertPainted(Color.Red, button)
        button.Selected = True
        AssertPainted(Color.Yellow, button)
        ' SelectedImage covers the whole client area, so the sampled pixels turn from yellow to
        ' blue.
        button.SelectedImage = Solid(Color.Blue)
        AssertPainted(Color.Blue, button)
        ' SelectedImage is still set, but it is no longer drawn once Selected is False.
        button.Selected = False
        AssertPainted(Color.Red, button)
        frm.Close()
    End Sub

    <Fact>
    Public Sub CaptionClickRaisesClickAndLabHintHidesIt()
        Dim button As New ButtonControl With {.Caption = "Play"}
        Dim clicks As Integer = 0
        AddHandler button.Click, Sub() clicks += 1
        Dim frm As Form = Ui.Show(button)
        ' A click on the caption label must count as one click on the button.
        ClickAt(button.buttonText, 2, 2)
        Assert.Equal(1, clicks)
        Assert.Equal("Play", button.buttonText.Text)
        button.Caption = "Playing now"
        ' The caption is re-centred after a change. For example, a 100 px button with a 60 px
        ' label puts the label's left edge at 20.
        Assert.Equal((button.Width - button.buttonText.Width) \ 2, button.buttonText.Left)
        Assert.True(button.buttonText.Visible)
        button.LabHint = True
        Assert.False(button.buttonText.Visible)
        frm.Close()
    End Sub
End Class
