Imports System.IO
Imports System.Xml
Imports WELVALIX.Controls
Imports WELVALIX.SkinsManager
Imports WELVALIX.SkinsManager.PropertyLoad

''' <summary>
''' Skins and languages written to a new folder, applied through SkinOption as a program does.
''' </summary>
Public Class SkinOptionTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test writes its skins and languages under
    ''' its own random folder.
    ''' </summary>
    Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' The folder is "Blue" while SetInfo is given "blue", so the expected results depend on the
    ''' skin being found despite the difference in case.
    ''' </summary>
    Private ReadOnly _skinDir As String = Path.Combine(_root, "skins", "Blue")
    Private ReadOnly _languageDir As String = Path.Combine(_root, "languages")

    Public Sub New()
        Directory.CreateDirectory(_skinDir)
        Directory.CreateDirectory(_languageDir)
    End Sub

    Private Sub Write(ByVal folder As String, ByVal name As String, ByVal text As String)
        File.WriteAllText(Path.Combine(folder, name), text)
    End Sub

    ''' <summary>
    ''' Equal bands of the given colours, side by side or stacked.
    ''' </summary>
    Private Sub SaveBands(ByVal name As String, ByVal vertical As Boolean, ByVal ParamArray colors() As Color)
        ' Each colour gets a 10 px band: four side-by-side colours make a 40x10 image, with band i
        ' covering x from i * 10 to i * 10 + 9.
        Dim bmp As New Bitmap(If(vertical, 10, 10 * colors.Length), If(vertical, 10 * colors.Length, 10))
        Using g As Graphics = Graphics.FromImage(bmp)
            For i As Integer = 0 To colors.Length - 1
                Using b As New SolidBrush(colors(i))
                    g.FillRectangle(b, If(vertical, 0, i * 10), If(vertical, i * 10, 0), 10, 10)
                End Using
            Next
        End Using
        bmp.Save(Path.Combine(_skinDir, name), Imaging.ImageFormat.Png)
    End Sub

    ''' <summary>
    ''' Skins and languages are reloaded on every call, so files written between calls are visible
    ''' to the loaders. The language defaults to "none".
    ''' </summary>
    Private Sub Apply(ByVal con As Control, Optional ByVal language As String = "none")
        SkinOption.LoadSkins(Path.Combine(_root, "skins"))
        SkinOption.LoadLanguages(_languageDir)
        SkinOption.SetInfo("blue", language)
        SkinOption.ApplySkin(con)
    End Sub

    ''' <summary>
    ''' Returns the root element, which is the node shape the property setters take.
    ''' </summary>
    Private Shared Function Node(ByVal xml As String) As XmlNode
        Dim doc As New XmlDocument()
        doc.LoadXml(xml)
        Return doc.DocumentElement
    End Function

    ''' <summary>
    ''' Colours are compared as ARGB because Color equality also compares names, so Color.Red would
    ''' not equal the same colour made by FromArgb.
    ''' </summary>
    Private Shared Sub AssertColor(ByVal expected As Color, ByVal actual As Color)
        Assert.Equal(expected.ToArgb, actual.ToArgb)
    End Sub

    <Fact>
    Public Sub SkinSetsFormAndNestedControls()
        ' The Sort order maps the bands to states: MouNormal is red, MouMouseOn lime, MouMouseDown
        ' blue and MouDisabled yellow.
        SaveBands("parts.png", False, Color.Red, Color.Lime, Color.Blue, Color.Yellow)
        ' The left 10 px are black and the right 10 px transparent, so the region should contain
        ' (5, 5) but not (15, 5).
        SaveBands("shape.png", False, Color.Black, Color.Transparent)
        Using icon As Icon = Icon.FromHandle(New Bitmap(16, 16).GetHicon()), fs = File.Create(Path.Combine(_root, "skins", "icon.ico"))
            icon.Save(fs)
        End Using
        ' Clearing the shared icon first means the later Assert.Same shows an icon loaded during
        ' this Apply.
        SkinOption.Icon = Nothing
        ' NoSuchProperty is expected to be skipped without stopping the rest. AcceptButton names a
        ' control, and playButton is matched even though it is nested in the toolbar panel.
        Write(_skinDir, "SkinForm.skin",
            "<Form><Properties>" &
            "<NoSuchProperty>1</NoSuchProperty><Text>Skinned</Text>" &
            "<BackColor type=""Color"">#102030</BackColor>" &
            "<Font type=""Font""><Size>12</Size><Bold>true</Bold></Font>" &
            "<Region type=""Region""><PictureName>shape.png</PictureName><Rectangle>0,0,20,10</Rectangle></Region>" &
            "<AcceptButton type=""Control"">okButton</AcceptButton>" &
            "</Properties><Controls>" &
            "<Control name=""preview""><Properties><Btn_Left type=""ImageList""><PictureName>parts.png</PictureName>" &
            "<Rectangle>0,0,40,10</Rectangle><Sort>MouNormal;MouMouseOn;MouMouseDown;MouDisabled</Sort></Btn_Left></Properties>" &
            "<Controls><Control name=""Btn_Delete""><Properties><Caption>Remove</Caption></Properties></Control></Controls></Control>" &
            "<Control name=""playButton""><Properties><Location type=""Point"">7, 8</Location><Size type=""Size"">60,30</Size></Properties></Control>" &
            "</Controls></Form>")
        Dim preview As New ImagePreviewList With {.Name = "preview"}
        Dim ok As New WELVALIXImageButton With {.Name = "okButton"}
        Dim play As New ButtonControl With {.Name = "playButton"}
        Dim toolbar As New Panel With {.Name = "toolbar"}
        toolbar.Controls.Add(play)
        ' The form is renamed after it is shown so that its name matches SkinForm.skin.
        Dim frm As Form = Ui.Show(preview, ok, toolbar)
        frm.Name = "SkinForm"

        Apply(frm)

        Assert.Equal("Skinned", frm.Text)
        ' #102030 is read as the hex red, green and blue values 0x10, 0x20 and 0x30.
        AssertColor(Color.FromArgb(&H10, &H20, &H30), frm.BackColor)
        Assert.True(frm.Font.Bold)
        Assert.Equal(12.0F, frm.Font.Size)
        Assert.True(frm.Region.IsVisible(5, 5))
        Assert.False(frm.Region.IsVisible(15, 5))
        Assert.Same(ok, frm.AcceptButton)
        AssertColor(Color.Red, preview.Btn_Left.MouNormal.GetPixel(5, 5))
        AssertColor(Color.Lime, preview.Btn_Left.MouMouseOn.GetPixel(5, 5))
        AssertColor(Color.Yellow, preview.Btn_Left.MouDisabled.GetPixel(5, 5))
        Assert.Equal("Remove", preview.Btn_Delete.Caption)
        Assert.Equal(New Point(7, 8), play.Location)
        Assert.Equal(New Size(60, 30), play.Size)
        Assert.Same(SkinOption.Icon, frm.Icon)
        Assert.Equal(16, frm.Icon.Width)

        ' A form with no skin file of its own is expected to keep its text.
        Dim plain As Form = Ui.Show()
        plain.Name = "PlainForm"
        plain.Text = "Plain"
        Apply(plain)
        Assert.Equal("Plain", plain.Text)
        frm.Close()
        plain.Close()
    End Sub

    <Fact>
    Public Sub LanguageTranslatesBeforeTheSkin()
        ' The file is matched by its name attribute "English" against "ENGLISH". The broken root
        ' and the .txt file are expected to be ignored, or the text would read "Wrong".
        Write(_languageDir, "english.lan", "<Language name=""English""><Form name=""LanguageForm""><Properties><Text>Hello</Text><Tag>from language</Tag></Properties>" &
              "<Controls><Control name=""okLabel""><Properties><Text>OK</Text></Properties></Control></Controls></Form></Language>")
        Write(_languageDir, "broken.lan", "<Other name=""English""/>")
        Write(_languageDir, "notes.txt", "<Language name=""English""><Form name=""LanguageForm""><Properties><Text>Wrong</Text></Properties></Form></Language>")
        ' Both files set Tag, and the skin's value is expected to win, which shows the language is
        ' applied first.
        Write(_skinDir, "LanguageForm.skin", "<Form><Properties><Tag>from skin</Tag></Properties></Form>")
        Dim label As New Label With {.Name = "okLabel"}
        Dim frm As Form = Ui.Show(label)
        frm.Name = "LanguageForm"

        Apply(frm, "ENGLISH")

        Assert.Equal("Hello", frm.Text)
        Assert.Equal("OK", label.Text)
        Assert.Equal("from skin", frm.Tag)
        frm.Close()
    End Sub

    ''' <summary>
    ''' Rectangle, Enum, plain text, Font's child nodes, Color by name, and an ImageList cut top to
    ''' bottom, on a control whose skin file has the root Control.
    ''' </summary>
    <Fact>
    Public Sub ConvertersParseTheirText()
        SaveBands("bands.png", True, Color.Red, Color.Lime, Color.Blue)
        ' The unknown family is expected to keep the control's family, and Bold false is expected
        ' to clear the 20 pt bold. Tag takes the first part (red), Image and BackgroundImage share
        ' the lime second part, and NoSuchPart is ignored. The Bounds text has spaces around it.
        Write(_skinDir, "rulesButton.skin",
            "<Control><Properties>" &
            "<Font type=""Font""><FontFamily>No Such Family</FontFamily><Size>9</Size><Italic>true</Italic><Bold>false</Bold><GraphicsUnit>Pixel</GraphicsUnit></Font>" &
            "<ForeColor type=""Color"">Red</ForeColor>" &
            "<Bounds type=""Rectangle""> 3, 4, 50, 25 </Bounds><Anchor type=""Enum"">Bottom, Right</Anchor><TabIndex>7</TabIndex>" &
            "<buttonText type=""ImageList""><PictureName>bands.png</PictureName><Rectangle>0,0,10,30</Rectangle><IsVertical>True</IsVertical>" &
            "<Sort>Tag;Image,BackgroundImage;NoSuchPart</Sort></buttonText>" &
            "</Properties></Control>")
        Dim button As New ButtonControl With {.Name = "rulesButton", .Font = New Font(FontFamily.GenericSansSerif, 20, FontStyle.Bold)}
        Dim frm As Form = Ui.Show(button)

        ' The skin is applied to the button itself, whose skin file has the root Control.
        Apply(button)

        Assert.Equal(New Rectangle(3, 4, 50, 25), button.Bounds)
        Assert.Equal(AnchorStyles.Bottom Or AnchorStyles.Right, button.Anchor)
        Assert.Equal(7, button.TabIndex)
        AssertColor(Color.Red, button.ForeColor)
        Assert.Equal(FontFamily.GenericSansSerif.Name, button.Font.FontFamily.Name)
        Assert.Equal(9.0F, button.Font.Size)
        Assert.Equal(FontStyle.Italic, button.Font.Style)
        Assert.Equal(GraphicsUnit.Pixel, button.Font.Unit)
        AssertColor(Color.Red, DirectCast(button.buttonText.Tag, Bitmap).GetPixel(5, 5))
        AssertColor(Color.Lime, DirectCast(button.buttonText.Image, Bitmap).GetPixel(5, 5))
        AssertColor(Color.Lime, DirectCast(button.buttonText.BackgroundImage, Bitmap).GetPixel(5, 5))
        frm.Close()
    End Sub

    <Fact>
    Public Sub ConvertersRejectBadText()
        Dim panel As New Panel
        ' A Size with one number and a Rectangle with three are expected to fail indexing a
        ' missing part. The lower-case "fill" is expected to be rejected as an enum name.
        Assert.Throws(Of IndexOutOfRangeException)(Sub() Call New SizePropertySet().SetProperty(panel, GetType(Panel).GetProperty("Size"), Nothing, Node("<Size>12</Size>")))
        Assert.Throws(Of IndexOutOfRangeException)(Sub() Call New RectanglePropertySet().SetProperty(panel, GetType(Panel).GetProperty("Bounds"), Nothing, Node("<Bounds>1,2,3</Bounds>")))
        Assert.Throws(Of ArgumentException)(Sub() Call New EnumPropertySet().SetProperty(panel, GetType(Panel).GetProperty("Dock"), Nothing, Node("<Dock>fill</Dock>")))
    End Sub

    <Fact>
    Public Sub ImageNeedsPictureNameAndRectangle()
        SaveBands("pic.png", False, Color.Red)
        Dim info As New SkinInfo With {.Directory = _skinDir}
        Dim prop = GetType(Panel).GetProperty("BackgroundImage")
        ' The entries lack a PictureName, name a missing file and lack a Rectangle; each should
        ' throw a plain Exception with the same message.
        For Each entry As String In {"<B><Rectangle>0,0,5,5</Rectangle></B>", "<B><PictureName>missing.png</PictureName><Rectangle>0,0,5,5</Rectangle></B>", "<B><PictureName>pic.png</PictureName></B>"}
            Dim ex = Assert.Throws(Of Exception)(Sub() Call New ImagePropertySet().SetProperty(New Panel, prop, info, Node(entry)))
            Assert.Equal("Skin File Error.", ex.Message)
        Next
    End Sub

    ''' <summary>
    ''' Only "true", in any case, keys out the colour of the lower-left pixel.
    ''' </summary>
    <Fact>
    Public Sub NeedTransparentKeysTheLowerLeftColour()
        ' The image is 10x20, red on top and magenta below, so the lower-left pixel is magenta.
        SaveBands("keyed.png", True, Color.Red, Color.Magenta)
        Dim info As New SkinInfo With {.Directory = _skinDir}
        Dim prop = GetType(Panel).GetProperty("BackgroundImage")
        Dim panel As New Panel
        Call New ImagePropertySet().SetProperty(panel, prop, info, Node("<B><PictureName>keyed.png</PictureName><Rectangle>0,0,10,20</Rectangle><NeedTransparent>TRUE</NeedTransparent></B>"))
        Dim keyed = DirectCast(panel.BackgroundImage, Bitmap)
        ' A pixel in the magenta band becomes fully transparent while the red band stays.
        Assert.Equal(0, keyed.GetPixel(5, 15).A)
        AssertColor(Color.Red, keyed.GetPixel(5, 5))
        Call New ImagePropertySet().SetProperty(panel, prop, info, Node("<B><PictureName>keyed.png</PictureName><Rectangle>0,0,10,20</Rectangle><NeedTransparent>yes</NeedTransparent></B>"))
        Assert.Equal(255, DirectCast(panel.BackgroundImage, Bitmap).GetPixel(5, 15).A)
    End Sub

    ''' <summary>
    ''' A control's skin file is read once; a missing file is looked for again on the next call.
    ''' </summary>
    <Fact>
    Public Sub SkinFileIsCachedPerControl()
        ' The first Apply runs before any file exists. The next one still finds the newly written
        ' file, and a new panel with the same name then gets the first text "one", not the
        ' rewritten "two".
        Dim first As New Panel With {.Name = "cachedPanel"}
        Apply(first)
        Write(_skinDir, "cachedPanel.skin", "<Control><Properties><Text>one</Text></Properties></Control>")
        Apply(first)
        Assert.Equal("one", first.Text)
        Write(_skinDir, "cachedPanel.skin", "<Control><Properties><Text>two</Text></Properties></Control>")
        Dim second As New Panel With {.Name = "cachedPanel"}
        SkinOption.ApplySkin(second)
        Assert.Equal("one", second.Text)
    End Sub
End Class
