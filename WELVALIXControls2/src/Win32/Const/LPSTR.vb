' Marker passed in place of a text pointer so the control asks its owner for the text through a
' notification.
Namespace Win32.Const
    Friend Class LPSTR
        Public Shared ReadOnly LPSTR_TEXTCALLBACK As IntPtr = New IntPtr(-1)
    End Class
End Namespace
