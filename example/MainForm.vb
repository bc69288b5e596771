''' <summary>
''' One of each control of WELVALIXControls2 with a few items, each event written to the console.
''' </summary>
Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to these controls. AlphaTrack and the other
    ''' fields without it raise nothing here.
    ''' </summary>
    Public WithEvents PlayButton As New ButtonControl With {.Name = "PlayButton", .Location = New Point(10, 10), .Size = New Size(100, 40), .Caption = "Play"}
    Public WithEvents Progress As New ClipProgressBar With {.Name = "Progress", .Location = New Point(120, 20), .Width = 400, .VideoSecond = 60}
    Public AlphaTrack As New TrackBarPic With {.Name = "AlphaTrack", .Location = New Point(560, 15), .TWidth = 180, .SWidth = 13, .THeight = 13}
    Public WithEvents AlphaPanel As New Panel With {.Name = "AlphaPanel", .Location = New Point(560, 35), .Size = New Size(180, 25)}
    Public Tracks As New CustomMenu With {.Name = "Tracks", .Location = New Point(10, 70), .Size = New Size(240, 140)}
    Public Group As New PicGroup With {.Name = "Group", .Location = New Point(260, 70), .Size = New Size(280, 200), .SubItemCount = 2}
    Public SideBar As New CustomSideBar With {.Name = "SideBar", .Location = New Point(670, 70), .Size = New Size(202, 409)}
    Public WithEvents Preview As New ImagePreviewList With {.Name = "Preview", .Location = New Point(10, 290), .CanDelete = True}

    Public Sub New()
        Me.Name = "MainForm"
        Me.Text = "MainForm"
        Me.ClientSize = New Size(880, 480)
        Me.Controls.AddRange(New Control() {PlayButton, Progress, AlphaTrack, AlphaPanel, Tracks, Group, SideBar, Preview})

        ' The pictures match the button's 100 × 40 size.
        PlayButton.MouNormal = Picture(Color.SteelBlue, 100, 40)
        PlayButton.MouMouseOn = Picture(Color.DodgerBlue, 100, 40)
        PlayButton.MouMouseDown = Picture(Color.MidnightBlue, 100, 40)
        AlphaTrack.SpiltDownBitmap = Picture(Color.Gray, 180, 4)
        AlphaTrack.ScollBitmap = Picture(Color.DarkOrange, 13, 13)
        ' AlphaPanel_Paint reads the track's value, so the panel shows it as the alpha of its
        ' fill.
        AlphaTrack.TranControl = AlphaPanel

        ' Items are placed 70 px apart but are 65 px high, leaving a 5 px gap. Each item is added
        ' to Tracks before its streams are set: CustomMenu hooks MouseClick when an item is added,
        ' and both the audio button's MouseDown and Panelstate 2 rely on the Parent.
        For i As Integer = 0 To 1
            Dim item As New CustomMenuItem With {.Name = "Track" & i, .Location = New Point(0, i * 70), .Size = New Size(240, 65), .BackColor = Color.White}
            item.AudioStreamBtn.NormalImage = Picture(Color.LightSteelBlue, 72, 21)
            Tracks.Controls.Add(item)
            ' Only i = 0 passes isVideo, so only the first item gets "mute" at the top. Key 1
            ' checks "English" during population, which raises AudioStreamChanged before the
            ' handler on the next line is attached, so this first selection is not printed.
            item.SetAudioStreamArr(New Dictionary(Of Integer, String) From {{1, "English"}, {2, "Deutsch"}}, 1, False, i = 0)
            AddHandler item.AudioStreamChanged, Sub(sender, e) Console.WriteLine("AudioStreamChanged " & item.Name & " " & item.AudioStreamIndex)
        Next

        Dim groupItems As New List(Of PicGroupItem)
        For i As Integer = 0 To 3
            ' The red part is 60 * i, which is 0 to 180 and stays within 0 to 255.
            Dim item As New PicGroupItem(Picture(Color.FromArgb(60 * i, 120, 200), 90, 50), 100, 60, "effect", "effect" & i & ".png", "mask" & i)
            AddHandler item.ItemClick, Sub(type, path, mask) Console.WriteLine("PicGroupItem ItemClick " & type & " " & path & " " & mask)
            groupItems.Add(item)
        Next
        Group.ListSubItem = groupItems
        Group.AddSubItem()

        For g As Integer = 0 To 1
            Dim tiles As New List(Of CustomSideBarSubItem)
            ' The upper bound 3 - g * 2 gives group 0 four tiles and group 1 two. The colour parts
            ' reach at most 240 and 160.
            For i As Integer = 0 To 3 - g * 2
                Dim tile As New CustomSideBarSubItem(i, Picture(Color.FromArgb(200, 80 * i, 60 + 100 * g), 80, 80), 89, 89, "tile" & g & i, i)
                AddHandler tile.ItemClick, Sub(name) Console.WriteLine("ItemClick " & name)
                AddHandler tile.SettingClick, Sub(name) Console.WriteLine("SettingClick " & name)
                tiles.Add(tile)
            Next
            ' The last argument, g = 0, is True for the first bar only.
            Dim bar As New CustomSideBarItem(g, "Group" & g, "Group " & g, 2, tiles, g = 0)
            SideBar.AddSideBarItem(bar)
            ' The bar is added to SideBar before its tiles are added.
            bar.AddSubItem()
        Next

        Preview.Btn_Delete.MouNormal = Picture(Color.IndianRed, 65, 24)
        Preview.ElementImgSize = New Size(80, 60)
        For i As Integer = 0 To 5
            ' Six pictures, each the size set in ElementImgSize.
            Preview.AddImage(Picture(Color.FromArgb(40 * i, 160, 120), 80, 60))
        Next
    End Sub

    ''' <summary>
    ''' Makes a solid picture with a 1 px white border. Width - 1 and height - 1 keep the right and
    ''' bottom edges inside the bitmap.
    ''' </summary>
    Private Shared Function Picture(ByVal color As Color, ByVal width As Integer, ByVal height As Integer) As Bitmap
        Dim bmp As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(color)
            g.DrawRectangle(Pens.White, 0, 0, width - 1, height - 1)
        End Using
        Return bmp
    End Function

    Private Sub PlayButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PlayButton.Click
        ' Toggles the progress bar's timer, and the console shows its new state.
        Progress.timer_Scoll.Enabled = Not Progress.timer_Scoll.Enabled
        Console.WriteLine("ButtonControl Click, playing: " & Progress.timer_Scoll.Enabled)
    End Sub

    Private Sub Progress_ScollLactionChange(ByVal currentValue As Integer) Handles Progress.ScollLactionChange
        Console.WriteLine("ScollLactionChange " & currentValue)
    End Sub

    Private Sub AlphaPanel_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles AlphaPanel.Paint
        ' Clamped because Color.FromArgb throws outside 0 to 255; for example, 300 becomes 255 and
        ' -5 becomes 0.
        Dim alpha As Integer = Math.Max(0, Math.Min(255, AlphaTrack.ScollTranValue))
        Using b As New SolidBrush(Color.FromArgb(alpha, Color.SteelBlue))
            e.Graphics.FillRectangle(b, AlphaPanel.ClientRectangle)
        End Using
    End Sub

    Private Sub Preview_SelectedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Preview.SelectedChanged
        Console.WriteLine("SelectedChanged " & Preview.SelectedIndex)
    End Sub

    Private Sub Preview_DeletedFile(ByVal sender As Object, ByVal index As Integer) Handles Preview.DeletedFile
        Console.WriteLine("DeletedFile " & index)
    End Sub
End Class
