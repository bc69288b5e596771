' Bit flags for a tooltip tool's flag field, combined with Or to set how the tool is identified,
' positioned and drawn.
Namespace Win32.Const
    Friend Class TTF
        Public Const TTF_ABSOLUTE As Integer = &H80
        Public Const TTF_CENTERTIP As Integer = &H2
        Public Const TTF_DI_SETITEM As Integer = &H8000
        ''' <summary>
        ''' With this bit set, the tool's id holds a window handle rather than a number chosen by
        ''' the application.
        ''' </summary>
        Public Const TTF_IDISHWND As Integer = &H1
        Public Const TTF_PARSELINKS As Integer = &H1000
        Public Const TTF_RTLREADING As Integer = &H4
        Public Const TTF_SUBCLASS As Integer = &H10
        Public Const TTF_TRACK As Integer = &H20
        Public Const TTF_TRANSPARENT As Integer = &H100
    End Class
End Namespace
