Namespace Global.WELVALIX.Controls
    ''' <summary>
    ''' A picture button: NormalImage at rest, HoverImage under the pointer, DownImage while pressed,
    ''' UpImage after release and DisabledImage while disabled. A state with no picture shows
    ''' NormalImage. Text is drawn centred over the picture.
    ''' </summary>
    Public Class WELVALIXImageButton
        Inherits PictureBox
        Implements IButtonControl

        ''' <summary>
        ''' The fallback for every state. Setting it calls ShowImage(Nothing), which shows it at
        ''' once, or DisabledImage while disabled.
        ''' </summary>
        Private _normalImage As Image

        Public Property NormalImage() As Image
            Get
                Return _normalImage
            End Get
            Set(ByVal value As Image)
                _normalImage = value
                ShowImage(Nothing)
            End Set
        End Property

        ''' <summary>
        ''' These only store a picture. Each takes effect on the next mouse or enabled change that
        ''' selects it, not when it is set.
        ''' </summary>
        Public Property HoverImage() As Image
        Public Property DownImage() As Image
        Public Property UpImage() As Image
        Public Property DisabledImage() As Image

        ''' <summary>
        ''' When not None, a click copies this to the containing form.
        ''' </summary>
        Public Property DialogResult() As DialogResult Implements IButtonControl.DialogResult

        ''' <summary>
        ''' The value is ignored, so the button looks the same when it is the form's default.
        ''' </summary>
        Public Sub NotifyDefault(ByVal value As Boolean) Implements IButtonControl.NotifyDefault
        End Sub

        ''' <summary>
        ''' Goes through OnClick, so DialogResult is applied just as for a mouse click.
        ''' </summary>
        Public Sub PerformClick() Implements IButtonControl.PerformClick
            Me.OnClick(EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' While disabled only DisabledImage shows; any state without a picture falls back to
        ''' NormalImage.
        ''' </summary>
        Private Sub ShowImage(ByVal stateImage As Image)
            If Not Me.Enabled Then stateImage = DisabledImage
            Me.Image = If(stateImage, _normalImage)
        End Sub

        ''' <summary>
        ''' The form's DialogResult is set before Click is raised, so handlers already see it. On a
        ''' modal form, setting it closes the form.
        ''' </summary>
        Protected Overrides Sub OnClick(ByVal e As EventArgs)
            Dim frm As Form = Me.FindForm()
            If frm IsNot Nothing AndAlso Me.DialogResult <> Windows.Forms.DialogResult.None Then
                frm.DialogResult = Me.DialogResult
            End If
            MyBase.OnClick(e)
        End Sub

        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            ShowImage(HoverImage)
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            ShowImage(Nothing)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            ShowImage(DownImage)
        End Sub

        ''' <summary>
        ''' UpImage stays until the pointer leaves, and NormalImage is used if UpImage is Nothing.
        ''' </summary>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            ShowImage(UpImage)
        End Sub

        ''' <summary>
        ''' Disabling shows DisabledImage. Enabling shows NormalImage, even if the pointer is over
        ''' the button.
        ''' </summary>
        Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
            MyBase.OnEnabledChanged(e)
            ShowImage(Nothing)
        End Sub

        ''' <summary>
        ''' The text is drawn in OnPaint, so a repaint is needed for a change to show.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Me.Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
            MyBase.OnPaint(pe)
            ' Drawn after the base, so the text lies over the image.
            TextRenderer.DrawText(pe.Graphics, Me.Text, Me.Font, Me.ClientRectangle, Me.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
        End Sub
    End Class
End Namespace
