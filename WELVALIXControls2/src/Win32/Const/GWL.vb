' Negative offsets passed to GetWindowLong or SetWindowLong to read or replace a window's style,
' extended style or window procedure.
Namespace Win32.Const
    Friend NotInheritable Class GWL
        Public Const GWL_EXSTYLE As Integer = -20
        Public Const GWL_STYLE As Integer = -16
        Public Const GWL_WNDPROC As Integer = -4

        Private Sub New()

        End Sub

    End Class
End Namespace
