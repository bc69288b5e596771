Namespace Global.WELVALIX.Controls
    ''' <summary>
    ''' The caption label of ButtonControl.
    ''' </summary>
    Public Class WELVALIXLabel
        Inherits Label
    End Class
End Namespace
