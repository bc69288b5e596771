Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace Global.WELVALIX.Controls
    Public Module ControlExtensions
        ''' <summary>
        ''' Finds a part of a control by name: first a field or property of that name declared on the
        ''' control's own class, of any visibility (designer code holds its parts there, even those
        ''' not in Controls); else the first control of that name anywhere under it; else Nothing.
        ''' </summary>
        <Extension()>
        Public Function FindChild(ByVal control As Control, ByVal name As String) As Object
            Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly
            Dim field As FieldInfo = control.GetType.GetField(name, flags)
            If field IsNot Nothing Then Return field.GetValue(control)
            Dim prop As PropertyInfo = control.GetType.GetProperty(name, flags)
            If prop IsNot Nothing AndAlso prop.GetIndexParameters.Length = 0 Then Return prop.GetValue(control, Nothing)
            Dim found() As Control = control.Controls.Find(name, True)
            Return If(found.Length > 0, found(0), Nothing)
        End Function
    End Module
End Namespace
