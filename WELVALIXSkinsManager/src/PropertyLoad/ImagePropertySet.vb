' Builds an image for a control property from a skin node that names a picture file, a four-number
' rectangle and an optional transparency flag. GetImageByXml loads each picture file at most once
' per SkinInfo and caches it in SkinImages, then takes the rectangle's part of the cached picture.
' SetProperty assigns the result, and RegionPropertySet reuses GetImageByXml through inheritance.
Imports System.Drawing
Imports WELVALIX.Basic

Namespace PropertyLoad
    Public Class ImagePropertySet
        Implements IPropertySet

        ''' <summary>
        ''' Expects PictureName, a file name relative to the skin folder, and Rectangle, with
        ''' NeedTransparent optional. A missing or empty element, or a picture file that does not
        ''' exist, raises an exception, which SkinOption reports for that property.
        ''' </summary>
        Protected Shared Function GetImageByXml(ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) As Image
            Dim pictureNode As System.Xml.XmlNode = propertyNode.SelectSingleNode("PictureName")
            If pictureNode Is Nothing OrElse String.IsNullOrEmpty(pictureNode.InnerText) OrElse Not System.IO.File.Exists(skinInfo.Directory + "\" + pictureNode.InnerText) Then
                Throw New Exception("Skin File Error.")
            End If

            ' in multithreading, there's PropertyGrid and could be set some control's properties, so a lock is need here.
            SyncLock skinInfo.SkinImages
                ' Keyed by the exact PictureName text, so every node that names the same file
                ' shares one loaded Image.
                If Not skinInfo.SkinImages.ContainsKey(pictureNode.InnerText) Then
                    Dim img As Image = Image.FromFile(System.IO.Path.Combine(skinInfo.Directory, pictureNode.InnerText))
                    skinInfo.SkinImages.Add(pictureNode.InnerText, img)
                End If
            End SyncLock

            Dim orginImage As Image = skinInfo.SkinImages.Item(pictureNode.InnerText)

            Dim rectangleNode As System.Xml.XmlNode = propertyNode.SelectSingleNode("Rectangle")
            If rectangleNode Is Nothing OrElse String.IsNullOrEmpty(rectangleNode.InnerText) Then
                Throw New Exception("Skin File Error.")
            End If
            ' Example: "0, 16, 32, 32" splits into "0", " 16", " 32" and " 32". Convert.ToInt32
            ' accepts the surrounding spaces, and the four numbers go in order to GetSubImages.
            ' Fewer than four parts throws; extra parts are ignored.
            Dim rectangleArray() As String = rectangleNode.InnerText.Split(New Char() {","c})
            Dim subImage As Image = orginImage.GetSubImages(Convert.ToInt32(rectangleArray(0)), Convert.ToInt32(rectangleArray(1)), Convert.ToInt32(rectangleArray(2)), Convert.ToInt32(rectangleArray(3)))

            Dim needTransparentNode As System.Xml.XmlNode = propertyNode.SelectSingleNode("NeedTransparent")
            ' Only the text "true", in any letter case, applies SetTransparent.
            If Not needTransparentNode Is Nothing AndAlso _
               Not String.IsNullOrEmpty(needTransparentNode.InnerText) AndAlso _
               needTransparentNode.InnerText.ToLower() = "true" Then
                subImage = subImage.SetTransparent
            End If

            Return subImage
        End Function

        ''' <summary>
        ''' Overridable so that subclasses can turn the same picture into another kind of value.
        ''' </summary>
        Public Overridable Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
            [property].SetValue(control, ImagePropertySet.GetImageByXml(skinInfo, propertyNode), Nothing)
        End Sub
    End Class
End Namespace
