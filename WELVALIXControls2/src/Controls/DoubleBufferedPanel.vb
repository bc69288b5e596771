Namespace Global.WELVALIX.Controls
    ''' <summary>
    ''' A Panel that paints through an off-screen buffer, so moving pictures on it do not flicker.
    ''' </summary>
    Public Class DoubleBufferedPanel
        Inherits Panel

        Public Sub New()
            Me.DoubleBuffered = True
        End Sub
    End Class
End Namespace
