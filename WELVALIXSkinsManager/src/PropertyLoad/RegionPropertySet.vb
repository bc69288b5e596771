Namespace PropertyLoad
    ''' <summary>
    ''' Reads a picture as ImagePropertySet does and sets the region of its pixels that are not fully
    ''' transparent, such as a form's Region cut out of its skin picture.
    ''' </summary>
    Partial Public Class RegionPropertySet
        Inherits ImagePropertySet
        Implements IPropertySet

        Public Overrides Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
            Dim region As New Region()
            region.MakeEmpty()
            Using bmp As New Bitmap(GetImageByXml(skinInfo, propertyNode))
                ' Each row's runs of visible pixels are added as one rectangle.
                For y As Integer = 0 To bmp.Height - 1
                    Dim x As Integer = 0
                    While x < bmp.Width
                        Dim start As Integer = x
                        While x < bmp.Width AndAlso bmp.GetPixel(x, y).A > 0
                            x += 1
                        End While
                        If x > start Then
                            region.Union(New Rectangle(start, y, x - start, 1))
                        Else
                            x += 1
                        End If
                    End While
                Next
            End Using
            [property].SetValue(control, region, Nothing)
        End Sub
    End Class
End Namespace
