' Cuts one skin image into sub-images and assigns each to one or more image properties on the
' object held by the target property.
Imports System.Drawing
Imports System.Reflection
Imports System.Xml
Imports WELVALIX.Basic

Namespace PropertyLoad
    Class ImageListPropertySet
        Inherits ImagePropertySet

        Public Overrides Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode)
            ' If the target property is empty, an instance is created with its parameterless
            ' constructor; when the type has none, nothing is applied.
            Dim objImageList As Object = [property].GetValue(control, Nothing)
            If Object.ReferenceEquals(objImageList, Nothing) Then
                Dim c As ConstructorInfo = [property].PropertyType.GetConstructor(Type.EmptyTypes)
                If Object.ReferenceEquals(c, Nothing) Then Exit Sub
                objImageList = c.Invoke(Nothing)
                [property].SetValue(control, objImageList, Nothing)
            End If

            ' GetImageByXml comes from the base ImagePropertySet and reads the source image
            ' described by the same node.
            Dim _img As Image = GetImageByXml(skinInfo, propertyNode)
            Dim isVertical As Boolean = False
            ' IsVertical is optional and defaults to False.
            Dim objIsVertical As XmlNode = propertyNode.SelectSingleNode("IsVertical")
            If objIsVertical IsNot Nothing Then
                isVertical = Convert.ToBoolean(objIsVertical.InnerText)
            End If
            ' Sort is required. Semicolons separate groups, one per sub-image, and commas separate
            ' property names that share a sub-image. For example, "Normal;Hover,Focus;Pressed"
            ' yields three sub-images, and the second goes to both Hover and Focus.
            Dim sortInfo As String = propertyNode.SelectSingleNode("Sort").InnerText
            Dim groups() As String = sortInfo.Split(New Char() {";"c})
            Dim _arrImg() As Image = _img.GetSubImages(groups.Length, isVertical)
            For index As Integer = 0 To _arrImg.Length - 1
                Dim propertyNames() As String = groups(index).Split(New Char() {","c})
                For Each propertyName As String In propertyNames
                    ' Names that do not match a property on the image-list type are skipped.
                    Dim p As PropertyInfo = [property].PropertyType.GetProperty(propertyName)
                    If Object.ReferenceEquals(p, Nothing) = False Then
                        p.SetValue(objImageList, _arrImg(index), Nothing)
                    End If
                Next
            Next
        End Sub
    End Class
End Namespace
