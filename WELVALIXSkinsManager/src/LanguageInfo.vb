' Loads a language XML file and wraps its root Language element's name, the file path and the
' parsed document in a LanguageInfo. Any failure while loading or reading the name is swallowed,
' so callers receive Nothing and must check for it before using the result.
Imports System.Xml

Public Class LanguageInfo
    Friend Shared Function GetLanguageInfoByXmlFile(ByVal filePath As String) As LanguageInfo
        Dim objLngInfo As LanguageInfo = Nothing
        Try
            Dim xmlDoc As New XmlDocument()
            ' With no resolver, DTDs and other external resources referenced by the file are not
            ' fetched during Load.
            xmlDoc.XmlResolver = Nothing
            xmlDoc.Load(filePath)
            ' The XPath only matches a root Language element that carries a name attribute;
            ' otherwise objLng is Nothing, the next statement throws, and the Catch leaves
            ' objLngInfo as Nothing.
            Dim objLng As XmlNode = xmlDoc.SelectSingleNode("/Language[@name]")

            objLngInfo = New LanguageInfo() With {
                .Name = objLng.Attributes("name").Value,
                .FilePath = filePath,
                .XmlDoc = xmlDoc
            }
        Catch ex As Exception

        End Try

        Return objLngInfo
    End Function

#Region "Properties"
    Public Property FilePath() As String
        Get
            Return _filePath
        End Get
        Set(ByVal value As String)
            _filePath = value
        End Set
    End Property
    Private _filePath As String

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Private _name As String

    Public Property XmlDoc() As XmlDocument
        Get
            Return _xmlDoc
        End Get
        Set(ByVal value As XmlDocument)
            _xmlDoc = value
        End Set
    End Property
    Private _xmlDoc As XmlDocument
#End Region
End Class
