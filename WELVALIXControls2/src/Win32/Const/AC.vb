Namespace Win32.Const
    Friend NotInheritable Class AC
        ''' <summary>
        ''' Byte to match the BLENDFUNCTION fields: this value goes in BlendOp, while AC_SRC_ALPHA
        ''' goes in AlphaFormat.
        ''' </summary>
        Public Const AC_SRC_OVER As Byte = &H0
        ' Use the following constant for the blend operation: 
        'the source bitmap over the destination bitmap. At this time, the only source 
        'used is the constant alpha (fade in or out). 
        Public Const AC_SRC_ALPHA As Byte = &H1
        ' Use the following constant for the blend operation: 
        'the source bitmap with its alpha channel over the destination bitmap. 

        Private Sub New()

        End Sub

    End Class
End Namespace
