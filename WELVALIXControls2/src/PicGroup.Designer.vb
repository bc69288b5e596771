Partial Class PicGroup
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'PicGroup
        '
        Me.Name = "PicGroup"
        Me.ResumeLayout(False)

    End Sub

End Class
