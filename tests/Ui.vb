Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Shows controls on a real form and raises their events the way the window system does for a
''' user's pointer.
''' </summary>
Public Module Ui
    Public Function Show(ByVal ParamArray controls() As Control) As Form
        ' Every control gets a fresh 700x500 form. The form is returned so callers can rename it
        ' and close it.
        Dim frm As New Form With {.Name = "TestForm", .Size = New Size(700, 500)}
        frm.Controls.AddRange(controls)
        frm.Show()
        ' One pass of the message loop lets handles and layout settle before the test acts.
        Application.DoEvents()
        Return frm
    End Function

    Public Sub Raise(ByVal target As Object, ByVal method As String, ByVal e As EventArgs)
        ' The On method is looked up by name and by e's type, including protected ones. If none
        ' matches, GetMethod returns Nothing and Invoke throws a NullReferenceException.
        target.GetType.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public, Nothing, {e.GetType}, Nothing).Invoke(target, {e})
    End Sub

    Public Function Mouse(ByVal x As Integer, ByVal y As Integer) As MouseEventArgs
        ' The arguments are the left button, one click and no wheel movement.
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    Public Sub Press(ByVal control As Control, ByVal x As Integer, ByVal y As Integer)
        Raise(control, "OnMouseDown", Mouse(x, y))
    End Sub

    Public Sub Move(ByVal control As Control, ByVal x As Integer, ByVal y As Integer)
        Raise(control, "OnMouseMove", Mouse(x, y))
    End Sub

    ''' <summary>
    ''' A release as the window system reports it: Click and MouseClick, then MouseUp.
    ''' </summary>
    Public Sub Release(ByVal control As Control, ByVal x As Integer, ByVal y As Integer)
        Raise(control, "OnClick", Mouse(x, y))
        Raise(control, "OnMouseClick", Mouse(x, y))
        Raise(control, "OnMouseUp", Mouse(x, y))
    End Sub

    Public Sub ClickAt(ByVal control As Control, ByVal x As Integer, ByVal y As Integer)
        Press(control, x, y)
        Release(control, x, y)
    End Sub

    Public Function Painted(ByVal control As Control) As Bitmap
        ' Draws the control's current look into a bitmap of its own size.
        Dim bmp As New Bitmap(control.Width, control.Height)
        control.DrawToBitmap(bmp, New Rectangle(0, 0, control.Width, control.Height))
        Return bmp
    End Function

    ''' <summary>
    ''' Returns a bitmap of one colour, 20x20 unless a size is given.
    ''' </summary>
    Public Function Solid(ByVal color As Color, Optional ByVal width As Integer = 20, Optional ByVal height As Integer = 20) As Bitmap
        Dim bmp As New Bitmap(width, height)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(color)
        End Using
        Return bmp
    End Function
End Module
