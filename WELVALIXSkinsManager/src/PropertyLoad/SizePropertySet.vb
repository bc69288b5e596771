' Sets a Size property from node text "width, height", trimmed, split on commas and parsed. For
' example, "100, 300" gives width 100 and height 300. Fewer than two parts throws, and extra parts
' are ignored.
Namespace PropertyLoad
    Public Class SizePropertySet
        Implements IPropertySet

        Public Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
            '<Property name="Size" type="Size">100, 300</Property>
            Dim sizeStr As String = propertyNode.InnerText.Trim
            Dim sizeStringArray() As String = sizeStr.Split(New Char() {","c})
            Dim width As Integer = Convert.ToInt32(sizeStringArray(0))
            Dim height As Integer = Convert.ToInt32(sizeStringArray(1))
            Dim size As New System.Drawing.Size(width, height)
            [property].SetValue(control, size, Nothing)
        End Sub
    End Class
End Namespace
