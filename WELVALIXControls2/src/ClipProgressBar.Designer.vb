Partial Public Class ClipProgressBar
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.timer_Scoll = New System.Windows.Forms.Timer(Me.components)
        Me.panelP_LeftRight = New System.Windows.Forms.Panel
        Me.RightButtomP_IB = New WELVALIX.Controls.WELVALIXImageButton
        Me.LeftButtomP_IB = New WELVALIX.Controls.WELVALIXImageButton
        Me.panelP_LeftRight.SuspendLayout()
        CType(Me.RightButtomP_IB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LeftButtomP_IB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'timer_Scoll
        '
        Me.timer_Scoll.Interval = 1000
        '
        'panelP_LeftRight
        '
        Me.panelP_LeftRight.BackColor = System.Drawing.Color.Transparent
        Me.panelP_LeftRight.Controls.Add(Me.RightButtomP_IB)
        Me.panelP_LeftRight.Controls.Add(Me.LeftButtomP_IB)
        Me.panelP_LeftRight.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panelP_LeftRight.Location = New System.Drawing.Point(0, 62)
        Me.panelP_LeftRight.Name = "panelP_LeftRight"
        Me.panelP_LeftRight.Size = New System.Drawing.Size(484, 10)
        Me.panelP_LeftRight.TabIndex = 47
        '
        'RightButtomP_IB
        '
        Me.RightButtomP_IB.DialogResult = System.Windows.Forms.DialogResult.None
        Me.RightButtomP_IB.DisabledImage = My.Resources.Resources.right4
        Me.RightButtomP_IB.DownImage = My.Resources.Resources.right3
        Me.RightButtomP_IB.HoverImage = My.Resources.Resources.right2
        Me.RightButtomP_IB.Location = New System.Drawing.Point(473, 0)
        Me.RightButtomP_IB.Name = "RightButtomP_IB"
        Me.RightButtomP_IB.NormalImage = My.Resources.Resources.right1
        Me.RightButtomP_IB.Size = New System.Drawing.Size(10, 10)
        Me.RightButtomP_IB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.RightButtomP_IB.TabIndex = 13
        Me.RightButtomP_IB.TabStop = False
        Me.RightButtomP_IB.UpImage = My.Resources.Resources.right1
        '
        'LeftButtomP_IB
        '
        Me.LeftButtomP_IB.BackColor = System.Drawing.Color.Transparent
        Me.LeftButtomP_IB.DialogResult = System.Windows.Forms.DialogResult.None
        Me.LeftButtomP_IB.DisabledImage = My.Resources.Resources.left4
        Me.LeftButtomP_IB.DownImage = My.Resources.Resources.left3
        Me.LeftButtomP_IB.HoverImage = My.Resources.Resources.left2
        Me.LeftButtomP_IB.Location = New System.Drawing.Point(3, 1)
        Me.LeftButtomP_IB.Name = "LeftButtomP_IB"
        Me.LeftButtomP_IB.NormalImage = My.Resources.Resources.left1
        Me.LeftButtomP_IB.Size = New System.Drawing.Size(10, 10)
        Me.LeftButtomP_IB.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.LeftButtomP_IB.TabIndex = 12
        Me.LeftButtomP_IB.TabStop = False
        Me.LeftButtomP_IB.UpImage = My.Resources.Resources.left1
        '
        'ClipProgressBar
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panelP_LeftRight)
        Me.Name = "ClipProgressBar"
        Me.Size = New System.Drawing.Size(484, 72)
        Me.panelP_LeftRight.ResumeLayout(False)
        Me.panelP_LeftRight.PerformLayout()
        CType(Me.RightButtomP_IB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LeftButtomP_IB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents timer_Scoll As System.Windows.Forms.Timer
    Private panelP_LeftRight As System.Windows.Forms.Panel
    Private WithEvents RightButtomP_IB As WELVALIX.Controls.WELVALIXImageButton
    Private WithEvents LeftButtomP_IB As WELVALIX.Controls.WELVALIXImageButton

End Class
