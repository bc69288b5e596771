Imports System.Windows.Forms
Imports WELVALIX.Controls

Namespace PropertyLoad
    Class ControlPropertySet
        Implements IPropertySet

        Public Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
            Dim owner As Form = Nothing

            Dim c As Control = TryCast(control, Control)
            ' Walks up the parent chain until it finds a Form. The control itself counts if it is
            ' a Form. A chain without a Form, or a component that is not a Control, leaves owner
            ' as Nothing.
            While owner Is Nothing AndAlso c IsNot Nothing
                owner = TryCast(c, Form)
                c = c.Parent

                If c Is Nothing Then
                    Exit While
                End If
            End While

            If owner IsNot Nothing Then
                Dim objChild = owner.FindChild(propertyNode.InnerText)
                If Object.ReferenceEquals(objChild, Nothing) = False Then
                    ' If the found child does not fit the property type, the property keeps its
                    ' old value.
                    Try
                        [property].SetValue(control, objChild, Nothing)
                    Catch ex As Exception

                    End Try
                End If
            End If
        End Sub
    End Class
End Namespace
