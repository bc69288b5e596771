' Applies language text and skin appearance to Windows Forms controls, keeping all state in shared
' fields. LoadLanguages and LoadSkins scan folders into lists, and SetInfo picks the active
' language and skin by name. ApplySkin then sets a form's icon, runs the language pass and then
' the skin pass. Each pass finds an XML node for the control by its Name and hands it to
' SetControlProperties. That method sets properties by reflection, sends typed values to
' PropertyFactory setters and recurses into named child controls. Because the skin pass runs last,
' its values win where both files set a property.
Imports WELVALIX.Controls
Imports WELVALIX.Basic
Imports System.ComponentModel
Imports System.Reflection
Imports System.Xml
Imports System.IO
Imports WELVALIX.SkinsManager.PropertyLoad

''' <summary>
''' skin setting options
''' </summary>
''' <remarks></remarks>
Public Class SkinOption
    ''' <summary>
    ''' Cached icon, loaded lazily by the Icon getter or assigned through its setter.
    ''' </summary>
    Private Shared _icon As Icon = Nothing

    ''' <summary>
    ''' Both lists stay Nothing until a loader finds files or subfolders, and until then SetLanguage
    ''' and SetSkin do nothing.
    ''' </summary>
    Private Shared _languages As List(Of LanguageInfo)
    Private Shared _skins As List(Of SkinInfo)

    ''' <summary>
    ''' The names come from SetInfo and are matched against list entries ignoring case; the paths
    ''' are the folders last given to the loaders.
    ''' </summary>
    Private Shared _languageName As String = ""
    Private Shared _languagePath As String = ""
    Private Shared _skinName As String = ""
    Private Shared _skinPath As String = ""

    ''' <summary>
    ''' Set form's language resource and skin
    ''' </summary>
    ''' <param name="con">form</param>
    ''' <remarks></remarks>
    Public Shared Sub ApplySkin(ByVal con As Control)
        ' A Nothing control is ignored. Only a Form gets the icon, and reading Icon here may load
        ' it from disk.
        If con IsNot Nothing Then
            Dim frm As Form = TryCast(con, Form)
            If frm IsNot Nothing AndAlso Icon IsNot Nothing Then
                frm.Icon = Icon
            End If
            SkinOption.SetLanguage(con)
            SkinOption.SetSkin(con)
        End If
    End Sub

    ''' <summary>
    ''' Load language resource
    ''' </summary>
    ''' <param name="languagePath">the directory store language resource files</param>
    ''' <remarks></remarks>
    Public Shared Sub LoadLanguages(ByVal languagePath As String)
        ' A missing folder, or one with no files, leaves the previous list as it was. Otherwise a
        ' new list replaces it, so languages loaded earlier are dropped.
        If System.IO.Directory.Exists(languagePath) Then
            SkinOption._languagePath = languagePath
            'D:\\skins\languages\*.lan
            Dim fileNames() As String = System.IO.Directory.GetFiles(languagePath)
            If fileNames.Length > 0 Then
                SkinOption._languages = New List(Of LanguageInfo)
                For Each langeuageFile As String In fileNames
                    ' The extension is compared in lower case, so "Main.LAN" counts. Files whose
                    ' LanguageInfo comes back Nothing are skipped.
                    If System.IO.Path.GetExtension(langeuageFile).ToLower.Equals(".lan") Then
                        Dim info As LanguageInfo = LanguageInfo.GetLanguageInfoByXmlFile(langeuageFile)
                        If info IsNot Nothing Then
                            SkinOption.Languages.Add(info)
                        End If
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Load skins
    ''' </summary>
    ''' <param name="skinsPath"></param>
    ''' <remarks></remarks>
    Public Shared Sub LoadSkins(ByVal skinsPath As String)
        ' Each subfolder becomes one SkinInfo named after the folder, whatever it contains.
        If System.IO.Directory.Exists(skinsPath) Then
            SkinOption._skinPath = skinsPath
            Dim directories As System.IO.DirectoryInfo() = New System.IO.DirectoryInfo(skinsPath).GetDirectories
            If directories.Length > 0 Then
                ' A fresh list of fresh SkinInfo objects, so calling LoadSkins again discards
                ' every cached image and skin document.
                SkinOption._skins = New List(Of SkinInfo)
                For index As Integer = 0 To directories.Length - 1
                    Dim info As SkinInfo = New SkinInfo With {.Name = directories(index).Name, .Directory = directories(index).FullName}
                    SkinOption._skins.Add(info)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set control properties' value accord to the resource xml file.
    ''' </summary>
    ''' <param name="control">control</param>
    ''' <param name="controlXmlNode">control's xml description node</param>
    ''' <remarks></remarks>
    Private Shared Sub SetControlProperties(ByVal control As Object, ByVal controlXmlNode As System.Xml.XmlNode, Optional ByVal skinInfo As SkinInfo = Nothing)
        ' Each child of Properties names a property by its element name. For example,
        ' <Text>OK</Text> sets Text to "OK", and Convert.ChangeType turns <Visible>false</Visible>
        ' into False.
        Dim propertiesNode As XmlNode = controlXmlNode.SelectSingleNode("Properties")
        Dim controlsNode As XmlNode = controlXmlNode.SelectSingleNode("Controls")

        If propertiesNode IsNot Nothing Then
            ' Nodes such as comments have names like "#comment", which match no property, so they
            ' are skipped. A failure on one property is shown in a message box, and the loop
            ' continues with the next property.
            For Each propertyNode As XmlNode In propertiesNode.ChildNodes
                Try
                    Dim prop As PropertyInfo = control.GetType.GetProperty(propertyNode.Name)
                    If prop IsNot Nothing Then
                        ' A type attribute picks a setter from PropertyFactory and passes it
                        ' skinInfo. The language pass passes Nothing, so setters that read
                        ' pictures only work from skin files.
                        If propertyNode.Attributes("type") IsNot Nothing Then
                            PropertyFactory.GetPropertySetFuc(propertyNode.Attributes("type").Value).SetProperty(control, prop, skinInfo, propertyNode)
                        Else
                            prop.SetValue(control, Convert.ChangeType(propertyNode.InnerText, prop.PropertyType), Nothing)
                        End If
                    End If
                Catch ex As Exception
                    Dim con As Control = TryCast(control, Control)
                    Dim controlName As String = If(con Is Nothing, "***", con.Name)
                    MessageBox.Show("Skin configuration error:" + controlName + " " + propertyNode.Name + "; error info:" + ex.Message + Chr(10) + ex.StackTrace)
                End Try
            Next
        End If

        If controlsNode IsNot Nothing Then
            For Each node As XmlNode In controlsNode.ChildNodes
                ' Child nodes are matched by their name attribute through FindChild. Unnamed
                ' nodes, targets that are not Controls and names with no match are skipped, and
                ' each match recurses with the same skinInfo.
                If node.Attributes IsNot Nothing AndAlso node.Attributes("name") IsNot Nothing Then
                    Dim con As Control = TryCast(control, Control)
                    If con IsNot Nothing Then
                        Dim childControl As Object = con.FindChild(node.Attributes("name").Value)
                        If childControl IsNot Nothing Then
                            SkinOption.SetControlProperties(childControl, node, skinInfo)
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' note: the method has been replaced, this method is left temporary
    ''' </summary>
    ''' <param name="control"></param>
    ''' <param name="controlXmlNode"></param>
    ''' <remarks></remarks>
    Private Shared Sub SetControlProperties1(ByVal control As Control, ByVal controlXmlNode As System.Xml.XmlNode, Optional ByVal skinInfo As SkinInfo = Nothing)
        Dim propertiesNode As XmlNode = controlXmlNode.SelectSingleNode("Properties")
        Dim controlsNode As XmlNode = controlXmlNode.SelectSingleNode("Controls")

        If propertiesNode IsNot Nothing Then
            ' Property changes are wrapped in BeginInit/EndInit when the control supports them,
            ' and in SuspendLayout/ResumeLayout. This happens only when a Properties node exists.
            Dim iSupportInit As ISupportInitialize = TryCast(control, ISupportInitialize)
            If iSupportInit IsNot Nothing Then
                iSupportInit.BeginInit()
            End If

            control.SuspendLayout()

            ' Auto-scaling is turned off on containers so that sizes and positions from the file
            ' are not rescaled.
            If TypeOf control Is ContainerControl Then
                TryCast(control, ContainerControl).AutoScaleMode = Windows.Forms.AutoScaleMode.None
            End If

            For Each propertyNode As XmlNode In propertiesNode.ChildNodes
                Try
                    Dim prop As PropertyInfo = control.GetType.GetProperty(propertyNode.Name)
                    If prop IsNot Nothing Then
                        If propertyNode.Attributes("type") IsNot Nothing Then
                            PropertyFactory.GetPropertySetFuc(propertyNode.Attributes("type").Value).SetProperty(control, prop, skinInfo, propertyNode)
                        Else
                            prop.SetValue(control, Convert.ChangeType(propertyNode.InnerText, prop.PropertyType), Nothing)
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show("Skin configuration error:" + control.Name + " " + propertyNode.Name + ", error info:" + ex.Message)
                End Try
            Next

            If iSupportInit IsNot Nothing Then
                iSupportInit.EndInit()
            End If

            control.ResumeLayout()
        End If

        If controlsNode IsNot Nothing Then
            For Each node As XmlNode In controlsNode.ChildNodes
                If node.Attributes IsNot Nothing AndAlso node.Attributes("name") IsNot Nothing Then
                    ' A child is looked up first as a private instance field with that name. If
                    ' there is no such field, only direct children are searched, because
                    ' searchAllChildren is False.
                    Dim fieldInfo As FieldInfo = control.GetType.GetField(node.Attributes("name").Value, BindingFlags.NonPublic Or BindingFlags.Instance)

                    Dim childControl As Control = Nothing

                    If fieldInfo IsNot Nothing Then
                        childControl = TryCast(fieldInfo.GetValue(control), Control)
                    Else
                        Dim childrenControl() As Control = control.Controls.Find(node.Attributes("name").Value, False)
                        If childrenControl IsNot Nothing AndAlso childrenControl.Length > 0 Then
                            childControl = childrenControl(0)
                        End If
                    End If

                    If childControl IsNot Nothing Then
                        ' The parent's Font is copied to the child before recursing, and the
                        ' recursion calls SetControlProperties, not this method.
                        childControl.Font = control.Font
                        SkinOption.SetControlProperties(childControl, node, skinInfo)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Set current's setting skin and language 
    ''' </summary>
    ''' <param name="skinName">skin name</param>
    ''' <param name="languageName">language name</param>
    ''' <remarks></remarks>
    Public Shared Sub SetInfo(ByVal skinName As String, ByVal languageName As String)
        ' Only stores the names; nothing changes until the next ApplySkin.
        SkinOption._skinName = skinName
        SkinOption._languageName = languageName
    End Sub

    ''' <summary>
    ''' Set form's language
    ''' </summary>
    ''' <param name="con">form</param>
    ''' <remarks></remarks>
    Private Shared Sub SetLanguage(ByVal con As Control)
        If SkinOption._languages IsNot Nothing Then
            ' The matched language file needs a Form element whose name attribute equals the
            ' control's Name.
            Dim info As LanguageInfo = SkinOption._languages.Find(Function(i As LanguageInfo) i.Name.ToUpper = SkinOption._languageName.ToUpper)
            If info IsNot Nothing AndAlso info.XmlDoc IsNot Nothing Then
                Dim node As System.Xml.XmlNode = info.XmlDoc.SelectSingleNode("/Language/Form[@name='" + con.Name + "']")
                If node IsNot Nothing Then
                    SkinOption.SetControlProperties(con, node)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set form's skin
    ''' </summary>
    ''' <param name="con">form</param>
    ''' <remarks></remarks>
    Private Shared Sub SetSkin(ByVal con As Control)
        If SkinOption._skins IsNot Nothing Then
            Dim info As SkinInfo = SkinOption._skins.Find(Function(i As SkinInfo) i.Name.ToUpper = SkinOption._skinName.ToUpper)
            If info IsNot Nothing Then
                ' Each control's .skin file is parsed at most once per SkinInfo, and the lock
                ' stops two threads from loading it twice. Exit Sub inside the SyncLock still
                ' releases the lock. When there is no file, nothing is cached, so the check
                ' repeats on every call.
                SyncLock info.SkinXmlDocument
                    If Not info.SkinXmlDocument.ContainsKey(con.Name) Then
                        ' For example, a skin folder Blue and a form named MainForm read
                        ' Blue\MainForm.skin.
                        If Not (File.Exists(info.Directory + "\" + con.Name + ".skin")) Then
                            Exit Sub
                        End If
                        Dim doc As XmlDocument = New XmlDocument()
                        doc.Load(info.Directory + "\" + con.Name + ".skin")
                        info.SkinXmlDocument.Add(con.Name, doc)
                    End If
                End SyncLock

                ' The root element may be Form or, failing that, Control; a file with neither is
                ' ignored.
                Dim formNode As XmlNode = info.SkinXmlDocument(con.Name).SelectSingleNode("/Form")
                If formNode Is Nothing Then
                    formNode = info.SkinXmlDocument(con.Name).SelectSingleNode("/Control")
                End If
                If formNode IsNot Nothing Then
                    SkinOption.SetControlProperties(con, formNode, info)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Get the current skin's view icon
    ''' </summary>
    ''' <value>icon</value>
    ''' <returns>icon</returns>
    ''' <remarks></remarks>
    Public Shared Property Icon() As Icon
        Get
            ' icon.ico is read from the skins root folder given to LoadSkins, not from the active
            ' skin's folder. Once loaded, it is kept even if another skin is chosen later.
            If SkinOption._icon Is Nothing AndAlso File.Exists(SkinOption._skinPath + "\icon.ico") Then
                SkinOption._icon = New System.Drawing.Icon(SkinOption._skinPath + "\icon.ico")
            End If
            Return SkinOption._icon
        End Get
        Set(ByVal value As Icon)
            SkinOption._icon = value
        End Set
    End Property

    Private Shared ReadOnly Property Skins() As List(Of SkinInfo)
        Get
            Return SkinOption._skins
        End Get
    End Property

    ''' <summary>
    ''' Returns the list that LoadLanguages has just created, so adding through this property fills
    ''' _languages.
    ''' </summary>
    Private Shared ReadOnly Property Languages() As List(Of LanguageInfo)
        Get
            Return SkinOption._languages
        End Get
    End Property
End Class
