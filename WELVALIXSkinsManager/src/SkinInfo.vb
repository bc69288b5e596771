''' <summary>
''' Describes one skin folder by name and full path, as filled in by SkinOption.LoadSkins. The
''' constructor creates two empty caches. SkinImages maps picture file names to images loaded by
''' ImagePropertySet, and SkinXmlDocument maps control names to parsed .skin files loaded by
''' SkinOption.SetSkin. Both users lock the dictionary itself before checking and adding, so each
''' entry is loaded once per SkinInfo.
''' </summary>
Public Class SkinInfo
    Public Property Directory() As String
        Get
            Return m_Directory
        End Get
        Set(ByVal value As String)
            m_Directory = value
        End Set
    End Property
    Private m_Directory As String

    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property
    Private m_Name As String

    Public Property SkinImages() As Dictionary(Of String, Image)
        Get
            Return m_SkinImages
        End Get
        Set(ByVal value As Dictionary(Of String, Image))
            m_SkinImages = value
        End Set
    End Property
    Private m_SkinImages As Dictionary(Of String, Image)


    Public Property SkinXmlDocument() As Dictionary(Of String, System.Xml.XmlDocument)
        Get
            Return m_SkinXmlDocument
        End Get
        Set(ByVal value As Dictionary(Of String, System.Xml.XmlDocument))
            m_SkinXmlDocument = value
        End Set
    End Property
    Private m_SkinXmlDocument As Dictionary(Of String, System.Xml.XmlDocument)

    Public Sub New()
        Me.m_SkinXmlDocument = New Dictionary(Of String, System.Xml.XmlDocument)
        Me.m_SkinImages = New Dictionary(Of String, Image)
    End Sub
End Class
