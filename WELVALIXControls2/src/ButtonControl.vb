' Draws a button from supplied bitmaps, choosing one picture per paint from two inputs: which of
' two bitmap sets is active and what the mouse is doing. Mouse and enablement handlers only record
' a state code and call Refresh. The Paint handler reads that code and stretches the matching
' bitmap over the control through an off-screen buffer. ButtonState picks the set: "Normal" or
' Nothing uses the plain set, and any other value uses the ...Change set. A label carries the
' caption, is kept centred, and passes its mouse and click events on to the control.
Option Explicit On
Partial Public Class ButtonControl
    ''' <summary>
    ''' One picture per visual state. A member left as Nothing means that state draws no picture,
    ''' because Paint has no fallback to another member.
    ''' </summary>
    Private Structure BtnBmp
        Public Normal As Bitmap
        Public MouseDown As Bitmap
        Public MouseOn As Bitmap
        Public Disabled As Bitmap
    End Structure
    Private Structure BtnBmpChange
        Public Normal As Bitmap 'Костыль :)
        Public MouseDown As Bitmap 'Костыль :)
        Public MouseOn As Bitmap 'Костыль :)
        Public Disabled As Bitmap 'Костыль :)
    End Structure
    Private _SetCaption As String
    Private _SetLabHint As Boolean
    ''' <summary>
    ''' State code read by Paint for the plain set: 1 normal, 2 pressed, 4 hovered, 5 disabled.
    ''' While enabled, Paint only acts on 1, 2 and 4. When disabled, it picks the Disabled picture
    ''' without looking at this value.
    ''' </summary>
    Private MouseEn As Integer = 1
    ''' <summary>
    ''' Same codes as MouseEn, for the ...Change set. The mouse handlers set both codes to the same
    ''' value.
    ''' </summary>
    Private MouseEnChange As Integer = 1
    ''' <summary>
    ''' Bitmaps for ButtonState "Normal" or Nothing, filled through MouNormal, MouMouseDown,
    ''' MouMouseOn and MouDisabled.
    ''' </summary>
    Private RBtnBmp As BtnBmp
    ''' <summary>
    ''' Filled through the Mou...Change properties and used for any other ButtonState value.
    ''' </summary>
    Private RBtnBmpChange As BtnBmp 'Костыль :)

