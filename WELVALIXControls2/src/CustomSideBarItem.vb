' A WinForms panel that acts as one collapsible group of a side bar. It paints a 20-pixel header
' itself, and below it places a white, scrolling inner panel that holds CustomSideBarSubItem tiles
' and a hidden hint panel the tiles use as an enlarged preview. AddSubItem lays out the tiles from
' ListSubItem in a grid of SubItemCount columns and links each tile back to this group. AddGroup
' instead restacks added tiles vertically whenever one resizes. Clicking the header expands the
' group and raises OnExpanded, and collapsing shrinks it back to header height; NextSelectSubItem
' is the state the tiles share to keep one tile selected.
Imports System.ComponentModel
<System.Serializable(), _
TypeConverter(GetType(ExpandableObjectConverter))> _
Public Class CustomSideBarItem
    Inherits System.Windows.Forms.Panel

#Region "Declaracion de constantes"

#End Region

#Region "Declaracion de variables locales"
    '为该控件添加3个控件
    Public HintPan As Windows.Forms.Panel
    Public HintPic As Windows.Forms.PictureBox
#End Region

#Region "Declaracion de propiedades privadas"
    Private _mouseIn As Boolean 'El mouse esta sobre algun control
    ''' <summary>
    ''' The tile currently drawn as selected in this group; tiles replace it on mouse down after
    ''' clearing the previous one's pressed state.
    ''' </summary>
    Private _nextSelectSubItem As CustomSideBarSubItem
    Private _backImage As Image
    Private _classId As Integer
    Private _isExpand As Boolean
    Private _listSubItem As List(Of CustomSideBarSubItem)
    Private _name As String = String.Empty
    ''' <summary>
    ''' Column count for AddSubItem's grid; it is used as a divisor there, so it must be non-zero
    ''' before tiles are laid out.
    ''' </summary>
    Private _subItemCount As Integer
    Private _text As String = String.Empty
#End Region

#Region "Declaracion de eventos"
    Public Delegate Sub ExpandedHandler(ByVal sender As CustomSideBarItem)
    ''' <summary>
    ''' Raised only when IsExpand changes from False to True while a handler is attached.
    ''' </summary>
    Public Event OnExpanded As ExpandedHandler
#End Region

#Region "Constructores y destructores"
    ''' <summary>
    ''' Creates no innerPanel, HintPan or HintPic, so AddGroup, AddSubItem and the tiles' hint
    ''' preview need the full constructor.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal classID As Integer, ByVal name As String, ByVal text As String, ByVal subItemCount As Integer, ByVal list As List(Of CustomSideBarSubItem), ByVal isExpand As Boolean)
        MyBase.New()
        ' IsExpand is set before any handler can be attached, so expanding here raises OnExpanded
        ' to nobody; a collapsed group starts at header height.
        Me.IsExpand = isExpand
        If Not isExpand Then Me.Height = 20
        Me.ClassId = classID
        Me.Name = name
        Me.Text = text
        Me.SubItemCount = subItemCount
        Me.ListSubItem = list
        Me.AutoScroll = False
        Me.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Me.AllowDrop = True
        ' User painting with double buffering means the header comes only from
        ' CustomSideBarItem_Paint, without flicker.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        Me.DoubleBuffered = True
        AddHandler Paint, AddressOf Me.CustomSideBarItem_Paint
        AddHandler MouseWheel, AddressOf Me.CustomSideBarItem_MouseWheel

        HintPan = New Panel
        HintPan.Visible = False
        HintPic = New PictureBox
        HintPic.Dock = DockStyle.Fill
        HintPan.Controls.Add(HintPic) '将PictureBox添加到Panel中

        innerPanel = New Panel
        innerPanel.Controls.Add(HintPan) '将Panel添加到内部容器中
        innerPanel.AutoScroll = True
        innerPanel.BackColor = Color.White
        ' The inner panel sits 2 pixels in from each side and below the 20-pixel header, so a 200
        ' by 300 group gives a 196 by 280 panel at (2, 20); the anchor then keeps it stretched as
        ' the group resizes.
        innerPanel.SetBounds(2, 20, Me.Width - 4, Me.Height - 20)
        innerPanel.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right
        innerPanel.Controls.Add(HintPan)
        Me.Controls.Add(innerPanel) '将内部容器添加到主控件中
        ' Clicking empty space focuses the inner panel so the mouse wheel scrolls it; the lambda's
        ' Boolean result is discarded.
        AddHandler innerPanel.MouseClick, Function() innerPanel.Focus()
    End Sub
