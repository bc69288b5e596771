Imports WELVALIX.Controls

Public Class CustomMenuTests
    ''' <summary>
    ''' The two items are 60 px tall with a 10 px gap and share one menu, so the tests can check
    ''' that selecting one item clears the other.
    ''' </summary>
    Private ReadOnly _first As New CustomMenuItem With {.Name = "first", .Top = 0, .Height = 60}
    Private ReadOnly _second As New CustomMenuItem With {.Name = "second", .Top = 70, .Height = 60}
    Private ReadOnly _menu As New CustomMenu With {.Size = New Size(200, 140)}

    Public Sub New()
        _menu.Controls.Add(_first)
        _menu.Controls.Add(_second)
        Ui.Show(_menu)
    End Sub

    ''' <summary>
    ''' Reaches an item's audio-track menu through its child named cmsAudioStreamSelect; the cast
    ''' throws if that child is not a ContextMenuStrip.
    ''' </summary>
    Private Shared Function Tracks(ByVal item As CustomMenuItem) As ToolStripItemCollection
        Return DirectCast(item.FindChild("cmsAudioStreamSelect"), ContextMenuStrip).Items
    End Function

    <Fact>
    Public Sub CheckingATrackSelectsIt()
        Dim changes As Integer = 0
        AddHandler _first.AudioStreamChanged, Sub() changes += 1
        ' Stream 5 is passed as the current one out of keys 3 and 5. The test expects "mute"
        ' first, then the names in dictionary order, and the change event raised once for this
        ' first choice.
        _first.SetAudioStreamArr(New Dictionary(Of Integer, String) From {{3, "English"}, {5, "French"}}, 5, False, True)

        Dim items = Tracks(_first)
        Assert.Equal({"mute", "English", "French"}, items.Cast(Of ToolStripMenuItem).Select(Function(i) i.Text))
        Assert.Equal(5, _first.AudioStreamIndex)
        Assert.Equal("French", _first.AudioStreamBtn.Text)
        Assert.Equal(1, changes)

        ' Index 1 is English because "mute" holds index 0. The click is expected to move the index
        ' to key 3, update the button text, raise the event a second time and uncheck French.
        items(1).PerformClick()
        Assert.Equal(3, _first.AudioStreamIndex)
        Assert.Equal("English", _first.AudioStreamBtn.Text)
        Assert.Equal(2, changes)
        Assert.False(DirectCast(items(2), ToolStripMenuItem).Checked)

        ' A new file's streams replace the old ones.
        _first.SetAudioStreamArr(New Dictionary(Of Integer, String) From {{7, "Deutsch"}}, 7, False, True)
        Assert.Equal({"mute", "Deutsch"}, Tracks(_first).Cast(Of ToolStripMenuItem).Select(Function(i) i.Text))

        ' When the third argument is True, the index is expected to be -1 and the mute entry
        ' checked, even though stream 3 was passed as current.
        _second.SetAudioStreamArr(New Dictionary(Of Integer, String) From {{3, "English"}}, 3, True, True)
        Assert.Equal(-1, _second.AudioStreamIndex)
        Assert.True(DirectCast(Tracks(_second)(0), ToolStripMenuItem).Checked)
    End Sub

    <Fact>
    Public Sub ClickOrTrackButtonSelectsOneItem()
        ' Panelstate 2 marks the selected item and 0 an unselected one. Pressing the other item's
        ' track button is expected to move the selection as well.
        ClickAt(_first, 5, 5)
        Assert.Equal(2, _first.Panelstate)
        Assert.Equal(0, _second.Panelstate)
        Press(_second.AudioStreamBtn, 5, 5)
        Assert.Equal(0, _first.Panelstate)
        Assert.Equal(2, _second.Panelstate)
    End Sub
End Class
