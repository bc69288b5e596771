' Sets an enum property by parsing the node text against the property's own enum type with a
' case-sensitive Enum.Parse that throws on unknown names.
Namespace PropertyLoad
    Public Class EnumPropertySet
        Implements IPropertySet

        Public Overridable Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
            Dim obj As Object = [Enum].Parse([property].PropertyType, propertyNode.InnerText)
            [property].SetValue(control, obj, Nothing)
        End Sub
    End Class
End Namespace
