' Sets a Rectangle property from node text "x, y, width, height", trimmed and split on commas. For
' example, "100, 300, 100, 20" gives a rectangle at (100, 300) sized 100 by 20, and spaces around
' each number are ignored. Fewer than four parts throws, and SkinOption.SetControlProperties
' catches and shows the error; extra parts are ignored.
Namespace PropertyLoad
    Public Class RectanglePropertySet
        Implements IPropertySet

        Public Overridable Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
            '<Property name="Bounds" type="Rectangle">100, 300, 100, 20</Property>
            Dim rectangleStr As String = propertyNode.InnerText.Trim
            Dim rectangleStringArray() As String = rectangleStr.Split(New Char() {","c})
            Dim x As Integer = Convert.ToInt32(rectangleStringArray(0))
            Dim y As Integer = Convert.ToInt32(rectangleStringArray(1))
            Dim width As Integer = Convert.ToInt32(rectangleStringArray(2))
            Dim height As Integer = Convert.ToInt32(rectangleStringArray(3))
            Dim rectangle As New System.Drawing.Rectangle(x, y, width, height)
            [property].SetValue(control, rectangle, Nothing)
        End Sub
    End Class
End Namespace
