' Special insert-after handles for SetWindowPos that place a window in the z-order.
Namespace Win32.Const
    Friend Class HWND
        Public Shared ReadOnly HWND_BOTTOM As IntPtr = New IntPtr(1)
        Public Shared ReadOnly HWND_NOTOPMOST As IntPtr = New IntPtr(-2)
        ''' <summary>
        ''' Left unassigned, so it holds IntPtr.Zero.
        ''' </summary>
        Public Shared ReadOnly HWND_TOP As IntPtr
        Public Shared ReadOnly HWND_TOPMOST As IntPtr = New IntPtr(-1)
    End Class
End Namespace
