' Sets a Point property from node text of the form "x, y". The text is trimmed and split on
' commas, so "100, 300" gives Point(100, 300); Convert.ToInt32 ignores the space before 300. Fewer
' than two parts throws, and extra parts are ignored.
Namespace PropertyLoad
    Friend Class PointPropertySet
        Implements IPropertySet

        Public Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
            '<Property name="Location" type="Point">100, 300</Property>
            Dim pointStr As String = propertyNode.InnerText.Trim
            Dim pointStringArray() As String = pointStr.Split(New Char() {","c})
            Dim x As Integer = Convert.ToInt32(pointStringArray(0))
            Dim y As Integer = Convert.ToInt32(pointStringArray(1))
            Dim point As New System.Drawing.Point(x, y)
            [property].SetValue(control, point, Nothing)
        End Sub
    End Class
End Namespace
