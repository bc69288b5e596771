''' <summary>
''' Creates an IPropertySet by reflection from "WELVALIX.SkinsManager.PropertyLoad." &amp; typeName
''' &amp; "PropertySet", using its parameterless constructor.
''' </summary>
Class PropertyFactory
    Public Shared Function GetPropertySetFuc(ByVal typeName As String) As IPropertySet
        Dim objType As Type = Type.GetType("WELVALIX.SkinsManager.PropertyLoad." & typeName & "PropertySet")
        Dim objConstructor = objType.GetConstructor(Type.EmptyTypes)
        Return objConstructor.Invoke(Nothing)
    End Function
End Class
