Namespace Global.WELVALIX.Controls
    ''' <summary>
    ''' ButtonControl with its second picture set under the B names: Selected shows that set, its
    ''' background and SelectedImage. ButtonIcon is drawn at the left while ShowIcon is True.
    ''' </summary>
    Public Class ImageButton
        Inherits Global.WELVALIX.Controls_2.ButtonControl

        ''' <summary>
        ''' Backing for Selected; it also chooses which background ShowBackground applies and
        ''' decides whether OnPaint draws SelectedImage.
        ''' </summary>
        Private _selected As Boolean
        Private _selectedImage As Image
        Private _buttonBackground As Image
        Private _buttonBackgroundB As Image
        Private _buttonIcon As Image
        Private _showIcon As Boolean
        ''' <summary>
        ''' Starts True, so the caption shows until ShowCaption is set to False.
        ''' </summary>
        Private _showCaption As Boolean = True
        ''' <summary>
        ''' Kept only for the getter; the text shown on hover is held by _toolTip.
        ''' </summary>
        Private _setTip As String = ""
        ''' <summary>
        ''' Tells whether the caption is currently shifted, so a second MouseDown before a MouseUp
        ''' does not shift it again and MouseUp undoes exactly one shift.
        ''' </summary>
        Private _textMoved As Boolean
        ''' <summary>
        ''' One ToolTip per button, created with it; SetTip registers its text on it.
        ''' </summary>
        Private ReadOnly _toolTip As New ToolTip

        Public Sub New()
            ' LabHint shows the caption again through the base, so ShowCaption is applied after it.
            AddHandler buttonText.VisibleChanged, Sub() If Not _showCaption Then buttonText.Visible = False
        End Sub

        ''' <summary>
        ''' The four B properties store nothing themselves. They read and write the base class's
        ''' Change pictures, so setting MouNormalB is the same as setting MouNormalChange.
        ''' </summary>
        Public Property MouNormalB() As Bitmap
            Get
                Return MouNormalChange
            End Get
            Set(ByVal value As Bitmap)
                MouNormalChange = value
            End Set
        End Property

        Public Property MouMouseDownB() As Bitmap
            Get
                Return MouMouseDownChange
            End Get
            Set(ByVal value As Bitmap)
                MouMouseDownChange = value
            End Set
        End Property

        Public Property MouMouseOnB() As Bitmap
            Get
                Return MouMouseOnChange
            End Get
            Set(ByVal value As Bitmap)
                MouMouseOnChange = value
            End Set
        End Property

        Public Property MouDisabledB() As Bitmap
            Get
                Return MouDisabledChange
            End Get
            Set(ByVal value As Bitmap)
                MouDisabledChange = value
            End Set
        End Property

        ''' <summary>
        ''' The field is written first because ShowBackground reads it. ButtonState then switches
        ''' the base between its two picture sets, and Refresh repaints at once so OnPaint adds or
        ''' drops SelectedImage now.
        ''' </summary>
        Public Property Selected() As Boolean
            Get
                Return _selected
            End Get
            Set(ByVal value As Boolean)
                _selected = value
                ButtonState = If(value, "Selected", "Normal")
                ShowBackground()
                Me.Refresh()
            End Set
        End Property

        ''' <summary>
        ''' Only invalidates; the picture is drawn only while Selected is True.
        ''' </summary>
        Public Property SelectedImage() As Image
            Get
                Return _selectedImage
            End Get
            Set(ByVal value As Image)
                _selectedImage = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Used as BackgroundImage while not Selected, and ButtonBackgroundB while Selected.
        ''' Setting either one reapplies whichever matches the current state.
        ''' </summary>
        Public Property ButtonBackground() As Image
            Get
                Return _buttonBackground
            End Get
            Set(ByVal value As Image)
                _buttonBackground = value
                ShowBackground()
            End Set
        End Property

        Public Property ButtonBackgroundB() As Image
            Get
                Return _buttonBackgroundB
            End Get
            Set(ByVal value As Image)
                _buttonBackgroundB = value
                ShowBackground()
            End Set
        End Property

        Public Property ButtonIcon() As Image
            Get
                Return _buttonIcon
            End Get
            Set(ByVal value As Image)
                _buttonIcon = value
                Me.Invalidate()
            End Set
        End Property

        Public Property ShowIcon() As Boolean
            Get
                Return _showIcon
            End Get
            Set(ByVal value As Boolean)
                _showIcon = value
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The caption is visible only when ShowCaption is True and LabHint is False, so setting
        ''' True while LabHint is on keeps it hidden.
        ''' </summary>
        Public Property ShowCaption() As Boolean
            Get
                Return _showCaption
            End Get
            Set(ByVal value As Boolean)
                _showCaption = value
                buttonText.Visible = value AndAlso Not LabHint
            End Set
        End Property

        Public Property SetTip() As String
            Get
                Return _setTip
            End Get
            Set(ByVal value As String)
                _setTip = value
                _toolTip.SetToolTip(Me, value)
            End Set
        End Property

        ''' <summary>
        ''' While pressed, the caption sits 1 px right and 1 px down.
        ''' </summary>
        Public Property TextMove() As Boolean

        ''' <summary>
        ''' If the background for the current state is Nothing, BackgroundImage is cleared.
        ''' </summary>
        Private Sub ShowBackground()
            Me.BackgroundImage = If(_selected, _buttonBackgroundB, _buttonBackground)
        End Sub

        ''' <summary>
        ''' Runs only while TextMove is on. For example, a caption at (10, 8) moves to (11, 9).
        ''' </summary>
        Private Sub ImageButton_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown, buttonText.MouseDown
            If TextMove AndAlso Not _textMoved Then
                buttonText.Location = Point.Add(buttonText.Location, New Size(1, 1))
                _textMoved = True
            End If
        End Sub

        ''' <summary>
        ''' Restores whenever a shift is recorded, even if TextMove was turned off while pressed, so
        ''' the caption always returns to its place.
        ''' </summary>
        Private Sub ImageButton_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp, buttonText.MouseUp
            If _textMoved Then
                buttonText.Location = Point.Subtract(buttonText.Location, New Size(1, 1))
                _textMoved = False
            End If
        End Sub

        ''' <summary>
        ''' The base paints first, so SelectedImage and the icon are drawn over the base pictures.
        ''' SelectedImage is stretched over the whole client area. The icon keeps its own size at x
        ''' 0 and is centred with integer division: on a 40 px button a 15 px icon gets y = (40 -
        ''' 15) \ 2 = 12.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _selected AndAlso _selectedImage IsNot Nothing Then
                e.Graphics.DrawImage(_selectedImage, Me.ClientRectangle)
            End If
            If _showIcon AndAlso _buttonIcon IsNot Nothing Then
                e.Graphics.DrawImage(_buttonIcon, 0, (Me.Height - _buttonIcon.Height) \ 2, _buttonIcon.Width, _buttonIcon.Height)
            End If
        End Sub
    End Class
End Namespace
