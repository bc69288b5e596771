Partial Public Class ButtonControl
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer


    Private Sub InitializeComponent()
        Me.buttonText = New WELVALIX.Controls.WELVALIXLabel()
        Me.SuspendLayout()
        '
        'buttonText
        '
        Me.buttonText.AutoSize = True
        Me.buttonText.Location = New System.Drawing.Point(31, 14)
        Me.buttonText.Name = "buttonText"
        Me.buttonText.Size = New System.Drawing.Size(0, 12)
        Me.buttonText.TabIndex = 0
        '
        'ButtonControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.buttonText)
        Me.Name = "ButtonControl"
        Me.Size = New System.Drawing.Size(127, 52)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents buttonText As WELVALIX.Controls.WELVALIXLabel

End Class
