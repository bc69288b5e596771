' A thumbnail tile for a CustomSideBarItem group. It paints state backgrounds (normal, hover,
' pressed or first) behind a scaled copy of its image, and shows a settings image button while
' hovered or pressed. Hovering sizes and places the group's HintPan and fills HintPic with a
' framed, shadowed enlargement; leaving hides it. Mouse down on the tile or on its button makes
' the tile the group's NextSelectSubItem and clears the previous tile's pressed state. The tile
' raises ItemClick or SettingClick with ThumbnailName, and SideBarItem must be set, as AddSubItem
' does, before any mouse or paint event.
Imports System.Drawing.Drawing2D
Public Class CustomSideBarSubItem
    Inherits System.Windows.Forms.Panel


#Region "Declaracion de variables locales"
    Private _imageHeight As Integer
    Private _imageWidth As Integer
    ''' <summary>
    ''' Drawn like the pressed state; only the IsFirst property sets it.
    ''' </summary>
    Private _isFirst As Boolean
    Private _isMouseDown As Boolean
    ''' <summary>
    ''' True while the pointer is over the tile or over its settings button; OnPaint uses it to draw
    ''' the hover overlay and show the button.
    ''' </summary>
    Private isMouseOn As Boolean
    Private _itemID As Integer
#End Region

#Region "Declaracion de variables Globales"
    ''' <summary>
    ''' Each tile owns its button; OnPaint adds it to and removes it from Controls according to
    ''' hover and pressed state.
    ''' </summary>
    Private Setting_IB As New WELVALIX.Controls.WELVALIXImageButton
    ''' <summary>
    ''' The owning group, which supplies HintPan, HintPic and the shared NextSelectSubItem.
    ''' </summary>
    Public SideBarItem As CustomSideBarItem
#End Region

#Region "Declaracion de propiedades privadas"
    Private _subItemId As Integer
    Private _subItemImage As Image
    Private _thumbnailName As String
#End Region

