' Implements IPropertySet with an empty, overridable SetProperty, so the control's property is
' left unchanged.
Namespace PropertyLoad
    Public Class ListPropertySet
        Implements IPropertySet

        Public Overridable Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
        End Sub
    End Class
End Namespace