#End Region

#Region "Métodos privados"

#End Region

#Region "Métodos publicos"
    ''' <summary>
    ''' Adds a tile, and on every resize of it restacks every CustomSideBarSubItem in the inner
    ''' panel top to bottom in collection order with no gaps, starting at minus the scroll value so
    ''' the stack follows the scroll position: with scroll value 30 and heights 50 and 40, the tops
    ''' become -30 and 20. Other child controls are skipped.
    ''' </summary>
    Public Sub AddGroup(ByVal subItem As CustomSideBarSubItem)
        Me.innerPanel.Controls.Add(subItem) '将组元素添加到内部容器中
        AddHandler subItem.SizeChanged, Sub()
                                            Dim top As Integer = If(Me.innerPanel.VerticalScroll.Visible, -Me.innerPanel.VerticalScroll.Value, 0)
                                            For index As Integer = 0 To Me.innerPanel.Controls.Count - 1
                                                Dim item As CustomSideBarSubItem = TryCast(Me.innerPanel.Controls(index), CustomSideBarSubItem)
                                                If item IsNot Nothing Then
                                                    item.Top = top
                                                    top += item.Height
                                                End If
                                            Next
                                        End Sub
    End Sub
    ''' <summary>
    ''' Tile positions are computed in unscrolled coordinates, so the inner panel is scrolled to the
    ''' top first. ListSubItem must not be Nothing; each tile is reparented into the inner panel and
    ''' linked to this group, which the tiles need before any mouse or paint event.
    ''' </summary>
    Public Sub AddSubItem()
        Dim itemCount As Integer
        Dim index As Integer
        Dim item As CustomSideBarSubItem
        If Me.innerPanel.VerticalScroll.Visible Then
            Me.innerPanel.VerticalScroll.Value = 0
        End If
        If ListSubItem.Count <> 0 Then
            itemCount = ListSubItem.Count
            For index = 0 To itemCount - 1
                item = ListSubItem(index)
                item.Parent = Me.innerPanel
                item.SideBarItem = Me
                ' With two columns and 90-pixel tiles, the fourth tile (index 3) gets Left =
                ' (3 Mod 2) * 92 + 2 = 94 and sits in row 3 \ 2 = 1.
                item.Left = (index Mod _subItemCount) * (item.Width + 2) + 2
                ' Rows come from integer division, so with three columns and 60-pixel-high tiles,
                ' index 4 lands in row 1 at Top = 1 * 62 + 2 = 64.
                item.Top = (index \ _subItemCount) * (item.Height + 2) + 2
            Next
        End If
    End Sub
#End Region

#Region "Métodos Publicos"
    Private Sub CustomSideBarItem_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A wheel turn over the header moves focus to the inner panel so later turns scroll the
        ' tiles.
        Me.innerPanel.Focus()
    End Sub

    Private Sub CustomSideBarItem_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The header background is drawn at a fixed 200 by 20 whatever the control's width; the
        ' arrow image follows IsExpand.
        e.Graphics.DrawImage(My.Resources.Frm, New Rectangle(0, 0, 200, 20))
        If Me.IsExpand Then
            e.Graphics.DrawImage(My.Resources.Down_bt1, 10, 5, 7, 4)
        Else
            e.Graphics.DrawImage(My.Resources.Up_bt1, 10, 5, 4, 7)
        End If
        e.Graphics.DrawString(Me.Text, Me.Font, Brushes.SteelBlue, 20, 3)
    End Sub
    Private Sub innerPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    End Sub
#End Region

#Region "Declaracion de metodos protegidos"
    ''' <summary>
    ''' A left click inside the header strip (from x 3, Width - 7 wide, 20 high) expands a collapsed
    ''' group and never collapses it. Every click, of any button, then focuses the group, lays the
    ''' tiles out again and repaints.
    ''' </summary>
    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseClick(e)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim r As Rectangle = New Rectangle(3, 0, Me.Width - 7, 20)
            If r.Contains(e.Location) AndAlso Not Me.IsExpand Then
                Me.IsExpand = True
            End If
        End If
        Me.Focus()

        AddSubItem()

        Me.Invalidate()

    End Sub
    Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
        MyBase.OnMouseLeave(e)
        mouseIn = False
    End Sub
    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseMove(e)
        'bar as a button
        Dim r As Rectangle = New Rectangle(0, 0, 200, 26)
        ' The hand cursor appears over a fixed 200 by 26 strip at the top, set through mouseIn.
        If r.Contains(e.Location) Then
            mouseIn = True
        Else
            mouseIn = False
        End If

    End Sub
