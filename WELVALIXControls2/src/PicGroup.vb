' Provides a scrolling panel that arranges picture tiles in a centred grid and keeps one of them
' selected, plus the tile control itself. A caller assigns ListSubItem and SubItemCount, then
' calls AddSubItem, which parents each tile to the group and positions it by its index;
' ChangeLocation repeats the layout over the visible children only. Each tile keeps a back
' reference to the group, objPicGroup, which its mouse-down and paint code read, so a tile must
' pass through AddSubItem before it is clicked or drawn. Selection lives in NextSelectSubItem:
' pressing a tile selects it and clears the previous tile's pressed state. Each tile paints its
' skin layers from its own hover and pressed flags.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel

<Serializable()> _
<TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class PicGroup

    ''' <summary>
    ''' Set only by the mouse handlers below; it is true while the pointer is inside a 20-pixel
    ''' strip along the top edge.
    ''' </summary>
    Private _mouseIn As Boolean
    Private _listSubItem As List(Of PicGroupItem)
    ''' <summary>
    ''' The selected tile. The setter lowers the previous tile's IsMouseDown and raises the new
    ''' one's.
    ''' </summary>
    Private _nextSelectSubItem As PicGroupItem
    ''' <summary>
    ''' Columns per grid row. The layout divides by it and takes Mod by it, so it must be above zero
    ''' before AddSubItem or ChangeLocation runs. Tiles also paint a different skin set when it
    ''' equals 2.
    ''' </summary>
    Private _subItemCount As Integer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.AutoScroll = True
        ' Anchored so the group widens with its parent. The centring offset is computed from Width
        ' only when the layout runs, so after a resize the tiles keep their old positions until
        ' AddSubItem or ChangeLocation is called again.
        Me.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.BackColor = Color.White
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        Me.DoubleBuffered = True
    End Sub

    ''' <summary>
    ''' Positions each tile of ListSubItem by its list index, row by row with SubItemCount columns,
    ''' 4 pixels between columns and 2 between rows. Setting Parent adds the tile to Controls.
    ''' ListSubItem must not be Nothing, and an empty list leaves the panel unchanged.
    ''' </summary>
    Public Sub AddSubItem()
        ' Child Left and Top are client coordinates that shift with scrolling, so the view is
        ' scrolled back to the origin first to make the computed positions absolute.
        If Me.VerticalScroll.Visible Then
            Me.AutoScrollPosition = New Point(0, 0)
        End If

        If Not _listSubItem.Count = 0 Then
            Dim itemCount As Integer = _listSubItem.Count
            Dim leftPlus As Integer = 0
            ' The first tile's width stands for all tiles. Example: Width 300, SubItemCount 2 and
            ' tile width 100 give a row of 2*104-4 = 204 pixels, and (300-204)>>1 = 48 pixels of
            ' left margin centres it. A row wider than the panel gives a negative margin.
            If (_listSubItem(0) IsNot Nothing) Then
                leftPlus = (Me.Width - (((Me._subItemCount * (_listSubItem(0).Width + 4)) - 4))) >> 1

            End If
            For i As Integer = 0 To itemCount - 1
                Dim objSubItem As PicGroupItem = _listSubItem(i)
                objSubItem.Parent = Me
                ' Back reference that the tile reads in OnMouseDown and OnPaint.
                objSubItem.objPicGroup = Me
                ' With the numbers above, i = 3 lands in column 3 Mod 2 = 1, at 1*104+48 = 152,
                ' and in row 3 \ 2 = 1, at 1*(Height+2)+2.
                objSubItem.Left = ((i Mod Me._subItemCount) * (objSubItem.Width + 4)) + leftPlus
                objSubItem.Top = ((i \ Me._subItemCount) * (objSubItem.Height + 2)) + 2
            Next i
            Me.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Lays out again only the visible children, in Controls order, so hidden items leave no hole.
    ''' visibleItems.Count is the running visible index. ListSubItem must hold at least one item.
    ''' </summary>
    Public Sub ChangeLocation()
        ' Scrolled to the origin for the same reason as in AddSubItem, before any child is moved.
        Me.AutoScrollPosition = New Point(0, 0)
        Try
            Dim visibleItems As New List(Of Control)
            Dim leftPlus As Integer = 0
            If (_listSubItem(0) IsNot Nothing) Then
                leftPlus = (Me.Width - (((Me._subItemCount * (_listSubItem(0).Width + 4)) - 4))) >> 1

            End If
            ' Walks Me.Controls rather than ListSubItem, so the order and the set of laid-out
            ' children come from the control collection. Each visible child uses its own size
            ' together with the first tile's centring offset.
            For Each con As Control In Me.Controls
                If con.Visible Then
                    con.Left = ((visibleItems.Count Mod Me._subItemCount) * (con.Width + 4)) + leftPlus
                    con.Top = ((visibleItems.Count \ Me._subItemCount) * (con.Height + 2)) + 2
                    visibleItems.Add(con)
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' 移出控件
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        ' Leaving the panel always clears the strip flag, wherever the pointer was when it left.
        mouseIn = False
    End Sub


    ''' <summary>
    ''' 鼠标移动
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        ' The strip is 20 pixels tall from the top, inset 3 pixels on the left and 4 on the right
        ' (Width - 7 wide).
        Dim rect As New Rectangle(3, 0, Me.Width - 7, 20)
        If rect.Contains(e.Location) Then
            mouseIn = True
        Else
            mouseIn = False
        End If
    End Sub

    Private Sub PicGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Public Property ListSubItem() As List(Of PicGroupItem)
        Get
            Return _listSubItem
        End Get
        Set(ByVal value As List(Of PicGroupItem))
            ' Assigning the same list again returns early, so its tiles stay in Controls.
            If _listSubItem Is value Then Return
            ' Tiles of the old list are taken off the panel before the list is replaced. The new
            ' list's tiles are not added here but by AddSubItem.
            If _listSubItem IsNot Nothing Then
                For Each _Item As PicGroupItem In _listSubItem
                    If Me.Controls.Contains(_Item) Then
                        Me.Controls.Remove(_Item)
                    End If
                Next
            End If
            _listSubItem = value
        End Set
    End Property

    ''' <summary>
    ''' 是否激活
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Property mouseIn() As Boolean
        Get
            Return _mouseIn
        End Get
        Set(ByVal value As Boolean)
            If _mouseIn = value Then Return
            _mouseIn = value
        End Set
    End Property

    Public Property NextSelectSubItem() As PicGroupItem
        Get
            Return _nextSelectSubItem
        End Get
        Set(ByVal value As PicGroupItem)
            ' A repeated assignment is ignored. Setting IsMouseDown calls Refresh, so the old tile
            ' repaints unpressed and the new one pressed straight away. Assigning Nothing just
            ' clears the selection.
            If Me._nextSelectSubItem Is value Then Return
            If Me._nextSelectSubItem IsNot Nothing Then
                Me._nextSelectSubItem.IsMouseDown = False
            End If
            Me._nextSelectSubItem = value
            If Me._nextSelectSubItem IsNot Nothing Then
                Me._nextSelectSubItem.IsMouseDown = True
            End If
        End Set
    End Property

    Public Property SubItemCount() As Integer
        Get
            Return Me._subItemCount
        End Get
        Set(ByVal value As Integer)
            ' Stored without any check or relayout. Call AddSubItem or ChangeLocation afterwards
            ' for the new column count to take effect.
            Me._subItemCount = value

        End Set
    End Property
