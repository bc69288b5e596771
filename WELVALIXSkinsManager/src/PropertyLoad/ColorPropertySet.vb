' Sets a Color property from the node text via ColorTranslator.FromHtml, so values such as
' "#FF0000" or a named color like "Red" are accepted.
Imports System.Drawing

Namespace PropertyLoad
    Public Class ColorPropertySet
        Implements IPropertySet

        Public Overridable Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
            Dim c As Color = ColorTranslator.FromHtml(propertyNode.InnerText)
            [property].SetValue(control, c, Nothing)
        End Sub
    End Class
End Namespace
