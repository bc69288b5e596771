''' <summary>
''' Shows a horizontal strip of image thumbnails with arrow buttons, a draggable scroll thumb and an
''' optional delete button on the selected item. Each added image becomes a PictureBox in
''' Pan_ShowPic, placed one width-plus-spacing step after the previous one and recorded in
''' _imageList, whose order gives the selection index. ChangeRollPic recomputes the strip width and
''' rollProportion after every add or delete. The arrow buttons (through the timer), dragging the
''' thumb and bringing a new selection into view all scroll through the RollPicLocationX setter,
''' which clamps the thumb and shifts the strip to match. Selecting a picture moves the shared
''' border box and delete button onto it and raises SelectedChanged.
''' </summary>
Public Class ImagePreviewList

#Region "Declare"
    ''' <summary>
    ''' A single overlay control, created once in the constructor and re-parented onto whichever
    ''' picture is selected; it is never added to the strip itself.
    ''' </summary>
    Private Pic_BorderBox As PictureBox
    Private _elementImgSize As Size
    Private _elementSpacing As Integer = 2

    Private _imageList As New List(Of PictureBox)

    ''' <summary>
    ''' -1 means nothing is selected; otherwise it is the selected picture's position in _imageList.
    ''' </summary>
    Private _selectedIndex As Integer = -1
    Private _selectedItem As PictureBox

    Private Const MaxSpeed As Integer = 20 '每步最大速度
    Dim MouseOldX As Integer = 1 '鼠标拖动滚动条时需要设置的值
    ''' <summary>
    ''' Signed scroll speed in pixels per timer tick: negative moves the thumb left and positive
    ''' moves it right.
    ''' </summary>
    Dim moveSpeed_ As Integer
    Dim RollPicIsMouseDown As Boolean
    ''' <summary>
    ''' Strip pixels per pixel of thumb travel, set by ChangeRollPic only while the thumb is
    ''' visible.
    ''' </summary>
    Dim rollProportion As Double
#End Region

#Region "Event"
    Public Delegate Sub DeletedEventHandler(ByVal sender As Object, ByVal index As Integer)

    Public Event DeletedFile As DeletedEventHandler
    Public Event SelectedChanged As EventHandler
#End Region

#Region "Property"
    Public Property BtPicBorderBox() As PictureBox
        Get
            Return Me.Pic_BorderBox
        End Get
        Set(ByVal value As PictureBox)
            Me.Pic_BorderBox = value
        End Set
    End Property

    Public Property CanDelete As Boolean

    Public Property ElementImgSize() As Size
        Get
            Return Me._elementImgSize
        End Get
        Set(ByVal value As Size)
            Me._elementImgSize = value
            Me.Pan_ShowPic.Height = _elementImgSize.Height
            ' Centres the strip vertically by halving the spare height, e.g. parent 100 and image
            ' 80 give Top 10. Pictures already added keep the size they were created with.
            Me.Pan_ShowPic.Top = (Me.Pan_ShowPic.Parent.Height - Me.Pan_ShowPic.Height) >> 1
        End Set
    End Property

    Public Property ElementSpacing() As Integer
        Get
            Return Me._elementSpacing
        End Get
        Set(ByVal value As Integer)
            Me._elementSpacing = value
        End Set
    End Property

    Private Property MoveSpeed() As Integer
        Get
            Return Me.moveSpeed_
        End Get
        Set(ByVal value As Integer)
            ' Clamping keeps repeated arrow presses from stacking beyond 20. A hidden thumb forces
            ' 0, and the timer runs only while the speed is non-zero.
            If value > MaxSpeed Then value = MaxSpeed
            If value < -MaxSpeed Then value = -MaxSpeed
            If Pic_Roll.Visible = False Then value = 0
            Me.moveSpeed_ = value
            Me.Timer_ImageMove.Enabled = Me.moveSpeed_ <> 0
        End Set
    End Property

    Public Property PictureBoxBorderColorStr() As String

    Private Property RollPicLocationX() As Integer
        Get
            Return Me.Pic_Roll.Location.X
        End Get
        Set(ByVal value As Integer)

            'get real value
            If value <= Me.Pan_ImageBorder.Left Then
                value = Me.Pan_ImageBorder.Left
            ElseIf value >= Me.Pan_ImageBorder.Left + Me.Pan_ImageBorder.Width - Me.Pic_Roll.Width Then
                value = Me.Pan_ImageBorder.Left + Me.Pan_ImageBorder.Width - Me.Pic_Roll.Width
            End If

            Dim pos As Integer

            'if has changed
            If Me.Pic_Roll.Left <> value Then

                'set panel location
                pos = (value - Me.Pan_ImageBorder.Left) * rollProportion
                Me.Pan_ShowPic.Left = -pos

                'set rool pic
                Me.Pic_Roll.Left = value

            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue(-1), System.ComponentModel.Browsable(False)> _
    Public Property SelectedIndex() As Integer
        Get
            Return Me._selectedIndex
        End Get
        Set(ByVal value As Integer)
            ' Out-of-range values and the current index are ignored; the change goes through
            ' SelectedItem so that the border box, index and event stay in step.
            If Me._selectedIndex <> value AndAlso value < Me._imageList.Count AndAlso value >= 0 Then
                Me.SelectedItem = Me._imageList.Item(value)
            End If
        End Set
    End Property

    Private Property SelectedItem() As PictureBox
        Get
            Return Me._selectedItem
        End Get
        Set(ByVal value As PictureBox)
            If Me._selectedItem IsNot value Then
                Me._selectedItem = value
                ' Making the border box a child of the picture draws it on top of that picture.
                ' Setting Nothing detaches it.
                Me.Pic_BorderBox.Parent = Me._selectedItem

                If Me._selectedItem IsNot Nothing AndAlso Me.Pic_BorderBox.Size <> Me._selectedItem.Size Then
                    Me.Pic_BorderBox.Size = Me._selectedItem.Size
                End If
                ' IndexOf returns -1 for Nothing, so clearing the selection also resets the index.
                Me._selectedIndex = Me._imageList.IndexOf(Me._selectedItem)
                RaiseEvent SelectedChanged(Me, New EventArgs)
            End If
        End Set
    End Property

#End Region

#Region "Method"
    Public Sub New()
        Me.InitializeComponent()
        ' SelectedChanged drives the delete button placement and the scroll-into-view logic, so
        ' each selection change runs that handler.
        AddHandler Me.SelectedChanged, AddressOf Me.ImagePreviewList_SelectedChanged
        Me.DoubleBuffered = True

        Me.Pic_BorderBox = New PictureBox
        Me.Pic_BorderBox.Location = New System.Drawing.Point(0, 0)
        Me.Pic_BorderBox.SizeMode = PictureBoxSizeMode.StretchImage
        Me.Pic_BorderBox.BackColor = System.Drawing.Color.Transparent

        Me.Pan_ShowPic.Height = Me.Pan_ImageBorder.Height
        Me.Pan_ShowPic.Location = New Point(0, 0)

    End Sub

    Public Sub AddImage2(ByVal img As Image)

        Dim pic As PictureBox = New PictureBox With {.Size = Me.ElementImgSize}
        Dim pos As Integer = Me._imageList.Count
        ' With n pictures already in the list, x = n * (w + s) + s. Example: the third image with
        ' w 80 and s 2 lands at 2 * 82 + 2 = 166.
        pic.Location = New System.Drawing.Point(pos * (pic.Width + Me.ElementSpacing) + Me.ElementSpacing, 0)
        AddHandler pic.Click, AddressOf pbTemp_Click
        pic.BackColor = Color.Black
        pic.Image = img
        pic.SizeMode = PictureBoxSizeMode.StretchImage
        pic.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Pan_ShowPic.Controls.Add(pic)

        Me._imageList.Add(pic)
        Me.ChangeRollPic()

    End Sub

    Public Sub AddImage(ByVal img As Image)

        Dim pic As PictureBox = New PictureBox With {.Size = Me.ElementImgSize}
        Dim pos As Integer = Me._imageList.Count
        pic.Location = New System.Drawing.Point(pos * (pic.Width + Me.ElementSpacing) + Me.ElementSpacing, 0)
        AddHandler pic.Click, AddressOf pbTemp_Click
        pic.BackColor = Color.Black
        pic.Image = img
        pic.SizeMode = PictureBoxSizeMode.StretchImage
        pic.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Pan_ShowPic.Controls.Add(pic)
        Me._imageList.Add(pic)
        Me.ChangeRollPic()

    End Sub

    ''' <summary>
    ''' The full bitmap is disposed once the thumbnail is made, which releases the file GDI+ keeps
    ''' open for a Bitmap loaded from a path; only the small thumbnail stays in memory.
    ''' </summary>
    Public Sub AddImage(ByVal fileName As String)

        Dim bmp As Bitmap = New Bitmap(fileName)
        Dim img As Image = bmp.GetThumbnailImage(Me.ElementImgSize.Width, Me.ElementImgSize.Height, Function() False, IntPtr.Zero)
        bmp.Dispose()

        Me.AddImage(img)

    End Sub

    Private Sub ChangeRollPic()

        'set panel width
        If Me._imageList.Count <= 0 Then
            Me.Pan_ShowPic.Width = 0
        Else
            ' Assumes every picture shares the first one's width. Example: 10 pictures of width 80
            ' with spacing 2 give 82 * 10 + 2 = 822.
            Me.Pan_ShowPic.Width = (Me._imageList(0).Width + Me.ElementSpacing) * Me._imageList.Count + Me.ElementSpacing
        End If

        'whether showing roll
        If Me.Pan_ShowPic.Width <= Me.Pan_ImageBorder.Width Then
            Me.Pic_Roll.Visible = False
        Else
            ' The denominator is the thumb's free travel and the numerator is the hidden part of
            ' the strip.
            rollProportion = (Me.Pan_ShowPic.Width - Me.Pan_ImageBorder.Width) / (Me.Pan_ImageBorder.Width - Me.Pic_Roll.Width)
            Me.Pic_Roll.Visible = True
        End If
    End Sub

    Public Sub Clear()
        ' Clearing the selection first detaches the border box before the pictures are disposed,
        ' and raises SelectedChanged with index -1. The delete button is detached too, so it
        ' outlives the picture it sat on.
        Me.SelectedItem = Nothing
        Me.Btn_Delete.Parent = Nothing
        Me.Pan_ShowPic.Controls.Clear()
        While Me._imageList.Count <> 0
            Me._imageList.Item(0).Dispose()
            Me._imageList.RemoveAt(0)
        End While
    End Sub

    Private Sub Btn_Delete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Btn_Delete.Click
        If Me.CanDelete Then


            Dim pic As PictureBox = TryCast(Me.Btn_Delete.Parent, PictureBox)

            If Not pic Is Nothing Then
                'varible change
                Dim index As Integer = Me._imageList.IndexOf(pic)

                ' Disposing a control also disposes its child controls, so the delete button and
                ' border box are detached first to survive the removal.
                Me.Btn_Delete.Parent = Nothing
                If Me.Pic_BorderBox.Parent Is pic Then
                    Me.Pic_BorderBox.Parent = Nothing
                End If
                Me.Pan_ShowPic.Controls.Remove(pic)
                Me._imageList.Remove(pic)
                pic.Dispose()

                'shift image location 
                For i As Integer = index To Me._imageList.Count - 1
                    ' Each later picture moves left by one step of width plus spacing. Example:
                    ' with width 80 and spacing 2, a picture at 166 moves to 84.
                    Me._imageList.Item(i).Location = New System.Drawing.Point(Me._imageList.Item(i).Location.X - Me._imageList.Item(0).Width - Me.ElementSpacing, Me._imageList.Item(i).Location.Y)
                Next

                Me.ChangeRollPic()

                ' The event carries the index the picture had before removal and is raised after
                ' the layout has been updated.
                RaiseEvent DeletedFile(Me, index)

                If Me._imageList.Count > 0 Then
                    ' After a deletion the selection always moves to the first remaining picture.
                    Me.SelectedItem = Me._imageList.Item(0)
                Else
                    Me.SelectedItem = Nothing
                    Me.SelectedIndex = -1
                End If

            End If

        End If
    End Sub

    Public Function GetItemByIndex(ByVal index As Integer) As PictureBox
        Return Me._imageList.Item(index)
    End Function

    Private Sub Timer_ImageMove_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer_ImageMove.Tick

        ' Decelerates by 2 per tick toward zero. Example: a right press sets 20, and the following
        ' ticks move the thumb 18, 16 and so on down to 2, which is 90 px in total. The timer then
        ' stops at 0.
        If Me.MoveSpeed > 0 Then
            Me.MoveSpeed -= 2
            If Me.MoveSpeed < 0 Then
                Me.MoveSpeed = 0
            End If
        Else
            Me.MoveSpeed += 2
            If Me.MoveSpeed > 0 Then
                Me.MoveSpeed = 0
            End If
        End If

        Me.RollPicLocationX += Me.MoveSpeed

    End Sub

    Private Sub ImagePreviewList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The minimum width keeps the strip at least as wide as its parent, even when
        ' ChangeRollPic sets its width to 0 for an empty list.
        Me.Pan_ShowPic.MinimumSize = New Size(Me.Pan_ShowPic.Parent.Width, 0)
    End Sub

    Private Sub ImagePreviewList_SelectedChanged(sender As Object, e As EventArgs)
        If Me.CanDelete AndAlso Me.SelectedItem IsNot Nothing Then
            ' The button sits in the selected picture's top-right corner.
            Me.Btn_Delete.Location = New Point(Me.SelectedItem.Width - Me.Btn_Delete.Width, 0)
            Me.Btn_Delete.Visible = True
            Me.Btn_Delete.Parent = Me.SelectedItem
            ' The border box joined the picture first; the button goes over it to be seen and clicked.
            Me.Btn_Delete.BringToFront()
        End If


        If Not Me.SelectedItem Is Nothing Then
            'set roll location
            Dim pos1 As Integer = Me.SelectedItem.Left
            Dim pos2 As Integer = Me.Pan_ShowPic.Left
            Dim rollWidth As Integer = Me.Pan_ImageBorder.Width
            Dim pos As Integer = 0
            ' The first branch handles a picture whose left edge is hidden past the strip's
            ' visible left edge; the second handles one whose right edge is hidden past the
            ' visible right edge.
            If pos1 < -pos2 Then
                pos = Fix((pos2 + pos1) / rollProportion + 0.5)
            ElseIf pos1 > rollWidth - pos2 - Me.SelectedItem.Width Then
                ' The hidden pixels are converted into thumb pixels. Example: strip Left 0, border
                ' 400, width 80 and picture Left 412 give 92 hidden px; dividing by 1.172 and
                ' adding 0.5 gives 79 after Fix.
                pos = Fix((pos1 - (rollWidth - pos2 - Me.SelectedItem.Width)) / rollProportion + 0.5)
            End If
            Me.RollPicLocationX += pos

            Me.Refresh()
        End If

    End Sub

    Private Sub Btn_Left_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Btn_Left.MouseDown
        ' Subtracting MaxSpeed reverses or boosts any motion in progress, then the setter clamps
        ' the result. Example: moving right at 14, a left press gives -6.
        Me.MoveSpeed -= MaxSpeed
    End Sub

    Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
    End Sub

    Private Sub pbTemp_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim pb As PictureBox = TryCast(sender, PictureBox)
        If pb IsNot Nothing Then
            Me.SelectedItem = pb
        End If
    End Sub

    Private Sub pbTemp_MouseDown(ByVal send As Object, ByVal e As EventArgs)
        ' Starts a move drag carrying the picture's list index as the data.
        Dim pic As PictureBox = send '添加移动的事件处理
        Dim index As Integer = Me._imageList.IndexOf(pic)
        pic.DoDragDrop(index, DragDropEffects.Move)
        Return
    End Sub

    Private Sub Btn_Right_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Btn_Right.MouseDown
        Me.MoveSpeed += MaxSpeed
    End Sub

    Private Sub RollPic_BackgroundImageChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub Pic_Roll_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Pic_Roll.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.RollPicIsMouseDown = True
            ' Records where inside the thumb the press happened.
            Me.MouseOldX = e.X
        End If
    End Sub

    Private Sub Pic_Roll_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Pic_Roll.MouseMove
        If Me.RollPicIsMouseDown Then
            ' e.X is measured relative to the thumb, which itself moves, so the difference from
            ' the grab point keeps that point under the cursor.
            Me.RollPicLocationX += e.X - Me.MouseOldX

        End If
    End Sub

    Private Sub Pic_Roll_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Pic_Roll.MouseUp
        Me.RollPicIsMouseDown = False
    End Sub
#End Region

    Private Sub Panel_ShowPic_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Pan_ShowPic.Paint
    End Sub

    Private Sub Pan_ImageBorder_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Pan_ImageBorder.Paint
    End Sub

End Class
