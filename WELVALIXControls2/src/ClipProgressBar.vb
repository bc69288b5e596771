' Draws a skinned seek bar whose thumb (BtnRect, 17 by 17 at start) maps a pixel position to a
' second of a video, and also hosts two small draggable markers on a 10-pixel strip along the top.
' Press, move and release on the control move the thumb, and BtnState records whether it is idle,
' hovered or dragged. Paint draws the track, the filled part up to the thumb and the thumb image
' for that state. On release the thumb's position becomes CurrentSecond and ScollLactionChange is
' raised; a timer instead advances CurrentSecond by one per tick and places the thumb from it. The
' markers have their own press, move and release handlers, which keep the left marker to the left
' of the right one.
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms

Partial Public Class ClipProgressBar

#Region "控件构造函数"
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。 
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。 
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        Me.UpdateStyles()

        Me.Height = 17
        Me.Width = 100

        ' The markers assume a width of 10 pixels: the right one is placed 10 pixels from the
        ' right edge. SizeChanged repeats this layout whenever the control is resized.
        panelP_LeftRight.Size = New System.Drawing.Size(Me.Width, 10)
        LeftButtomP_IB.Location = New Point(0, 0)
        RightButtomP_IB.Location = New Point(Me.Width - 10, 0)

        Dim p As Point = New System.Drawing.Point(0, 0)
        Dim bs As Size = New System.Drawing.Size(17, 17)
        ' The thumb starts at the far left, which Paint and MouseUp treat as second zero.
        BtnRect = New Rectangle(p, bs)

        PlanBtnNol = My.Resources.pd1
        PlanBtnOn = My.Resources.pd2
        PlanBtnDown = My.Resources.pd3
        PlanLeft = My.Resources.pl
        PlanRight = My.Resources.pr
        PlanMid = My.Resources.MidRight
        PlanMidOn = My.Resources.MidLeft

        ' Only the MouseDown handlers are attached here; the move and release handlers are bound
        ' with Handles.
        AddHandler Me.MouseDown, AddressOf ProgressBar_MouseDown
        AddHandler LeftButtomP_IB.MouseDown, AddressOf LeftButtom_IB_MouseDown
        AddHandler RightButtomP_IB.MouseDown, AddressOf RightButtom_IB_MouseDown
    End Sub