End Class


''' <summary>
''' A picture tile: a panel that paints layered skin bitmaps behind a thumbnail of ItemImage. When
''' clicked, it reports its ItemType, ImagePath and ImageMask through ItemClick.
''' </summary>
Public Class PicGroupItem
    Inherits System.Windows.Forms.Panel
    Private _imageHeight As Integer
    Private _imageMask As String
    Private _imagePath As String
    Private _imageWidth As Integer
    Private _isMouseDown As Boolean
    Private isMouseOn As Boolean
    Private _itemImage As Image
    Private _itemType As String
    ''' <summary>
    ''' Owning group, set by PicGroup.AddSubItem. OnMouseDown and OnPaint dereference it, so it must
    ''' be set before the tile is shown or pressed.
    ''' </summary>
    Public objPicGroup As PicGroup

    Public Delegate Sub _ItemClick(ByVal _itemType As String, ByVal _imagePath As String, ByVal _imageMask As String)

    ''' <summary>
    ''' Raised from the MouseClick handler with the clicked tile's own ItemType, ImagePath and
    ''' ImageMask.
    ''' </summary>
    Public Event ItemClick As _ItemClick

    ''' <summary>
    ''' Leaves the tile without a size, paint styles or the click handler, so ItemClick is never
    ''' raised for a tile built this way.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal itemImage As Image, ByVal imageWidth As Integer, ByVal imageHeight As Integer, ByVal itemType As String, ByVal imagePath As String, ByVal imageMask As String)
        Me.ItemImage = itemImage
        Me.ImageHeight = imageHeight
        Me.ImageWidth = imageWidth
        Me.ImagePath = imagePath
        Me.ItemType = itemType
        Me.ImageMask = imageMask
        ' The panel is 2 pixels larger than the image area in each direction. OnPaint draws skins
        ' only over the ImageWidth by ImageHeight rectangle at the origin.
        Me.Height = imageHeight + 2
        Me.Width = imageWidth + 2
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        Me.DoubleBuffered = True

        AddHandler Me.MouseClick, AddressOf PicGroupItem_MouseClick
    End Sub

    Public Property ImageHeight() As Integer
        Get
            Return _imageHeight
        End Get
        Set(ByVal value As Integer)
            _imageHeight = value
        End Set
    End Property

    Public Property ImageMask() As String
        Get
            Return _imageMask
        End Get
        Set(ByVal value As String)
            _imageMask = value
        End Set
    End Property

    Public Property ImagePath() As String
        Get
            Return _imagePath
        End Get
        Set(ByVal value As String)
            _imagePath = value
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

    Public Property IsMouseDown() As Boolean
        Get
            Return _isMouseDown
        End Get
        Set(ByVal value As Boolean)
            _isMouseDown = value
            ' Refresh repaints at once, so both tiles touched by a NextSelectSubItem assignment
            ' show the change immediately.
            Me.Refresh()
        End Set
    End Property

    Public Property ItemImage() As Image
        Get
            Return _itemImage
        End Get
        Set(ByVal value As Image)
            _itemImage = value
        End Set
    End Property

    Public Property ItemType() As String
        Get
            Return _itemType
        End Get
        Set(ByVal value As String)
            _itemType = value
        End Set
    End Property

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' Writes the field directly, skipping the property's Refresh; Invalidate schedules the
        ' repaint instead.
        _isMouseDown = True
        Me.Invalidate()
        ' Lowers the previously selected tile's pressed state before this tile takes over the
        ' selection.
        If objPicGroup.NextSelectSubItem IsNot Nothing AndAlso objPicGroup.NextSelectSubItem IsNot Me Then

            Me.objPicGroup.NextSelectSubItem.IsMouseDown = False
            objPicGroup.NextSelectSubItem.Invalidate()
        End If
        objPicGroup.NextSelectSubItem = Me
        Me._isMouseDown = True
        ' Hover is cleared so the hover layer is not drawn over the pressed look until the pointer
        ' enters again.
        isMouseOn = False
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        isMouseOn = True
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        isMouseOn = False
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        MyBase.OnPaint(e)
        ' Layers are drawn in order onto the same rectangle: the base skin, then the hover skin
        ' while the pointer is over the tile, then the base skin again when the tile is neither
        ' hovered nor selected, then the pressed skin while _isMouseDown is set, and last the
        ' thumbnail. SubItemCount = 2 selects the bt_ddt set; any other count selects the bt_dt
        ' set.
        Dim imageRect As New Rectangle(0, 0, ImageWidth, ImageHeight)
        ' Each My.Resources picture is a new copy, so it is disposed once drawn.
        Using skin As Bitmap = If(objPicGroup.SubItemCount = 2, My.Resources.bt_ddt_p1, My.Resources.bt_dt_p1)
            e.Graphics.DrawImage(skin, imageRect)
        End Using

        If isMouseOn Then
            Using skin As Bitmap = If(objPicGroup.SubItemCount = 2, My.Resources.bt_ddt_p2, My.Resources.bt_dt_p2)
                e.Graphics.DrawImage(skin, imageRect)
            End Using
        End If
        If Not (isMouseOn OrElse objPicGroup.NextSelectSubItem Is Me) Then
            Using skin As Bitmap = If(objPicGroup.SubItemCount = 2, My.Resources.bt_ddt_p1, My.Resources.bt_dt_p1)
                e.Graphics.DrawImage(skin, imageRect)
            End Using
        End If
        If _isMouseDown Then
            Using skin As Bitmap = If(objPicGroup.SubItemCount = 2, My.Resources.bt_ddt_p3, My.Resources.bt_dt_p3)
                e.Graphics.DrawImage(skin, imageRect)
            End Using
        End If
        ' The thumbnail is 10 pixels smaller in each direction and drawn at (5,5), leaving a
        ' 5-pixel skin border; for a 100 by 80 image it is 90 by 70. An ImageWidth or ImageHeight
        ' of 10 or less makes the Bitmap constructor in ThumbAsJPG throw.
        Using thumb As Bitmap = PicGroupItem.ThumbAsJPG(_itemImage, _imageWidth - 10, _imageHeight - 10)
            e.Graphics.DrawImage(thumb, New Point(5, 5))
        End Using

    End Sub

    Private Sub PicGroupItem_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The sender is this tile, because the handler is attached to its own MouseClick event.
        Dim myItem As PicGroupItem = DirectCast(sender, PicGroupItem)
        RaiseEvent ItemClick(myItem.ItemType, myItem.ImagePath, myItem.ImageMask)
    End Sub

    ''' <summary>
    ''' Returns a new DestWidth by DestHeight bitmap holding OriginImage stretched to fill it, on a
    ''' white background, with bicubic interpolation. The caller owns the result and must dispose
    ''' it. OriginImage must not be Nothing, and both sizes must be positive.
    ''' </summary>
    Public Shared Function ThumbAsJPG(ByVal OriginImage As Image, ByVal DestWidth As Integer, ByVal DestHeight As Integer) As Bitmap
        Dim o_width As Integer = OriginImage.Width
        Dim o_height As Integer = OriginImage.Height

        If o_width > DestWidth OrElse o_height > DestHeight Then
            If (o_width * DestWidth) > (o_height * DestHeight) Then
                o_height = o_height * DestHeight \ o_width
            Else
                o_width = o_width * DestWidth \ o_height
            End If
        End If
        Dim toBitmap As New Bitmap(DestWidth, DestHeight)
        Using g As Graphics = Graphics.FromImage(toBitmap)
            ' The white fill shows through any transparent parts of the source.
            g.Clear(Color.White) 'remove background
            g.CompositingQuality = CompositingQuality.HighQuality
            g.SmoothingMode = SmoothingMode.HighQuality
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(OriginImage, New Rectangle(0, 0, DestWidth, DestHeight))
            g.Dispose()
        End Using
        Return toBitmap
    End Function


End Class
