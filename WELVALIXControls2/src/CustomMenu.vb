''' <summary>
''' A panel of CustomMenuItems. A click on an item, or a press on its audio-track button, makes it
''' the selected one (Panelstate 2).
''' </summary>
Public Class CustomMenu
    Inherits Panel

    Public Sub Ca_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim item = TryCast(sender, CustomMenuItem)
        If item IsNot Nothing Then item.Panelstate = 2
    End Sub

    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        If TypeOf e.Control Is CustomMenuItem Then AddHandler e.Control.MouseClick, AddressOf Ca_MouseClick
    End Sub
End Class
