' Lays out CustomSideBarItem bars as a vertical accordion inside Pan_SideBarItem. One bar is
' expanded to fill the remaining height, and the others are stacked as 20-pixel headers. Bars
' added through AddSideBarItem or SideBarItems.Add raise BarAdded, which puts them into the panel.
' The panel's ControlAdded event then re-expands the first bar and subscribes to the new bar's
' OnExpanded. bar_OnExpanded does the layout and also runs whenever the panel is resized.
Partial Public Class CustomSideBar

#Region "declare variables/properties"
    Private _listItem As List(Of CustomSideBarItem)
    Public Delegate Sub _SideBarInit()
    Public Event SideBarInit As _SideBarInit

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or _
                 ControlStyles.AllPaintingInWmPaint, True)
        Me.UpdateStyles()
        Me.DoubleBuffered = True

        Pan_SideBarItem.AutoScroll = False
        Pan_SideBarItem.BackColor = Color.White
        SideBarItems = New CustomSideBarItems
        ' Each bar is inset by one pixel on both sides. Adding it to the panel triggers
        ' PanelSideBarItem_ControlAdded, which does the layout.
        AddHandler SideBarItems.BarAdded, Sub(bar As CustomSideBarItem)
                                              bar.Left = 1
                                              bar.Width = Pan_SideBarItem.Width - 2
                                              Pan_SideBarItem.Controls.Add(bar)
                                          End Sub

        AddHandler Pan_SideBarItem.ControlAdded, AddressOf PanelSideBarItem_ControlAdded
        AddHandler Pan_SideBarItem.SizeChanged, AddressOf PanelSideBarItem_SizeChanged
    End Sub

    Public Property ListItem() As List(Of CustomSideBarItem)
        Get
            Return _listItem
        End Get
        Set(ByVal value As List(Of CustomSideBarItem))
            _listItem = value
        End Set
    End Property

    Public Property SideBarItems As CustomSideBarItems

    Public Class CustomSideBarItems
        Inherits Collections.Generic.List(Of CustomSideBarItem)

        ''' <summary>
        ''' Shadows List.Add so that each addition raises BarAdded. Calls made through a List(Of
        ''' CustomSideBarItem) reference, and calls to AddRange or Insert, skip this method, so the
        ''' bar never reaches the panel.
        ''' </summary>
        Public Overloads Sub Add(ByVal Bar As CustomSideBarItem)
            MyBase.Add(Bar)
            RaiseEvent BarAdded(Bar)
        End Sub

        Public Delegate Sub BarAddedHandler(ByVal bar As CustomSideBarItem)
        Public Event BarAdded As BarAddedHandler
    End Class

#End Region

    Private Sub CustomSideBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Lets the host fill in the bars when the control loads.
        RaiseEvent SideBarInit()
    End Sub

    Public Sub AddSideBarItem(ByVal ParamArray Bars() As CustomSideBarItem)
        If Bars IsNot Nothing Then
            For i As Integer = 0 To Bars.Length - 1
                SideBarItems.Add(Bars(i))
            Next
        End If
    End Sub

    Private Sub PanelSideBarItem_SizeChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim item = SideBarItems.Find(Function(b) b.IsExpand)
        If item IsNot Nothing Then bar_OnExpanded(item)
    End Sub

    Private Sub PanelSideBarItem_ControlAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs)
        ' Each added control makes the first bar the expanded one again and focuses its inner
        ' panel. e.Control is assumed to be a CustomSideBarItem.
        SideBarItems.Item(0).IsExpand = True
        SideBarItems.Item(0).innerPanel.Select()
        Dim item = TryCast(e.Control, CustomSideBarItem)
        AddHandler item.OnExpanded, AddressOf bar_OnExpanded
        bar_OnExpanded(SideBarItems.Item(0))
    End Sub

    Private Sub bar_OnExpanded(ByVal sender As CustomSideBarItem)
        ' The expanded bar takes the panel height minus 20 pixels for each other bar and 2 spare
        ' pixels. For example, a panel height of 300 with four bars and the second one expanded
        ' gives a height of 238 and tops of 0, 20, 258 and 278. Collapsed bars are spaced as if
        ' they were 20 pixels tall, but their Height is not set here.
        sender.Height = Pan_SideBarItem.Height - (Pan_SideBarItem.Controls.Count - 1) * 20 - 2
        Dim i As Integer = 0
        For j As Integer = 0 To Pan_SideBarItem.Controls.Count - 1 Step 1
            Dim Bar As CustomSideBarItem = TryCast(Pan_SideBarItem.Controls.Item(j), CustomSideBarItem)
            Bar.Top = i
            If Bar.Equals(sender) = False Then
                Bar.IsExpand = False
                i += 20
            Else
                i += sender.Height
            End If
            Bar.Invalidate()
        Next
    End Sub
End Class
