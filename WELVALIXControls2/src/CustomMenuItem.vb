' Hosts an image button that opens a context menu for choosing an audio stream, and holds state
' for painting and dragging the item. SetAudioStreamArr rebuilds the menu from a key-to-name
' dictionary, and each menu entry keeps its key in Tag. Checking an entry stores that key in
' AudioStreamIndex, raises AudioStreamChanged and copies the entry's text onto the button. A click
' on the button shows the menu, and a mouse-down on it is passed to the parent CustomMenu. Several
' properties repaint the panel when set, and setting Panelstate to 2 takes that state away from
' sibling items.
Imports WELVALIX.Controls

<Serializable()> Public Class CustomMenuItem
    Inherits Panel

    Public Event AudioStreamChanged As EventHandler

    Public Sub New()
        ' Double buffering, with all painting done in WM_PAINT, keeps the frequent Invalidate
        ' calls from the property setters below from flickering.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.OptimizedDoubleBuffer, True)
        UpdateStyles()

        ' The button is assigned through the AudioStreamBtn property and placed at a fixed offset
        ' of 55,30 inside the panel. The menu it opens is also created in this constructor, so
        ' SetAudioStreamArr can be called right after construction.
        AudioStreamBtn = New WELVALIXImageButton
        AudioStreamBtn.Size = New Size(72, 21)
        AudioStreamBtn.BackColor = Color.Transparent
        AudioStreamBtn.Location = New Point(55, 30)
        AudioStreamBtn.ForeColor = Color.Black
        AddHandler AudioStreamBtn.Click, AddressOf AudioStreamBtn_Click
        AddHandler AudioStreamBtn.MouseDown, AddressOf AudioStreamBtn_MouseDown
        Me.Controls.Add(AudioStreamBtn)
        cmsAudioStreamSelect = New ContextMenuStrip()
    End Sub

    ''' <summary>
    ''' Appends one entry to the menu, with item as the stream key kept in Tag (-1 for mute). Calls
    ''' from other threads are marshalled to the control's thread with Invoke. The CheckedChanged
    ''' handler is attached before Checked is set, so the entry whose key equals selectedIndex fires
    ''' tsmiTemp_CheckedChanged at once. That sets the button text and raises AudioStreamChanged
    ''' while the menu is still being filled.
    ''' </summary>
    Private Sub AddToolStripMenuItem(ByVal text As String, ByVal selectedIndex As Integer, ByVal item As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of String, Integer, Integer)(AddressOf AddToolStripMenuItem), text, selectedIndex, item)
        Else
            Dim tsmiTemp As New ToolStripMenuItem(text) With {.Tag = item}
            With tsmiTemp
                AddHandler .Click, AddressOf tsmiTemp_Click
                AddHandler .CheckedChanged, AddressOf tsmiTemp_CheckedChanged

                If item = selectedIndex Then .Checked = True
                cmsAudioStreamSelect.Items.Add(tsmiTemp)
            End With
        End If
    End Sub

    Private Sub AudioStreamBtn_Click(sender As Object, e As EventArgs)
        Dim ctrl = TryCast(sender, Control)
        ' The menu opens directly under the button, offset by the button's height, and is not
        ' reopened while it is already showing.
        If ctrl IsNot Nothing AndAlso Not cmsAudioStreamSelect.Visible Then
            cmsAudioStreamSelect.Show(ctrl, New Point(0, ctrl.Height))
        End If
    End Sub
    Private Sub AudioStreamBtn_MouseDown(sender As Object, e As MouseEventArgs)
        ' Mouse-down is passed to the parent with this item as the sender. The parent is expected
        ' to be a CustomMenu, since TryCast gives Nothing otherwise.
        TryCast(Me.Parent, CustomMenu).Ca_MouseClick(Me, e)
    End Sub

    ''' <summary>
    ''' Returns the upper 16 bits and keeps the sign when the top bit is set. For example,
    ''' &amp;H00050003 gives 5, while -65536 (&amp;HFFFF0000) shifts arithmetically to -1 rather
    ''' than 65535.
    ''' </summary>
    Private Shared Function HiWord(ByVal number As Integer) As Integer
        If (number And &H80000000) = &H80000000 Then
            Return (number >> 16)
        End If
        Return (number >> 16) And &HFFFF
    End Function

    Private Shared Function LoWord(ByVal number As Integer) As Integer
        If (number And &HFFFF) > &HFFFF OrElse (number And &HFFFF) <= &HBB8 Then
            Return (number And &HFFFF) - &HFFFF
        End If
        Return number And &HFFFF
    End Function

    Public Delegate Sub MouDownDel(ByVal sender As Object, ByVal P As Point)
    Public Event MouDown As MouDownDel
    Public Delegate Sub MoudrpDel(ByVal sender As Object, ByVal P As Point, ByVal PanBmp As Image, ByVal xL As Integer, ByVal yL As Integer)
    Public Event Moudrp As MoudrpDel
    Public Delegate Sub MouUpDel(ByVal sender As Object, ByVal P As Point)
    Public Event MouUp As MouUpDel

    Public Const WM_MOUSEMOVE As Integer = &H200
    ''' <summary>
    ''' These are Win32 mouse-capture calls: SetCapture sends all mouse input to the given window
    ''' handle until ReleaseCapture is called.
    ''' </summary>
    Public Declare Auto Function ReleaseCapture Lib "User32.dll" () As Boolean
    Public Declare Auto Function SetCapture Lib "User32.dll" (ByVal handle As IntPtr) As IntPtr

    Public Const WM_NCLBUTTONDOWN As Integer = &HA1
    Public Const WM_NCLBUTTONUP As Integer = &HA2

    Const WM_LBUTTONDOWN As Integer = &H201
    Const WM_LBUTTONUP As Integer = &H202


    Private Sub RefreshControl()
        Invalidate()
    End Sub
    ''' <summary>
    ''' When audioDisable is set, selectedIndex becomes -1, so only the mute entry can start
    ''' checked, and that entry exists only when isVideo is true. Example: keys 1 and 2 with
    ''' selectedIndex 2 and isVideo true give the entries mute, 1 and 2, with 2 checked. If
    ''' selectedIndex matches no key, nothing is checked and the button text is left as it was.
    ''' </summary>
    Public Sub SetAudioStreamArr(ByVal streams As Dictionary(Of Integer, String), ByVal selectedIndex As Integer, ByVal audioDisable As Boolean, ByVal isVideo As Boolean)
        If streams IsNot Nothing AndAlso streams.Count > 0 Then
            If audioDisable Then selectedIndex = -1
            _isVideo = isVideo
            ' A new set replaces the old one. Mute is added first so it sits at the top of the menu.
            cmsAudioStreamSelect.Items.Clear()
            If isVideo Then AddToolStripMenuItem("mute", selectedIndex, -1)

            ' A null or empty dictionary changes nothing, not even the video flag.
            For Each item As Integer In streams.Keys
                AddToolStripMenuItem(streams(item), selectedIndex, item)
            Next
            ' The index is set here as well because the check handler only stores it when a
            ' matching entry exists.
            _audioStreamIndex = selectedIndex
        End If
    End Sub

    Dim cmsAudioStreamSelect As ContextMenuStrip
    ''' <summary>
    ''' Gives the menu radio-button behaviour. Only a newly checked entry acts, and unchecking the
    ''' other entries re-enters this handler with Checked false, which does nothing.
    ''' AudioStreamChanged is raised before the other entries are unchecked, so handlers may still
    ''' see the previous entry checked. The loop casts every menu entry to ToolStripMenuItem, which
    ''' works because AddToolStripMenuItem adds only that type.
    ''' </summary>
    Private Sub tsmiTemp_CheckedChanged(sender As Object, e As EventArgs)
        Dim tsmi = TryCast(sender, ToolStripMenuItem)
        If tsmi IsNot Nothing AndAlso tsmi.Checked Then
            Dim index As Integer = tsmi.Tag
            _audioStreamIndex = index
            RaiseEvent AudioStreamChanged(Me, EventArgs.Empty)
            For Each item As ToolStripMenuItem In cmsAudioStreamSelect.Items
                If Not item Is sender Then item.Checked = False
            Next
            AudioStreamBtn.Text = tsmi.Text
        End If
    End Sub

    Private Sub tsmiTemp_Click(sender As Object, e As EventArgs)
        Dim tsmi = TryCast(sender, ToolStripMenuItem)
        ' Clicking the entry that is already checked does nothing, so a selection cannot be
        ' cleared from the menu.
        If tsmi IsNot Nothing AndAlso Not tsmi.Checked Then tsmi.Checked = True
    End Sub

    Private _audioStreamBtn As WELVALIXImageButton
    Public Property AudioStreamBtn() As WELVALIXImageButton
        Get
            Return _audioStreamBtn
        End Get
        Set(ByVal value As WELVALIXImageButton)
            _audioStreamBtn = value
        End Set
    End Property

    Private _audioStreamIndex As Integer
    ''' <summary>
    ''' Holds the key of the checked entry, or -1 for mute or disabled audio.
    ''' </summary>
    Public ReadOnly Property AudioStreamIndex() As Integer
        Get
            Return _audioStreamIndex
        End Get
    End Property

    Private _isVideo As Boolean
    Public BtnType As Integer

    Private _originalbmp As Bitmap
    Public Property Originalbmp() As Bitmap
        Get
            Return _originalbmp
        End Get
        Set(ByVal value As Bitmap)
            _originalbmp = value
            ' Repaints only when the value is set from another thread, through Invoke. A set made
            ' on the UI thread does not invalidate the control.
            If InvokeRequired Then
                Invoke(New Action(AddressOf RefreshControl))
            End If
        End Set
    End Property

    Public B As Point
    Private b_MouseDown As Boolean
    Public BackImg As Bitmap
    Public BtnState As Integer
    Private _caption As String
    Public Property Caption() As String
        Get
            Return _caption
        End Get
        Set(ValCap As String)
            _caption = ValCap
        End Set
    End Property
    Private Shared cxClient As Integer
    Private Shared cyClient As Integer
    Public DragState As Integer
    Public FileDuration As Double
    Private _isMouseDown As Boolean
    Public Property IsMouseDown() As Boolean
        Get
            Return _isMouseDown
        End Get
        Set(ByVal value As Boolean)
            _isMouseDown = value
            Invalidate()
        End Set
    End Property
    Public M As Point
    Private M_BtnVisible As Boolean

    Public Property BtnVisible() As Boolean
        Get
            Return M_BtnVisible
        End Get
        Set(ByVal Value As Boolean)
            M_BtnVisible = Value
            Me.Invalidate()
        End Set
    End Property

    Public P As Point
    Private _panelstate As Integer
    Public Property Panelstate() As Integer
        Get
            Return _panelstate
        End Get
        Set(ByVal value As Integer)
            ' Setting the value to 2 first resets to 0 any sibling CustomMenuItem in the same
            ' parent that has state 2. Siblings are told apart by Name, so one that shares this
            ' item's name is skipped. The reset passes 0, so it does not recurse. This case needs
            ' the control to have a parent.
            If value = 2 Then
                For i As Integer = 0 To Me.Parent.Controls.Count - 1
                    If Not Me.Name = Me.Parent.Controls(i).Name Then
                        Dim sibling = TryCast(Me.Parent.Controls(i), CustomMenuItem)
                        If sibling IsNot Nothing AndAlso sibling.Panelstate = 2 Then sibling.Panelstate = 0
                    End If
                Next
            End If

            _panelstate = value
            Me.Invalidate()
        End Set
    End Property


    Private _thumbnail As Bitmap
    Public Property Thumbnail() As Bitmap
        Get
            Return _thumbnail
        End Get
        Set(ByVal value As Bitmap)
            _thumbnail = value
            If InvokeRequired Then
                Invoke(New Action(AddressOf RefreshControl))
            End If
        End Set
    End Property

    Private _thumbnailPath As String
    Public Property ThumbnailPath() As String
        Get
            Return _thumbnailPath
        End Get
        Set(ByVal value As String)
            _thumbnailPath = value
            If InvokeRequired Then
                Invoke(New Action(AddressOf RefreshControl))
            End If
        End Set
    End Property

End Class
