Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' A narrative (a passage shared by several questions, which point at it by NarrativeGUID).
''' Kept in the session under Narratives/Narrative with Guid, Title, Text and Html.
''' </summary>
Public Class TTNarrative
    Private _guid As Guid = Guid.NewGuid()
    Private _title As String = ""
    Private _text As String = ""
    Private _html As String = ""

    Public Property GUID() As Guid
        Get
            Return _guid
        End Get
        Set(ByVal value As Guid)
            _guid = value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property
    Public Property HTML() As String
        Get
            Return _html
        End Get
        Set(ByVal value As String)
            _html = value
        End Set
    End Property

    ''' <summary>The narrative's HTML with its image paths made full under path.</summary>
    Public Function HTMLNarrativeWithFullImagePaths(ByVal path As String) As String
        Return Common.ConvertImagePathsToFull(_html, path, True)
    End Function

    Public Sub Save(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kNarrative)
        xWriter.WriteElementString(XMLTags.kNarrativeGuid, _guid.ToString())
        xWriter.WriteElementString(XMLTags.kNarrativeTitle, If(_title, ""))
        xWriter.WriteElementString(XMLTags.kNarrativeText, If(_text, ""))
        xWriter.WriteElementString(XMLTags.kNarrativeHtml, If(_html, ""))
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Reads a Narrative element; the reader is on its start tag and is left after its end.</summary>
    Public Sub Load(ByVal reader As XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        Dim g As XElement = x.Element(XMLTags.kNarrativeGuid)
        If g IsNot Nothing Then _guid = New Guid(g.Value)
        _title = If(CType(x.Element(XMLTags.kNarrativeTitle), String), "")
        _text = If(CType(x.Element(XMLTags.kNarrativeText), String), "")
        _html = If(CType(x.Element(XMLTags.kNarrativeHtml), String), "")
    End Sub
End Class
