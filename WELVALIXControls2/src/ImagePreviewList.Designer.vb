<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImagePreviewList
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Pan_ImageBorder = New WELVALIX.Controls.DoubleBufferedPanel()
        Me.Btn_Delete = New WELVALIX.Controls.ImageButton()
        Me.Pan_ShowPic = New WELVALIX.Controls.DoubleBufferedPanel()
        Me.Pic_Roll = New System.Windows.Forms.PictureBox()
        Me.Timer_ImageMove = New System.Windows.Forms.Timer(Me.components)
        Me.Btn_Left = New WELVALIX.Controls.ImageButton()
        Me.Btn_Right = New WELVALIX.Controls.ImageButton()
        Me.Pan_ImageBorder.SuspendLayout()
        CType(Me.Pic_Roll, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Pan_ImageBorder
        '
        Me.Pan_ImageBorder.BackColor = System.Drawing.Color.Transparent
        Me.Pan_ImageBorder.Controls.Add(Me.Btn_Delete)
        Me.Pan_ImageBorder.Controls.Add(Me.Pan_ShowPic)
        Me.Pan_ImageBorder.Location = New System.Drawing.Point(67, 13)
        Me.Pan_ImageBorder.Name = "Pan_ImageBorder"
        Me.Pan_ImageBorder.Size = New System.Drawing.Size(347, 86)
        Me.Pan_ImageBorder.TabIndex = 139
        '
        'Btn_Delete
        '
        Me.Btn_Delete.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Delete.ButtonBackground = Nothing
        Me.Btn_Delete.ButtonBackgroundB = Nothing
        Me.Btn_Delete.ButtonIcon = Nothing
        Me.Btn_Delete.Caption = "DeleteBtn"
        Me.Btn_Delete.LabHint = True
        Me.Btn_Delete.Location = New System.Drawing.Point(248, 3)
        Me.Btn_Delete.MouDisabled = Nothing
        Me.Btn_Delete.MouDisabledB = Nothing
        Me.Btn_Delete.MouMouseDown = Nothing
        Me.Btn_Delete.MouMouseDownB = Nothing
        Me.Btn_Delete.MouMouseOn = Nothing
        Me.Btn_Delete.MouMouseOnB = Nothing
        Me.Btn_Delete.MouNormal = Nothing
        Me.Btn_Delete.MouNormalB = Nothing
        Me.Btn_Delete.Name = "Btn_Delete"
        Me.Btn_Delete.Selected = False
        Me.Btn_Delete.SelectedImage = Nothing
        Me.Btn_Delete.SetTip = ""
        Me.Btn_Delete.ShowCaption = True
        Me.Btn_Delete.ShowIcon = False
        Me.Btn_Delete.Size = New System.Drawing.Size(65, 24)
        Me.Btn_Delete.TabIndex = 134
        Me.Btn_Delete.TextMove = True
        Me.Btn_Delete.Visible = False
        '
        'Pan_ShowPic
        '
        Me.Pan_ShowPic.BackColor = System.Drawing.Color.Transparent
        Me.Pan_ShowPic.Location = New System.Drawing.Point(47, 12)
        Me.Pan_ShowPic.Name = "Pan_ShowPic"
        Me.Pan_ShowPic.Size = New System.Drawing.Size(82, 62)
        Me.Pan_ShowPic.TabIndex = 136
        '
        'Pic_Roll
        '
        Me.Pic_Roll.BackColor = System.Drawing.Color.Transparent
        Me.Pic_Roll.Location = New System.Drawing.Point(45, 118)
        Me.Pic_Roll.Name = "Pic_Roll"
        Me.Pic_Roll.Size = New System.Drawing.Size(101, 13)
        Me.Pic_Roll.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Pic_Roll.TabIndex = 138
        Me.Pic_Roll.TabStop = False
        Me.Pic_Roll.Visible = False
        '
        'Timer_ImageMove
        '
        Me.Timer_ImageMove.Interval = 50
        '
        'Btn_Left
        '
        Me.Btn_Left.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Left.ButtonBackground = Nothing
        Me.Btn_Left.ButtonBackgroundB = Nothing
        Me.Btn_Left.ButtonIcon = Nothing
        Me.Btn_Left.Caption = "LeftBtn"
        Me.Btn_Left.LabHint = True
        Me.Btn_Left.Location = New System.Drawing.Point(3, 15)
        Me.Btn_Left.MouDisabled = Nothing
        Me.Btn_Left.MouDisabledB = Nothing
        Me.Btn_Left.MouMouseDown = Nothing
        Me.Btn_Left.MouMouseDownB = Nothing
        Me.Btn_Left.MouMouseOn = Nothing
        Me.Btn_Left.MouMouseOnB = Nothing
        Me.Btn_Left.MouNormal = Nothing
        Me.Btn_Left.MouNormalB = Nothing
        Me.Btn_Left.Name = "Btn_Left"
        Me.Btn_Left.Selected = False
        Me.Btn_Left.SelectedImage = Nothing
        Me.Btn_Left.SetTip = ""
        Me.Btn_Left.ShowCaption = False
        Me.Btn_Left.ShowIcon = False
        Me.Btn_Left.Size = New System.Drawing.Size(49, 97)
        Me.Btn_Left.TabIndex = 140
        Me.Btn_Left.TextMove = True
        '
        'Btn_Right
        '
        Me.Btn_Right.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Right.ButtonBackground = Nothing
        Me.Btn_Right.ButtonBackgroundB = Nothing
        Me.Btn_Right.ButtonIcon = Nothing
        Me.Btn_Right.Caption = "RightBtn"
        Me.Btn_Right.LabHint = True
        Me.Btn_Right.Location = New System.Drawing.Point(497, 3)
        Me.Btn_Right.MouDisabled = Nothing
        Me.Btn_Right.MouDisabledB = Nothing
        Me.Btn_Right.MouMouseDown = Nothing
        Me.Btn_Right.MouMouseDownB = Nothing
        Me.Btn_Right.MouMouseOn = Nothing
        Me.Btn_Right.MouMouseOnB = Nothing
        Me.Btn_Right.MouNormal = Nothing
        Me.Btn_Right.MouNormalB = Nothing
        Me.Btn_Right.Name = "Btn_Right"
        Me.Btn_Right.Selected = False
        Me.Btn_Right.SelectedImage = Nothing
        Me.Btn_Right.SetTip = ""
        Me.Btn_Right.ShowCaption = False
        Me.Btn_Right.ShowIcon = False
        Me.Btn_Right.Size = New System.Drawing.Size(58, 97)
        Me.Btn_Right.TabIndex = 141
        Me.Btn_Right.TextMove = True
        '
        'ImagePreviewList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Btn_Right)
        Me.Controls.Add(Me.Btn_Left)
        Me.Controls.Add(Me.Pan_ImageBorder)
        Me.Controls.Add(Me.Pic_Roll)
        Me.Name = "ImagePreviewList"
        Me.Size = New System.Drawing.Size(558, 156)
        Me.Pan_ImageBorder.ResumeLayout(False)
        CType(Me.Pic_Roll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents Pan_ImageBorder As WELVALIX.Controls.DoubleBufferedPanel
    Public WithEvents Btn_Delete As WELVALIX.Controls.ImageButton
    Public WithEvents Pan_ShowPic As WELVALIX.Controls.DoubleBufferedPanel
    Public WithEvents Pic_Roll As System.Windows.Forms.PictureBox
    Private WithEvents Timer_ImageMove As System.Windows.Forms.Timer
    Public WithEvents Btn_Left As WELVALIX.Controls.ImageButton
    Public WithEvents Btn_Right As WELVALIX.Controls.ImageButton

End Class
