' Assigns an Icon loaded from the file named by the node text, resolved inside the skin directory.
' An empty name, a missing file or a failed load leaves the property as it was.
Imports System.IO
Imports System.Drawing

Namespace PropertyLoad
    Class IconPropertySet
        Implements IPropertySet

        Public Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
            If String.IsNullOrEmpty(propertyNode.InnerText) = False AndAlso File.Exists(skinInfo.Directory & "\" & propertyNode.InnerText) Then
                Try
                    Dim iconVal As Icon = New Icon(skinInfo.Directory & "\" & propertyNode.InnerText)
                    If iconVal IsNot Nothing Then
                        [property].SetValue(control, iconVal, Nothing)
                    End If
                Catch ex As Exception

                End Try
            End If
        End Sub
    End Class
End Namespace
