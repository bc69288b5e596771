Namespace PropertyLoad
    Partial Public Class RegionPropertySet
        Implements IPropertySet

    End Class
End Namespace
