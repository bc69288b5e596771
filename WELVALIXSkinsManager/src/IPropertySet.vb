' Contract for setting one control property from a typed skin XML node.
Imports System.Xml
Imports System.Reflection

Friend Interface IPropertySet
    Sub SetProperty(ByVal control As Object, ByVal [property] As PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As XmlNode)
End Interface
