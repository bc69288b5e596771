' Return values a custom-draw handler gives back to the control to keep default drawing, skip it,
' or ask for further per-item and post-stage notifications.
Namespace Win32.Const
    Friend NotInheritable Class CDRF
        Public Const CDRF_DODEFAULT As Integer = 0
        Public Const CDRF_NEWFONT As Integer = 2
        ''' <summary>
        ''' The notify flags are separate bits and combine with Or, e.g. &amp;H20 Or &amp;H10 =
        ''' &amp;H30.
        ''' </summary>
        Public Const CDRF_NOTIFYITEMDRAW As Integer = &H20
        Public Const CDRF_NOTIFYITEMERASE As Integer = &H80
        Public Const CDRF_NOTIFYPOSTERASE As Integer = &H40
        Public Const CDRF_NOTIFYPOSTPAINT As Integer = &H10
        Public Const CDRF_SKIPDEFAULT As Integer = 4

        Private Sub New()

        End Sub

    End Class
End Namespace