#End Region

    Private Sub ClipProgressBar_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        panelP_LeftRight.Location = New Point(0, 0)
        panelP_LeftRight.Size = New System.Drawing.Size(Me.Width, 10)
        LeftButtomP_IB.Location = New Point(0, 0)
        RightButtomP_IB.Location = New Point(panelP_LeftRight.Width - 10, 0)
    End Sub
    ''' <summary>
    ''' Pulls a control that lies partly outside its parent back in and hides it. A right-edge
    ''' overflow is placed just left of the right marker rather than at the parent's edge.
    ''' </summary>
    Private Sub ControlLocality(ByVal c As Control)
        If c.Location.X < 0 Then
            c.Visible = False
            c.Left = 0
        End If
        If c.Location.Y < 0 Then
            c.Visible = False
            c.Top = 0
        End If
        If c.Location.X + c.Width > c.Parent.Width Then
            c.Visible = False
            c.Left = RightButtomP_IB.Location.X - c.Width
        End If
        If c.Location.Y + c.Height > c.Parent.Height Then
            c.Visible = False
            c.Top = c.Parent.Height - c.Height
        End If
    End Sub
    ''' <summary>
    ''' Same clamping as ControlLocality, except that a right-edge overflow is pinned to the
    ''' parent's own right edge.
    ''' </summary>
    Private Sub ControlLocalityRight(ByVal c As Control)
        If c.Location.X < 0 Then
            c.Visible = False
            c.Left = 0
        End If
        If c.Location.Y < 0 Then
            c.Visible = False
            c.Top = 0
        End If
        If c.Location.X + c.Width > c.Parent.Width Then
            c.Visible = False
            c.Left = c.Parent.Width - c.Width
        End If
        If c.Location.Y + c.Height > c.Parent.Height Then
            c.Visible = False
            c.Top = c.Parent.Height - c.Height
        End If
    End Sub

    Private _IsMouseDown As Boolean
    Private _IsMouseDownRight As Boolean
    ''' <summary>
    ''' Pointer position at the press, in the marker's own coordinates. Because the marker moves
    ''' with the pointer, e.X minus this value stays equal to the movement since the last step.
    ''' </summary>
    Dim _oPointClicked As System.Drawing.Point
    Dim _oPointClickedRight As System.Drawing.Point
    Private _currentSecond As Integer

    Private Sub LeftButtom_IB_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LeftButtomP_IB.MouseMove
        If _IsMouseDown Then
            Dim iTop, iLeft, iWidth, iHeight As Int32

            ' For example, a press at X 4 and a move event at X 9 shift the marker 5 pixels right.
            iLeft = LeftButtomP_IB.Left + (e.X - _oPointClicked.X)
            iTop = LeftButtomP_IB.Top + (e.Y - _oPointClicked.Y)
            iWidth = LeftButtomP_IB.Width
            iHeight = LeftButtomP_IB.Height

            ' Keeps the left marker between 0 and the right marker's left edge. If the right
            ' marker sits at 90 and the marker is 10 wide, iLeft cannot exceed 80.
            iLeft = If(iLeft < 0, 0, If(iLeft + iWidth > (RightButtomP_IB.Location.X), (RightButtomP_IB.Location.X) - iWidth, iLeft))
            iTop = If(iTop < 0, 0, If(iTop + iHeight > LeftButtomP_IB.Parent.ClientRectangle.Height, LeftButtomP_IB.Parent.ClientRectangle.Height - iHeight, iTop))

            LeftButtomP_IB.Left = iLeft
            LeftButtomP_IB.Top = iTop
            ControlLocality(LeftButtomP_IB)
        End If
    End Sub
    Private Sub LeftButtom_IB_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        _IsMouseDown = True
        _oPointClicked = e.Location
    End Sub
    Private Sub LeftButtom_IB_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LeftButtomP_IB.MouseUp
        _IsMouseDown = False
    End Sub
    ''' <summary>
    ''' Video length in seconds. It is the numerator of the release mapping and the divisor of the
    ''' timer mapping, so it must be nonzero before the timer runs.
    ''' </summary>
    Private _videoSecond As Integer

    Private DownPoint As Point
