''' <summary>
''' A horizontal slider drawn from bitmaps: the thumb bitmap sits at ScollX, between 0 and TWidth -
''' SWidth, and ScollTranValue maps that position onto 0 to 255. The public TWidth, THeight and
''' SWidth fields must be set before Load, which sizes the control and derives the end position from
''' them. TranControl must be set before the first click or drag, because each thumb change
''' invalidates it so it can repaint from ScollTranValue. A press away from the thumb jumps the
''' thumb to the pointer; a press on it starts a drag that moves it by the pointer's change in X
''' between mouse events.
''' </summary>
Public Class TrackBarPic
    ''' <summary>
    ''' IsScoll is true while the left button is held. IsGraphisScoll is raised once the thumb has
    ''' been painted or the left button released, and only after that does a press record the drag
    ''' anchor.
    ''' </summary>
    Private IsGraphisScoll, IsScoll As Boolean
    Private _scollBitmap As Drawing.Bitmap
    Private ScollEndX As Integer
    ''' <summary>
    ''' Last pointer X seen during a press or drag; each move applies only the distance from it.
    ''' </summary>
    Private ScollMouseUpPointX As Integer
    Private ScollStartX As Integer
    Private _scollTranValue As Integer
    Private _scollX As Integer
    Private _spiltDownBitmap As Drawing.Bitmap
    Private _spiltUpBitmap As Drawing.Bitmap
    ''' <summary>
    ''' SWidth is the thumb width, and TWidth and THeight the track size. Load reads them into the
    ''' control size and ScollEndX.
    ''' </summary>
    Public SWidth As Integer
    Public THeight As Integer
    Private _tranControl As System.Windows.Forms.Control
    Public TWidth As Integer
    Public Sub New()
        MyBase.New()

        Me.InitializeComponent()
        MyBase.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        MyBase.SetStyle(ControlStyles.DoubleBuffer, True)
        MyBase.SetStyle(ControlStyles.UserPaint, True)
        MyBase.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
    End Sub

    ''' <summary>
    ''' Hit test for the thumb: an SWidth by THeight rectangle starting at ScollX.
    ''' </summary>
    Private Function isMouseScoll(ByVal e As System.Windows.Forms.MouseEventArgs) As Boolean
        Dim rect As New Drawing.Rectangle(Me.ScollX, 0, Me.SWidth, Me.THeight)
        Return rect.Contains(e.X, e.Y)
    End Function

    Private Sub TrackBarPic_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Width = Me.TWidth
        Me.Height = Me.THeight
        Me.ScollStartX = 0
        ' Right-most thumb position. The value formulas divide by it, so TWidth must exceed
        ' SWidth.
        Me.ScollEndX = Me.TWidth - Me.SWidth
    End Sub

    Private Sub TrackBarPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        If (e.Button = System.Windows.Forms.MouseButtons.Left) Then
            Me.IsScoll = True
            ' The anchor is taken only once IsGraphisScoll is set, which first happens when a
            ' paint draws the thumb bitmap.
            If Me.IsGraphisScoll Then
                Me.ScollMouseUpPointX = e.X
            End If
            If Not Me.isMouseScoll(e) Then
                ' A press to the right of the end position snaps the thumb to the end with value
                ' 255.
                If (e.X > Me.ScollEndX) Then
                    Me.ScollX = Me.ScollEndX
                    Me.ScollTranValue = 255
                Else
                    ' Otherwise the value moves by the pixel distance scaled to 0-255, relative to
                    ' its previous value. Example: TWidth 200 and SWidth 20 give ScollEndX 180;
                    ' with the thumb at 0 and value 0, a press at 90 adds 90*255/180 = 127.5,
                    ' which CInt rounds to 128, and the thumb moves to 90.
                    If (e.X > Me._scollX) Then
                        Me.ScollTranValue = CInt(Me.ScollTranValue + Math.Abs(e.X - Me._scollX) * 255 / Me.ScollEndX)
                    End If
                    If (e.X < Me._scollX) Then
                        Me.ScollTranValue = CInt(Me.ScollTranValue - Math.Abs(e.X - Me._scollX) * 255 / Me.ScollEndX)
                    End If
                    ' The thumb's left edge goes to the pressed X, so the thumb sits to the right
                    ' of the pointer.
                    Me.ScollX = e.X
                End If
                Me.Invalidate()
                Me.TranControl.Invalidate()
            End If
        End If
    End Sub

    Private Sub TrackBarPic_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        ' The thumb is dragged only while the pointer is on it and the left button is held. The
        ' value follows where the thumb ends up, so a drag clamped at either end gives 0 or 255.
        If Me.isMouseScoll(e) AndAlso Me.ScollX >= Me.ScollStartX AndAlso Me.ScollX <= Me.ScollEndX AndAlso Me.IsScoll Then
            ' A move to the right adds the change in X and clamps at ScollEndX, and the value is
            ' recomputed from the absolute position. Example: with ScollEndX 180, the thumb at 170
            ' and a move of 20, the thumb stops at 180 and the value becomes 180*255/180 = 255.
            If ((e.X - Me.ScollMouseUpPointX) > 0) Then
                Me.ScollX = If(Me.ScollX + Math.Abs(e.X - Me.ScollMouseUpPointX) > Me.ScollEndX, Me.ScollEndX, Me.ScollX + Math.Abs(e.X - Me.ScollMouseUpPointX))
                Me.ScollTranValue = CInt(Me.ScollX * 255 / Me.ScollEndX)
            End If
            If ((e.X - Me.ScollMouseUpPointX) < 0) Then
                Me.ScollX = If(Me.ScollX - Math.Abs(e.X - Me.ScollMouseUpPointX) < Me.ScollStartX, Me.ScollStartX, Me.ScollX - Math.Abs(e.X - Me.ScollMouseUpPointX))
                Me.ScollTranValue = CInt(Me.ScollX * 255 / Me.ScollEndX)
            End If
            ' The anchor advances on each event, so the next move applies only new distance.
            Me.ScollMouseUpPointX = e.X
            Me.Invalidate()
            Me.TranControl.Invalidate()
        End If
    End Sub

    Private Sub TrackBarPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseUp
        If (e.Button = System.Windows.Forms.MouseButtons.Left) Then
            ' Ends the drag; later moves leave the thumb alone until the next left press.
            Me.IsScoll = False
            Me.IsGraphisScoll = True
        End If
    End Sub

    Private Sub TrackBarPic_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim graphics As Drawing.Graphics = e.Graphics
        If (Not Me.SpiltDownBitmap Is Nothing) Then
            ' The track bitmap is drawn at the left edge, its top 2 pixels above the vertical
            ' middle (THeight \ 2 - 2).
            graphics.DrawImage(Me._spiltDownBitmap, New Drawing.Point(0, ((Me.THeight \ 2) - 2)))
        End If
        If (Not Me.ScollBitmap Is Nothing) Then
            graphics.DrawImage(Me.ScollBitmap, New Drawing.Point(Me.ScollX, 0))
            Me.IsGraphisScoll = True
        End If
    End Sub

    ' Properties
    Public Property ScollBitmap() As Drawing.Bitmap
        Get
            Return Me._scollBitmap
        End Get
        Set(ByVal value As Drawing.Bitmap)
            Me._scollBitmap = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the mouse handlers from the thumb position. The setter itself neither clamps nor
    ''' repaints.
    ''' </summary>
    Public Property ScollTranValue() As Integer
        Get
            Return Me._scollTranValue
        End Get
        Set(ByVal value As Integer)
            Me._scollTranValue = value
        End Set
    End Property

    Public Property ScollX() As Integer
        Get
            Return Me._scollX
        End Get
        Set(ByVal value As Integer)
            Me._scollX = value
        End Set
    End Property

    Public Property SpiltDownBitmap() As Drawing.Bitmap
        Get
            Return Me._spiltDownBitmap
        End Get
        Set(ByVal value As Drawing.Bitmap)
            Me._spiltDownBitmap = value
        End Set
    End Property

    Public Property SpiltUpBitmap() As Drawing.Bitmap
        Get
            Return Me._spiltUpBitmap
        End Get
        Set(ByVal value As Drawing.Bitmap)
            Me._spiltUpBitmap = value
        End Set
    End Property

    ''' <summary>
    ''' Dereferenced without a check in the click and drag handlers.
    ''' </summary>
    Public Property TranControl() As System.Windows.Forms.Control
        Get
            Return Me._tranControl
        End Get
        Set(ByVal value As System.Windows.Forms.Control)
            Me._tranControl = value
        End Set
    End Property


End Class
