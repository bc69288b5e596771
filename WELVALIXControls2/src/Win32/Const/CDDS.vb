' Draw-stage codes that Win32 custom-draw notifications report, held as constants in a class that
' cannot be instantiated.
Namespace Win32.Const
    Friend NotInheritable Class CDDS
        ''' <summary>
        ''' Item stages are this flag added to a global stage, e.g. 65536 + 1 = 65537 for item
        ''' prepaint.
        ''' </summary>
        Public Const CDDS_ITEM As Integer = 65536
        Public Const CDDS_ITEMPOSTERASE As Integer = 65540
        Public Const CDDS_ITEMPOSTPAINT As Integer = 65538
        Public Const CDDS_ITEMPREERASE As Integer = 65539
        Public Const CDDS_ITEMPREPAINT As Integer = 65537
        Public Const CDDS_POSTERASE As Integer = 4
        Public Const CDDS_POSTPAINT As Integer = 2
        Public Const CDDS_PREERASE As Integer = 3
        Public Const CDDS_PREPAINT As Integer = 1

        Private Sub New()

        End Sub

    End Class
End Namespace