#Region "属性"

    ''' <summary>
    ''' Setting either seconds property only stores the value; the thumb moves only on release or on
    ''' the next timer tick.
    ''' </summary>
    Public Property VideoSecond() As Integer
        Get
            Return _videoSecond
        End Get
        Set(ByVal value As Integer)
            _videoSecond = value
        End Set
    End Property
    Public Property CurrentSecond() As Integer
        Get
            Return _currentSecond
        End Get
        Set(ByVal value As Integer)
            _currentSecond = value
        End Set
    End Property

    ''' <summary>
    ''' Left edge the thumb is measured from during a press: its own left edge when the press lands
    ''' on it, or a left edge that centers it on the pointer when the press lands on the track.
    ''' </summary>
    Private TemBtnLeft As Integer

    Private _isMove As Boolean
    ''' <summary>
    ''' Set True just before ScollLactionChange is raised on release and back to False after it, so
    ''' handlers that read it during the event see True.
    ''' </summary>
    Public Property IsMove() As Boolean
        Get
            Return _isMove
        End Get
        Set(ByVal value As Boolean)
            _isMove = value
        End Set
    End Property
    Private MouDown As Boolean
    Private _btnRect As Rectangle
    ''' <summary>
    ''' 0 draws PlanBtnNol, 1 PlanBtnOn (hover) and 2 PlanBtnDown (dragging); MouseMove chooses it
    ''' and MouseLeave resets it to 0.
    ''' </summary>
    Private BtnState As Integer

    Private _PlanLeft As Bitmap
    Public Property PlanLeft() As Bitmap
        Get
            Return _PlanLeft
        End Get
        Set(ByVal value As Bitmap)
            _PlanLeft = value
            ' Each image setter repaints so the new skin appears at once.
            Me.Invalidate()
        End Set
    End Property
    Private _PlanRight As Bitmap
    Public Property PlanRight() As Bitmap
        Get
            Return _PlanRight
        End Get
        Set(ByVal value As Bitmap)
            _PlanRight = value
            Me.Invalidate()
        End Set
    End Property
    Private _PlanMid As Bitmap
    Public Property PlanMid() As Bitmap
        Get
            Return _PlanMid
        End Get
        Set(ByVal value As Bitmap)
            _PlanMid = value
            Me.Invalidate()
        End Set
    End Property
    Private _PlanMidOn As Bitmap
    Public Property PlanMidOn() As Bitmap
        Get
            Return _PlanMidOn
        End Get
        Set(ByVal value As Bitmap)
            _PlanMidOn = value
            Me.Invalidate()
        End Set
    End Property
    Private _PlanBtnOn As Bitmap
    Public Property PlanBtnOn() As Bitmap
        Get
            Return _PlanBtnOn
        End Get
        Set(ByVal value As Bitmap)
            _PlanBtnOn = value
            Me.Invalidate()
        End Set
    End Property
    Private _PlanBtnNol As Bitmap
    Public Property PlanBtnNol() As Bitmap
        Get
            Return _PlanBtnNol
        End Get
        Set(ByVal value As Bitmap)
            _PlanBtnNol = value
            Me.Invalidate()
        End Set
    End Property
    Private _PlanBtnDown As Bitmap
    Public Property PlanBtnDown() As Bitmap
        Get
            Return _PlanBtnDown
        End Get
        Set(ByVal value As Bitmap)
            _PlanBtnDown = value
            Me.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' The thumb's rectangle in control coordinates. It is replaced as a whole because Rectangle is
    ''' a value type returned by copy from the property.
    ''' </summary>
    Public Property BtnRect() As Rectangle
        Get
            Return _btnRect
        End Get
        Set(ByVal value As Rectangle)
            _btnRect = value
        End Set
    End Property

    ''' <summary>
    ''' Carries the second the thumb now stands for, from release or from a timer tick.
    ''' </summary>
    Public Delegate Sub _ScollLactionChange(ByVal currentValue As Integer)
    Public Event ScollLactionChange As _ScollLactionChange
#End Region

    Private Sub PlayProgressBar_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        BtnState = 0
        Invalidate()
    End Sub

    ''' <summary>
    ''' A press on the thumb starts a drag from its place; a press elsewhere sets TemBtnLeft so that
    ''' MouseUp puts the thumb's middle under the pointer.
    ''' </summary>
    Private Sub ProgressBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        DownPoint = e.Location
        If BtnRect.Contains(e.X, e.Y) Then
            MouDown = True
            TemBtnLeft = BtnRect.Left
        Else
            TemBtnLeft = e.X - BtnRect.Width \ 2
        End If
    End Sub

    Private Sub ProgressBar_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Dim p As Point
        Dim bs As Size
        ' Hover is tested against the thumb's old rectangle before any drag moves it.
        If BtnRect.Contains(e.X, e.Y) Then
            BtnState = 1
        Else
            BtnState = 0
        End If
        If MouDown Then
            ' The new left edge is the left edge at the press plus the pointer's travel since
            ' then, clamped to the range 0 to Width - BtnRect.Width.
            p = New Point(TemBtnLeft + (e.X - DownPoint.X), BtnRect.Top)
            If p.X < 0 Then
                p.X = 0
            End If
            If p.X > (Me.Width - BtnRect.Width) Then
                p.X = (Me.Width - BtnRect.Width)
            End If
            bs = New Size(BtnRect.Width, BtnRect.Height)
            BtnRect = New Rectangle(p, bs)

            BtnState = 2
        End If
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' A release after a drag keeps the rectangle MouseMove left behind. A plain click moves the
    ''' thumb here: with a thumb 17 wide, a press and release at X 100 give TemBtnLeft 92, so the
    ''' thumb spans 92 to 108 with its middle at 100.
    ''' </summary>
    Private Sub ProgressBar_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If MouDown Then
            MouDown = False
        Else
            Dim p As New Point(TemBtnLeft + (e.X - DownPoint.X), BtnRect.Top)
            If p.X < 0 Then
                p.X = 0
            End If
            If p.X > (Me.Width - BtnRect.Width) Then
                p.X = (Me.Width - BtnRect.Width)
            End If
            Dim bs As New Size(BtnRect.Width, BtnRect.Height)
            BtnRect = New Rectangle(p, bs)
            Me.Invalidate()
        End If

        '结束移动
        _isMove = True

        ' The thumb's left edge as a share of its span, times the length. With Width 484 (span
        ' 467), Left 92 and 100 seconds, 9200 / 467 is about 19.7, and converting to Integer
        ' rounds it to 20.
        Me.CurrentSecond = (_videoSecond * Math.Abs(BtnRect.Left)) / (Me.Width - BtnRect.Width)
        ' The event is raised and IsMove cleared only when a handler is attached; otherwise IsMove
        ' stays True.
        If ScollLactionChangeEvent IsNot Nothing Then
            RaiseEvent ScollLactionChange(CurrentSecond)
            _isMove = False
        End If
    End Sub

    Private Sub ProgressBar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Nothing is drawn until all four track images are set; the three thumb images are not
        ' checked here.
        If _PlanLeft IsNot Nothing AndAlso _PlanRight IsNot Nothing AndAlso _PlanMid IsNot Nothing _
        AndAlso _PlanMidOn IsNot Nothing Then
            e.Graphics.DrawImage(_PlanLeft, 0, 3)
            e.Graphics.DrawImage(_PlanRight, Me.Width - _PlanRight.Width, 3)
            Dim texBrush As New TextureBrush(_PlanMid)
            ' Width of the middle segment between the caps. If the control is no wider than both
            ' caps together this is zero or less, and the Bitmap constructor throws.
            Dim rec As New Rectangle(_PlanLeft.Width, 3, Me.Width - _PlanRight.Width - _PlanLeft.Width, _PlanMid.Height)
            Dim greBitmap As New Bitmap(rec.Width, rec.Height)
            Dim gre As Graphics = Graphics.FromImage(greBitmap)
            ' Filling a scratch bitmap with a texture brush tiles the middle image across the
            ' whole span instead of stretching it.
            gre.FillRectangle(texBrush, New Rectangle(0, 0, greBitmap.Width, greBitmap.Height))
            e.Graphics.DrawImage(greBitmap, rec, New Rectangle(0, 0, greBitmap.Width, greBitmap.Height), GraphicsUnit.Pixel)
            texBrush.Dispose()
            gre.Dispose()
            greBitmap.Dispose()
            ' The filled part runs from the end of the left cap to the thumb's left edge, so it is
            ' skipped while the thumb sits over the cap.
            If BtnRect.Left > _PlanLeft.Width Then
                Dim bitMap As New Bitmap(BtnRect.Left - _PlanLeft.Width, _PlanMidOn.Height)
                Dim gre2 As Graphics = Graphics.FromImage(bitMap)
                texBrush = New TextureBrush(_PlanMidOn)
                gre2.FillRectangle(texBrush, New Rectangle(0, 0, bitMap.Width, bitMap.Height))

                rec = New Rectangle(_PlanLeft.Width, 3, bitMap.Width, bitMap.Height)
                e.Graphics.DrawImage(bitMap, rec, New Rectangle(0, 0, bitMap.Width, bitMap.Height), GraphicsUnit.Pixel)
                texBrush.Dispose()
                gre2.Dispose()
                bitMap.Dispose()
            End If
            Select Case BtnState
                Case 0
                    ' All three states use PlanBtnNol's size as the source rectangle, so each
                    ' thumb image is scaled into BtnRect as if it had that size.
                    e.Graphics.DrawImage(_PlanBtnNol, BtnRect, New Rectangle(0, 0, _PlanBtnNol.Width, _PlanBtnNol.Height), GraphicsUnit.Pixel)
                Case 1
                    e.Graphics.DrawImage(_PlanBtnOn, BtnRect, New Rectangle(0, 0, _PlanBtnNol.Width, _PlanBtnNol.Height), GraphicsUnit.Pixel)
                Case 2
                    e.Graphics.DrawImage(_PlanBtnDown, BtnRect, New Rectangle(0, 0, _PlanBtnNol.Width, _PlanBtnNol.Height), GraphicsUnit.Pixel)
            End Select

        End If
    End Sub
    Private Sub ProgressBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Invalidate()
    End Sub
    Private Sub RightButtom_IB_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RightButtomP_IB.MouseMove
        If _IsMouseDownRight Then
            Dim iTop, iLeft, iWidth, iHeight As Int32


            iLeft = RightButtomP_IB.Left + (e.X - _oPointClickedRight.X)
            iTop = RightButtomP_IB.Top + (e.Y - _oPointClickedRight.Y)
            iWidth = RightButtomP_IB.Width
            iHeight = RightButtomP_IB.Height

            ' Keeps the right marker between the left marker's right edge and the parent's width.
            ' With the left marker at 20 and 10 wide, the right marker cannot go left of 30.
            iLeft = If(iLeft < LeftButtomP_IB.Location.X + LeftButtomP_IB.Width, LeftButtomP_IB.Location.X + LeftButtomP_IB.Width, If(iLeft + iWidth > LeftButtomP_IB.Parent.ClientRectangle.Width, LeftButtomP_IB.Parent.ClientRectangle.Width - iWidth, iLeft))
            iTop = If(iTop < 0, 0, If(iTop + iHeight > LeftButtomP_IB.Parent.ClientRectangle.Height, LeftButtomP_IB.Parent.ClientRectangle.Height - iHeight, iTop))

            RightButtomP_IB.Left = iLeft
            RightButtomP_IB.Top = iTop
            ControlLocality(RightButtomP_IB)
        End If
    End Sub
    Private Sub RightButtom_IB_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        _IsMouseDownRight = True
        _oPointClickedRight = e.Location
    End Sub
    Private Sub RightButtom_IB_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RightButtomP_IB.MouseUp
        _IsMouseDownRight = False
    End Sub


    Private Sub timer_Scoll_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_Scoll.Tick
        ' Once the thumb reaches the end of its span the timer stops itself, and no further event
        ' is raised.
        If BtnRect.Left >= (Me.Width - BtnRect.Width) Then
            timer_Scoll.Stop()
            Exit Sub
        End If
        ' Each tick is one second, and the thumb goes to that second's share of the span (Width -
        ' BtnRect.Width). For example, width 484 and thumb 17 give a span of 467, so second 50 of
        ' a 100-second video sits at 233. _videoSecond must be nonzero before the timer runs,
        ' because integer division by zero throws.
        Me.CurrentSecond += 1
        ' The thumb's top is reset to 0 on every tick, whatever BtnRect.Top held before.
        Me.BtnRect = New Rectangle((_currentSecond * (Me.Width - BtnRect.Width)) \ _videoSecond, 0, BtnRect.Width, BtnRect.Height)
        If BtnRect.Left >= (Me.Width - BtnRect.Width) Then
            ' Pins the thumb to the end when CurrentSecond reaches or passes VideoSecond; the next
            ' tick then stops the timer.
            Me.BtnRect = New Rectangle((Me.Width - BtnRect.Width), 0, BtnRect.Width, BtnRect.Height)
        End If
        Me.Invalidate()
        ' Unlike MouseUp, this raise does not touch IsMove.
        RaiseEvent ScollLactionChange(CurrentSecond)
    End Sub

End Class