#End Region

#Region "Metodos Privados"

    ''' <summary>
    ''' Scrolls con's parent so con is fully visible. Above the top edge, the target is the current
    ''' scroll value plus con.Top; below the bottom, it is the overflow added to the current value,
    ''' since DisplayRectangle.Top is minus the scroll value. With value 0, parent height 200, Top
    ''' 180 and Height 50, the target is 30. A con already inside, a null con or a parent that is
    ''' not a ScrollableControl leaves scrolling unchanged.
    ''' </summary>
    Public Sub ShowSelectedItem(ByVal con As Control)
        If con Is Nothing Then Return
        Dim pan As ScrollableControl = TryCast(con.Parent, ScrollableControl)
        If pan Is Nothing Then Return
        Dim i As Integer = -1
        If con.Top < 0 Then
            i = pan.VerticalScroll.Value + con.Top
        ElseIf con.Top + con.Height > pan.Height Then
            i = con.Top + con.Height - pan.DisplayRectangle.Top - pan.Height
        Else
            Return
        End If
        ' The target is clamped to the scroll bar's range before being applied.
        If i > pan.VerticalScroll.Maximum Then
            i = pan.VerticalScroll.Maximum
        ElseIf i < pan.VerticalScroll.Minimum Then
            i = pan.VerticalScroll.Minimum
        End If
        pan.AutoScrollPosition = New Point(0, i)
    End Sub
#End Region

#Region "Declaracion de propiedades publicas"
    Public Property BackImage() As Image
        Get
            Return _backImage
        End Get
        Set(ByVal value As Image)
            _backImage = value
        End Set
    End Property

    Public Property ClassId() As Integer
        Get
            Return _classId
        End Get
        Set(ByVal value As Integer)
            _classId = value
        End Set
    End Property

    'Panel interior
    Public Property innerPanel As Panel
    'End PanelInterior
    Public Property IsExpand() As Boolean
        Get
            Return _isExpand
        End Get
        Set(ByVal value As Boolean)
            ' Acts only on a real change; collapsing resets Height to 20, while expanding leaves
            ' the height for the caller to set.
            If _isExpand <> value Then
                _isExpand = value
                ' OnExpandedEvent is the backing delegate Visual Basic generates for OnExpanded.
                If _isExpand AndAlso OnExpandedEvent IsNot Nothing Then
                    RaiseEvent OnExpanded(Me)
                End If
                If Not _isExpand Then
                    Me.Height = 20
                End If
            End If
        End Set
    End Property

    Public Property ListSubItem() As List(Of CustomSideBarSubItem)
        Get
            Return _listSubItem
        End Get
        Set(ByVal value As List(Of CustomSideBarSubItem))
            _listSubItem = value
        End Set
    End Property

    Private Property mouseIn() As Boolean
        Get
            Return _mouseIn
        End Get
        Set(ByVal value As Boolean)
            ' Only a change repaints the strip (4, 12, Width - 9, 7) and switches between hand and
            ' default cursor, so repeated mouse moves do no extra work.
            If _mouseIn <> value Then
                _mouseIn = value
                Dim r As Rectangle = New Rectangle(4, 12, Me.Width - 9, 7)
                Me.Invalidate(r)
                If _mouseIn Then
                    Me.Cursor = Cursors.Hand
                Else
                    Me.Cursor = Cursors.Default
                End If
            End If

        End Set
    End Property
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Public Property NextSelectSubItem() As CustomSideBarSubItem
        Get
            Return _nextSelectSubItem
        End Get
        Set(ByVal value As CustomSideBarSubItem)
            _nextSelectSubItem = value
        End Set
    End Property
    Public Property SubItemCount() As Integer
        Get
            Return _subItemCount
        End Get
        Set(ByVal value As Integer)
            _subItemCount = value
        End Set
    End Property
    ''' <summary>
    ''' The header paint reads this property, so the header shows this field's value rather than the
    ''' base control's text.
    ''' </summary>
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property
#End Region

End Class