#Region "Declaracion de Eventos"

    ''' <summary>
    ''' Handlers of both events receive the tile's ThumbnailName.
    ''' </summary>
    Public Delegate Sub _ItemClick(ByVal FilePath As String)
    Public Event ItemClick As _ItemClick '单击缩略图事件，返回缩略图名称

    Public Delegate Sub _SettingClick(ByVal FilePath As String)
    Public Event SettingClick As _SettingClick '单击设置按钮事件
#End Region

    Public Sub New()
    End Sub

    Public Sub New(ByVal subItemId As Integer, ByVal subItemImage As Image, ByVal imageWidth As Integer, ByVal imageHeight As Integer, ByVal thumbnailName As String, ByVal itemID As Integer)
        MyBase.New()
        Me.SubItemId = subItemId
        Me.SubItemImage = subItemImage
        Me.ImageHeight = imageHeight
        Me.ImageWidth = imageWidth
        Me.ThumbnailName = thumbnailName
        Me.ItemID = itemID

        ' The control is one pixel larger each way than the ImageWidth by ImageHeight area that
        ' OnPaint fills.
        Me.Width = ImageWidth + 1
        Me.Height = ImageHeight + 1

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        Me.DoubleBuffered = True

        '设置按钮
        Setting_IB.Width = 30
        ' The button has a fixed 30 by 30 size at (58, 40), which does not scale with the image
        ' size.
        Setting_IB.Height = 30
        Setting_IB.Left = 58
        Setting_IB.Top = 40
        Setting_IB.BackColor = Color.Transparent
        Setting_IB.NormalImage = My.Resources.set_bt4
        Setting_IB.HoverImage = My.Resources.set_bt1
        Setting_IB.DownImage = My.Resources.set_bt3
        Setting_IB.UpImage = My.Resources.set_bt2

        ' Wiring the button's events lets it keep the tile's hover look and join the selection
        ' hand-off.
        AddHandler Setting_IB.MouseEnter, AddressOf Setting_IB_MouseEnter
        AddHandler Setting_IB.MouseLeave, AddressOf Setting_IB_MouseLeave
        AddHandler Setting_IB.MouseDown, AddressOf Setting_IB_MouseDown
        AddHandler Setting_IB.Click, AddressOf Setting_IB_Click

    End Sub

    ''' <summary>
    ''' Composes the hint preview for picture at HintPan's current size and assigns it to HintPic.
    ''' </summary>
    Private Sub CopyDestBack(picture As Image)
        '要复制到的背景图片
        Dim _newImage As Bitmap

        '复制背景图片
        Dim _destBack As Bitmap
        ' The bitmap takes HintPan's current size, so getPanRect must run first, and both
        ' dimensions must be positive for the Bitmap constructor.
        _destBack = New Bitmap(SideBarItem.HintPan.Width, SideBarItem.HintPan.Height)
        Dim g1 As Graphics '定义画布
        g1 = Graphics.FromImage(_destBack)
        ' The base is black at alpha 153, so the border and shadows sit over a translucent
        ' backdrop.
        g1.Clear(Color.FromArgb(153, 0, 0, 0))
        '向背景图片添加边框
        Dim g2 As Graphics '定义画布
        g2 = Graphics.FromImage(_destBack)
        Dim p As New Pen(Color.FromArgb(85, 178, 237), 2)
        ' The 2-pixel border is drawn at Width - 1 by Height - 1 so it stays inside the bitmap.
        g1.DrawRectangle(p, 0, 0, SideBarItem.HintPan.Width - 1, SideBarItem.HintPan.Height - 1)
        '向背景图片添加阴影
        _newImage = New Bitmap(My.Resources.tshadowdownleft) '设置图片
        ' Corner shadows are placed by subtracting each image's size from the panel edges, which
        ' pins them to the bottom-left, top-right and bottom-right corners.
        g2.DrawImage(_newImage, 0, SideBarItem.HintPan.Height - _newImage.Height) '画图
        _newImage = New Bitmap(My.Resources.tshadowtopright) '设置图片
        g2.DrawImage(_newImage, SideBarItem.HintPan.Width - _newImage.Width, 0) '画图
        _newImage = New Bitmap(My.Resources.tshadowdownright) '设置图片
        g2.DrawImage(_newImage, SideBarItem.HintPan.Width - _newImage.Width, SideBarItem.HintPan.Height - _newImage.Height) '画图
        _newImage = New Bitmap(My.Resources.tshadowdown) '设置图片
        Dim tb_ As New TextureBrush(_newImage) '定义笔刷
        ' Tiled shadow strips run along the bottom edge starting 5 pixels in, and along the right
        ' edge starting 5 pixels down.
        g2.FillRectangle(tb_, 5, SideBarItem.HintPan.Height - _newImage.Height, SideBarItem.HintPan.Width - _newImage.Width - 9, 5)
        _newImage = New Bitmap(My.Resources.tshadowright) '设置图片
        tb_ = New TextureBrush(_newImage) '定义笔刷
        g2.FillRectangle(tb_, SideBarItem.HintPan.Width - _newImage.Width, 5, 5, SideBarItem.HintPan.Height - _newImage.Height - 5)
        ' The picture is scaled to 2 pixels less than the panel each way and drawn at (1, 1),
        ' inside the border.
        Dim _b As New Bitmap(ThumbAsJPG(picture, SideBarItem.HintPan.Width - 2, SideBarItem.HintPan.Height - 2))
        g2.DrawImage(_b, 1, 1)
        '最后显示出来
        g2.Dispose()
        SideBarItem.HintPic.Image = _destBack
    End Sub

    ''' <summary>
    ''' Places the hint at twice the tile's size plus 2 in the tile's column, below the tile when
    ''' Top is under 146 and above it otherwise. Only Left values of 2 and 94, AddSubItem's
    ''' two-column positions, are handled; any other Left leaves HintPan as it was.
    ''' </summary>
    Private Sub getPanRect()
        If Me.Top < 146 Then
            If Me.Left = 2 Then
                SideBarItem.HintPan.Left = Me.Left
                SideBarItem.HintPan.Top = Me.Top + Me.Height
                SideBarItem.HintPan.Width = Me.Width * 2 + 2
                SideBarItem.HintPan.Height = Me.Height * 2 + 2
            ElseIf Me.Left = 94 Then
                SideBarItem.HintPan.Left = 2
                SideBarItem.HintPan.Top = Me.Top + Me.Height
                SideBarItem.HintPan.Width = Me.Width * 2 + 2
                SideBarItem.HintPan.Height = Me.Height * 2 + 2
            End If
        Else
            If Me.Left = 2 Then
                SideBarItem.HintPan.Left = Me.Left
                ' The division is floating point: Top 200 and Height 90 give CInt(200 - 180 - 200
                ' / 70 * 2) = CInt(14.29) = 14.
                SideBarItem.HintPan.Top = CInt(Me.Top - Me.Height * 2 - Me.Top / 70 * 2)
                SideBarItem.HintPan.Width = Me.Width * 2 + 2
                SideBarItem.HintPan.Height = Me.Height * 2 + 2
            ElseIf Me.Left = 94 Then
                SideBarItem.HintPan.Left = 2
                SideBarItem.HintPan.Top = CInt(Me.Top - Me.Height * 2 - Me.Top / 70 * 2)
                SideBarItem.HintPan.Width = Me.Width * 2 + 2
                SideBarItem.HintPan.Height = Me.Height * 2 + 2
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        _isMouseDown = True
        Me.Invalidate()
        ' The previous tile is cleared and repainted before this one takes its place, so only one
        ' tile in the group stays pressed.
        If SideBarItem.NextSelectSubItem IsNot Nothing AndAlso Not SideBarItem.NextSelectSubItem Is Me Then
            SideBarItem.NextSelectSubItem.IsMouseDown = False
            SideBarItem.NextSelectSubItem.Invalidate()
        End If
        SideBarItem.NextSelectSubItem = Me
        ' ItemClick is raised on every mouse down, of any button, even when this tile was already
        ' selected.
        RaiseEvent ItemClick(ThumbnailName)

    End Sub
    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        isMouseOn = True
        Me.Invalidate()
        ' The group's hint preview shows this tile's picture enlarged beside it.
        getPanRect()
        ' The picture is composed after getPanRect has sized HintPan, because CopyDestBack builds
        ' its bitmap from that size.
        CopyDestBack(SubItemImage)
        SideBarItem.HintPan.Visible = True
        SideBarItem.HintPan.BringToFront()

    End Sub

    ''' <summary>
    ''' Moving onto the settings button also triggers this, since entering a child control raises
    ''' the parent's MouseLeave; the button's MouseEnter handler then restores the hover state.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        isMouseOn = False
        Me.Invalidate()
        SideBarItem.HintPan.Visible = False
    End Sub

    ''' <summary>
    ''' Painting is layered: a base background by pressed state, a hover overlay with the button, a
    ''' reset to normal for tiles neither hovered nor selected, and the pressed background again.
    ''' The thumbnail is drawn last, so it stays on top of every state.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim rect As New Rectangle(0, 0, ImageWidth, ImageHeight)
        If _isMouseDown OrElse _isFirst Then
            e.Graphics.DrawImage(My.Resources.Backg_3, rect)
        Else
            e.Graphics.DrawImage(My.Resources.Backg_1, rect)
        End If
        If isMouseOn Then
            e.Graphics.DrawImage(My.Resources.Backg_2, rect) '画图
            Me.Controls.Add(Setting_IB)
            Setting_IB.Enabled = Me.Enabled
        End If
        ' A tile that is neither hovered nor selected drops its button, and also removes the
        ' button from the currently selected tile.
        If Not isMouseOn AndAlso Not SideBarItem.NextSelectSubItem Is Me Then
            e.Graphics.DrawImage(My.Resources.Backg_1, rect)
            Me.Controls.Remove(Setting_IB)
            If Not SideBarItem.NextSelectSubItem Is Nothing Then
                SideBarItem.NextSelectSubItem.Controls.Remove(SideBarItem.NextSelectSubItem.Setting_IB)
            End If
        End If
        If _isMouseDown OrElse _isFirst Then
            e.Graphics.DrawImage(My.Resources.Backg_3, rect)
            Me.Controls.Add(Setting_IB)
            Setting_IB.Enabled = Me.Enabled
        End If
        ' The thumbnail is inset 4 pixels on each side and rebuilt, then disposed, on every paint.
        Using thumb As Bitmap = ThumbAsJPG(_subItemImage, _imageWidth - 8, _imageHeight - 8)
            e.Graphics.DrawImage(thumb, New Point(4, 4)) '画图
        End Using
    End Sub

    ''' <summary>
    ''' SettingClick passes the same ThumbnailName as ItemClick, so handlers tell the two apart only
    ''' by event.
    ''' </summary>
    Private Sub Setting_IB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent SettingClick(ThumbnailName)
    End Sub
    ''' <summary>
    ''' Pressing the button selects the tile as OnMouseDown does, but raises no ItemClick.
    ''' </summary>
    Private Sub Setting_IB_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If SideBarItem.NextSelectSubItem IsNot Nothing AndAlso Not SideBarItem.NextSelectSubItem Is Me Then
            SideBarItem.NextSelectSubItem.IsMouseDown = False
            SideBarItem.NextSelectSubItem.Invalidate()
        End If
        _isMouseDown = True
        Me.Invalidate()
        SideBarItem.NextSelectSubItem = Me
    End Sub
    Private Sub Setting_IB_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Hand
        ' Keeps the hover look while the pointer is over the button, after the tile's own
        ' MouseLeave cleared it.
        isMouseOn = True
        Me.Invalidate()
    End Sub
    Private Sub Setting_IB_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.Default
        isMouseOn = False
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Returns a new bitmap of exactly DestWidth by DestHeight, cleared to white, with the whole
    ''' source stretched onto it using bicubic interpolation; the caller owns and disposes it. Both
    ''' sizes must be positive, so OnPaint needs image sizes above 8.
    ''' </summary>
    Public Shared Function ThumbAsJPG(ByVal OriginImage As Image, ByVal DestWidth As Integer, ByVal DestHeight As Integer) As Bitmap
        ''得到图片的原始尺寸
        Dim w As Integer = OriginImage.Width
        Dim h As Integer = OriginImage.Height
        '如果尺寸超出目标尺寸，则保持比例进行缩略
        If w > DestWidth OrElse h > DestHeight Then
            If w * DestWidth > h * DestHeight Then
                h = DestHeight * h \ w '按宽度等比例
                w = DestHeight
            Else
                w = DestWidth * w \ h '按高度等比例
                h = DestWidth
            End If
        End If
        ''用于保存最后生成的缩略图
        Dim ThumbImage As Bitmap = New Bitmap(DestWidth, DestHeight)
        Dim g As Drawing.Graphics = Drawing.Graphics.FromImage(ThumbImage)
        Try
            ''设定生成缩略图的高画质
            g.Clear(Color.White)
            g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
            g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            ''全图生成缩略图，放大缩小控制
            g.DrawImage(OriginImage, New Rectangle(0, 0, DestWidth, DestHeight))
            g.Dispose()
        Finally
            If Not g Is Nothing Then
                g.Dispose()
            End If
        End Try
        ''返回生成的缩略图
        Return ThumbImage

    End Function

