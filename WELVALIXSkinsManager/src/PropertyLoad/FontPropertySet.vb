' Builds a new Font from the control's current font and overrides parts of it from the property
' node's child elements. FontFamily, Size and GraphicsUnit are read by name, and any other element
' is read as a FontStyle member holding true or false. Each child is parsed in its own Try, so a
' bad child is logged and the rest still apply.
Imports System.Drawing
Imports System.Xml

Namespace PropertyLoad
    Class FontPropertySet
        Implements IPropertySet

        Public Overridable Sub SetProperty(ByVal control As Object, ByVal [property] As System.Reflection.PropertyInfo, ByVal skinInfo As SkinInfo, ByVal propertyNode As System.Xml.XmlNode) Implements IPropertySet.SetProperty
            ' The control is passed as Object, so Font is reached by late binding and the call
            ' throws if the object has no Font member.
            Dim ff As FontFamily = control.Font.FontFamily
            Dim s As Single = control.Font.Size
            Dim fs As FontStyle = control.Font.Style
            ' The unit starts as Point rather than the current font's unit, so omitting
            ' GraphicsUnit always yields a size in points.
            Dim gu As GraphicsUnit = GraphicsUnit.Point

            For Each item As XmlNode In propertyNode.ChildNodes
                Try
                    Select Case item.Name
                        Case Nothing
                            'Pass
                        Case "FontFamily"
                            Dim ffamily As FontFamily
                            For Each ffamily In FontFamily.Families
                                ' The name must exactly match an installed family name; if nothing
                                ' matches, the current family is kept.
                                If ffamily.Name = item.InnerText.Trim Then
                                    ff = ffamily
                                    Exit For
                                End If
                            Next
                        Case "Size"
                            ' The value is parsed with the current culture and then narrowed to
                            ' Single.
                            s = Convert.ToDouble(item.InnerText.Trim)
                        Case "GraphicsUnit"
                            gu = [Enum].Parse(GetType(GraphicsUnit), item.InnerText.Trim)
                        Case Else
                            ' For example, <Bold>true</Bold> ORs Bold into the style, while with
                            ' Bold|Italic, <Italic>false</Italic> masks Italic out and leaves
                            ' Bold.
                            Dim isSet As Boolean = Convert.ToBoolean(item.InnerText.Trim)
                            Dim currentFS As FontStyle = [Enum].Parse(GetType(FontStyle), item.Name.Trim)
                            If isSet Then
                                fs = fs Or currentFS
                            Else
                                fs = fs And (Not currentFS)
                            End If
                    End Select
                Catch ex As Exception
                    Trace.WriteLine("[Error]Failed to set font info, error:" & ex.Message)
                End Try
            Next

            Dim objFont As New Font(ff, s, fs, gu)
            [property].SetValue(control, objFont, Nothing)
        End Sub
    End Class
End Namespace
