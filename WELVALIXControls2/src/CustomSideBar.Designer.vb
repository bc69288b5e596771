Partial Public Class CustomSideBar
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (Not components Is Nothing) Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.Pan_SideBarItem = New System.Windows.Forms.Panel()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        ' 
        ' Pan_SideBarItem
        ' 
        Me.Pan_SideBarItem.BackColor = System.Drawing.Color.Transparent
        Me.Pan_SideBarItem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Pan_SideBarItem.Location = New System.Drawing.Point(0, 28)
        Me.Pan_SideBarItem.Name = "Pan_SideBarItem"
        Me.Pan_SideBarItem.Size = New System.Drawing.Size(202, 381)
        Me.Pan_SideBarItem.TabIndex = 1
        ' 
        ' pictureBox1
        ' 
        Me.pictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(202, 28)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pictureBox1.TabIndex = 2
        Me.pictureBox1.TabStop = False
        ' 
        ' CustomSideBar
        ' 
        Me.Controls.Add(Me.Pan_SideBarItem)
        Me.Controls.Add(Me.pictureBox1)
        Me.Name = "CustomSideBar"
        Me.Size = New System.Drawing.Size(202, 409)
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private Pan_SideBarItem As System.Windows.Forms.Panel
    Private pictureBox1 As System.Windows.Forms.PictureBox
End Class
