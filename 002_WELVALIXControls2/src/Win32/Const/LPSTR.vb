Namespace Win32.Const
    Friend Class LPSTR
        ''' <summary>
        ''' Shared ReadOnly because an IntPtr value cannot be a Visual Basic Const.
        ''' </summary>
        Public Shared ReadOnly LPSTR_TEXTCALLBACK As IntPtr
    End Class
End Namespace