#Region " Управление кнопкой "
    ''' <summary>
    ''' Changes only the code of the set that ButtonState currently selects, and only when that set
    ''' has the picture for the new state, then repaints. Example: disabling with ButtonState
    ''' "Normal" and MouDisabled set gives MouseEn = 5; re-enabling with MouNormal set gives MouseEn
    ''' = 1.
    ''' </summary>
    Private Sub ButtonControl_EnabledChanged(sender As Object, e As System.EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            ' Same test Paint uses, inverted: anything but "Normal" or Nothing means the ...Change
            ' set is showing.
            If ButtonState <> "Normal" AndAlso ButtonState IsNot Nothing Then
                If RBtnBmpChange.Normal IsNot Nothing Then
                    MouseEnChange = 1
                    Me.Refresh()
                End If
            Else
                If RBtnBmp.Normal IsNot Nothing Then
                    MouseEn = 1
                    Me.Refresh()
                End If
            End If
        Else
            If ButtonState = "Normal" OrElse ButtonState Is Nothing Then
                If RBtnBmp.Disabled IsNot Nothing Then
                    MouseEn = 5
                    Me.Refresh()
                End If
            Else
                If RBtnBmpChange.Disabled IsNot Nothing Then
                    MouseEnChange = 5
                    Me.Refresh()
                End If
            End If
        End If
    End Sub

    Private Sub ButtonControl_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Each mouse handler sets both codes and calls Refresh, which repaints immediately instead of
    ''' waiting for a queued invalidation.
    ''' </summary>
    Private Sub ButtonControl_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        MouseEn = 2
        MouseEnChange = 2
        Me.Refresh()
    End Sub
    Private Sub ButtonControl_MouseEnter(sender As Object, e As System.EventArgs) Handles Me.MouseEnter
        MouseEn = 4
        MouseEnChange = 4
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' The constructor also routes the label's events here. Moving from the control onto the label
    ''' therefore raises this handler and then the label's MouseEnter, so the code ends at 4 and the
    ''' hover picture stays.
    ''' </summary>
    Private Sub ButtonControl_MouseLeave(sender As Object, e As System.EventArgs) Handles Me.MouseLeave
        MouseEn = 1
        MouseEnChange = 1
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Release returns to 1 rather than 4, so the hover picture comes back only on the next
    ''' MouseEnter, even if the pointer is still over the button.
    ''' </summary>
    Private Sub ButtonControl_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        MouseEn = 1
        MouseEnChange = 1
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Chooses one bitmap by Enabled, then by ButtonState, then by the state code. Nothing is drawn
    ''' when that bitmap is Nothing or the code has no matching case.
    ''' </summary>
    Private Sub ButtonControl_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics

        ' The picture is drawn into this off-screen bitmap first and then copied to the screen in
        ' one call. It is stretched to Width x Height, whatever its own size.
        Dim b As New Bitmap(ClientRectangle.Width, ClientRectangle.Height, Imaging.PixelFormat.Format32bppArgb)
        Dim bg As Graphics = Graphics.FromImage(b)

        ' Quality settings go on both the screen and the buffer graphics. Bicubic interpolation
        ' matters on bg, where each bitmap is scaled to the control's size.
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        g.CompositingMode = Drawing2D.CompositingMode.SourceOver
        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        g.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality

        bg.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        bg.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        bg.CompositingMode = Drawing2D.CompositingMode.SourceOver
        bg.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
        bg.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality


        If Me.Enabled Then
            If ButtonState = "Normal" OrElse ButtonState Is Nothing Then
                Select Case MouseEn
                    Case 1
                        If RBtnBmp.Normal IsNot Nothing Then
                            bg.DrawImage(RBtnBmp.Normal, New Rectangle(0, 0, Width, Height))
                            g.DrawImage(b, 0, 0)
                            g.ResetTransform()
                        End If
                    Case 2
                        If RBtnBmp.MouseDown IsNot Nothing Then
                            bg.DrawImage(RBtnBmp.MouseDown, New Rectangle(0, 0, Width, Height))
                            g.DrawImage(b, 0, 0)
                        End If
                    Case 4
                        If RBtnBmp.MouseOn IsNot Nothing Then
                            bg.DrawImage(RBtnBmp.MouseOn, New Rectangle(0, 0, Width, Height))
                            g.DrawImage(b, 0, 0)
                        End If
                End Select
            Else
                ' Same state codes, read from MouseEnChange and drawn from the ...Change set.
                Select Case MouseEnChange
                    Case 1
                        If RBtnBmpChange.Normal IsNot Nothing Then
                            bg.DrawImage(RBtnBmpChange.Normal, New Rectangle(0, 0, Width, Height))
                            g.DrawImage(b, 0, 0)
                        End If
                    Case 2
                        If RBtnBmpChange.MouseDown IsNot Nothing Then
                            bg.DrawImage(RBtnBmpChange.MouseDown, New Rectangle(0, 0, Width, Height))
                            g.DrawImage(b, 0, 0)
                        End If
                    Case 4
                        If RBtnBmpChange.MouseOn IsNot Nothing Then
                            bg.DrawImage(RBtnBmpChange.MouseOn, New Rectangle(0, 0, Width, Height))
                            g.DrawImage(b, 0, 0)
                        End If
                End Select
            End If
        Else
            ' While disabled, the state code is ignored and ButtonState alone decides which
            ' Disabled bitmap is drawn.
            If ButtonState = "Normal" OrElse ButtonState Is Nothing Then
                If RBtnBmp.Disabled IsNot Nothing Then
                    bg.DrawImage(RBtnBmp.Disabled, New Rectangle(0, 0, Width, Height))
                    g.DrawImage(b, 0, 0)
                End If
            Else
                If RBtnBmpChange.Disabled IsNot Nothing Then
                    bg.DrawImage(RBtnBmpChange.Disabled, New Rectangle(0, 0, Width, Height))
                    g.DrawImage(b, 0, 0)
                End If
            End If
        End If
        ' The buffer and its Graphics are created on each paint, so both are disposed here to
        ' release their GDI+ resources.
        bg.Dispose()
        b.Dispose()
    End Sub
#End Region

#Region " Управление текстом на кнопке "
    ''' <summary>
    ''' Integer centering. For example, a 127x52 control with a 12-pixel-high, 0-wide label gives
    ''' Top = (52 - 12) \ 2 = 20 and Left = 127 \ 2 = 63. It is recomputed here, in the
    ''' constructor and when Caption changes.
    ''' </summary>
    Private Sub ButtonControl_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        buttonText.Top = (Me.Height - buttonText.Height) \ 2
        buttonText.Left = (Me.Width - buttonText.Width) \ 2
    End Sub
    ''' <summary>
    ''' Centres the label before any Caption is set and starts in the plain set. It also hooks the
    ''' label's mouse events to the control's handlers, because the label covers part of the control
    ''' and would otherwise receive those events itself.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        buttonText.Top = (Me.Height - buttonText.Height) \ 2
        buttonText.Left = (Me.Width - buttonText.Width) \ 2
        ButtonState = "Normal"
        AddHandler buttonText.MouseEnter, AddressOf ButtonControl_MouseEnter
        AddHandler buttonText.MouseLeave, AddressOf ButtonControl_MouseLeave
        AddHandler buttonText.MouseDown, AddressOf ButtonControl_MouseDown
        AddHandler buttonText.MouseUp, AddressOf ButtonControl_MouseUp
    End Sub


    ''' <summary>
    ''' Clicks on the label are raised again as the control's own Click, so subscribers see a click
    ''' wherever on the button it lands.
    ''' </summary>
    Private Sub buttonText_Click(sender As Object, e As System.EventArgs) Handles buttonText.Click
        Me.OnClick(e)
    End Sub
#End Region

    ''' <summary>
    ''' Selects the bitmap set. Setting it does not repaint, so a change shows at the next Paint.
    ''' </summary>
    Property ButtonState As String

    ''' <summary>
    ''' Stores the text, puts it on the label and recentres the label, whose size may change with
    ''' its text.
    ''' </summary>
    Property Caption As String
        Set(value As String)
            _SetCaption = value
            buttonText.Text = _SetCaption
            ButtonControl_Resize(Me, EventArgs.Empty)
        End Set
        Get
            Return _SetCaption
        End Get
    End Property
    ''' <summary>
    ''' True hides the caption label; false shows it.
    ''' </summary>
    Property LabHint As Boolean
        Set(value As Boolean)
            _SetLabHint = value
            buttonText.Visible = _SetLabHint = False
        End Set
        Get
            Return _SetLabHint
        End Get
    End Property

    ''' <summary>
    ''' Setting the normal picture resets this set's code to 1 and repaints, so the picture appears
    ''' at once. The other three setters only store the bitmap, which is drawn at the next repaint
    ''' that needs it.
    ''' </summary>
    Property MouNormalChange As Bitmap
        Set(value As Bitmap)
            RBtnBmpChange.Normal = value
            MouseEnChange = 1
            Me.Refresh()
        End Set
        Get
            Return RBtnBmpChange.Normal
        End Get
    End Property
    Property MouMouseDownChange As Bitmap
        Set(value As Bitmap)
            RBtnBmpChange.MouseDown = value
        End Set
        Get
            Return RBtnBmpChange.MouseDown
        End Get
    End Property
    Property MouMouseOnChange As Bitmap
        Set(value As Bitmap)
            RBtnBmpChange.MouseOn = value
        End Set
        Get
            Return RBtnBmpChange.MouseOn
        End Get
    End Property
    Property MouDisabledChange As Bitmap
        Set(value As Bitmap)
            RBtnBmpChange.Disabled = value
        End Set
        Get
            Return RBtnBmpChange.Disabled
        End Get
    End Property

    ''' <summary>
    ''' Works like MouNormalChange but for the plain set. It resets MouseEn to 1 even while the
    ''' control is disabled, in which case Paint still shows the Disabled picture.
    ''' </summary>
    Property MouNormal As Bitmap
        Set(value As Bitmap)
            RBtnBmp.Normal = value
            MouseEn = 1
            Me.Refresh()
        End Set
        Get
            Return RBtnBmp.Normal
        End Get
    End Property
    Property MouMouseDown As Bitmap
        Set(value As Bitmap)
            RBtnBmp.MouseDown = value
        End Set
        Get
            Return RBtnBmp.MouseDown
        End Get
    End Property
    Property MouMouseOn As Bitmap
        Set(value As Bitmap)
            RBtnBmp.MouseOn = value
        End Set
        Get
            Return RBtnBmp.MouseOn
        End Get
    End Property
    Property MouDisabled As Bitmap
        Set(value As Bitmap)
            RBtnBmp.Disabled = value
        End Set
        Get
            Return RBtnBmp.Disabled
        End Get
    End Property

End Class