#Region "Declaracion de propiedades publicas"
    ''' <summary>
    ''' ImageWidth and ImageHeight set the control's size only in the constructor; later changes
    ''' alter the painted area but not the control's size.
    ''' </summary>
    Public Property ImageHeight() As Integer
        Get
            Return _imageHeight
        End Get
        Set(ByVal value As Integer)
            _imageHeight = value
        End Set
    End Property

    Public Property ImageWidth() As Integer
        Get
            Return _imageWidth
        End Get
        Set(ByVal value As Integer)
            _imageWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Setting it does not repaint; the selected look appears at the next paint.
    ''' </summary>
    Public Property IsFirst() As Boolean
        Get
            Return _isFirst
        End Get
        Set(ByVal value As Boolean)
            _isFirst = value
        End Set
    End Property

    ''' <summary>
    ''' The setter does not invalidate, so callers repaint the tile after clearing it.
    ''' </summary>
    Public Property IsMouseDown() As Boolean
        Get
            Return _isMouseDown
        End Get
        Set(ByVal value As Boolean)
            _isMouseDown = value
        End Set
    End Property

    Public Property ItemID() As Integer
        Get
            Return _itemID
        End Get
        Set(ByVal value As Integer)
            _itemID = value
        End Set
    End Property

    Public Property SubItemId() As Integer
        Get
            Return _subItemId
        End Get
        Set(ByVal value As Integer)
            _subItemId = value
        End Set
    End Property

    ''' <summary>
    ''' Used for both the tile thumbnail and the hint preview, so it must not be Nothing before
    ''' painting or hovering.
    ''' </summary>
    Public Property SubItemImage() As Image
        Get
            Return _subItemImage
        End Get
        Set(ByVal value As Image)
            _subItemImage = value
        End Set
    End Property

    Public Property ThumbnailName() As String
        Get
            Return _thumbnailName
        End Get
        Set(ByVal value As String)
            _thumbnailName = value
        End Set
    End Property
#End Region

End Class
