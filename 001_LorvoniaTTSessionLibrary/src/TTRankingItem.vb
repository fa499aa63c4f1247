' Carries ranking items to and from XML: each item becomes one element with its GUID, optional
' name and three criteria values, and a list becomes those elements wrapped in one parent. Every
' reading path ends in FromElement and every writing path in the instance Save, so both sides
' share one attribute layout. LoadText and SaveText wrap the same methods around a string.
Imports System.Xml
Imports System.Text
Imports System.IO

''' <summary>
''' One item of a ranking (its ID, Name and its X, Y, Z values on the ranking's three criteria).
''' XML: &lt;Item GUID Name XCriteria YCriteria ZCriteria/&gt;; a list is &lt;Items&gt;.
''' SaveText/LoadText carry a list as that XML in a string.
''' </summary>
Public Class TTRankingItem
    Public Shared Function Create(ByVal xReader As System.Xml.XmlReader) As TTRankingItem
        Return FromElement(XMLMethods.ReadElement(xReader))
    End Function
    Public ID As System.Guid
    Public Shared Function Load(ByVal srData As System.Xml.XmlReader) As System.Collections.Generic.List(Of TTRankingItem)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        ' Only child elements named as items are read, so other children are ignored and an empty
        ' parent gives an empty list.
        Return x.Elements(XMLTags.kItem).Select(AddressOf FromElement).ToList()
    End Function
    Public Shared Function LoadText(ByVal sData As String) As System.Collections.Generic.List(Of TTRankingItem)
        ' Null or empty text gives an empty list rather than a parse error.
        If String.IsNullOrEmpty(sData) Then Return New System.Collections.Generic.List(Of TTRankingItem)
        Using reader As XmlReader = XmlReader.Create(New StringReader(sData))
            Return Load(reader)
        End Using
    End Function
    Public Name As String
    Public Sub Save(ByVal xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kItem)
        xWriter.WriteAttributeString(XMLTags.kGUID, ID.ToString())
        If Name IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kName, Name)
        ' XmlConvert writes culture-independent numbers, e.g. 0.5 stays "0.5" even where the local
        ' decimal mark is a comma.
        xWriter.WriteAttributeString(XMLTags.kXCriteria, XmlConvert.ToString(X))
        xWriter.WriteAttributeString(XMLTags.kYCriteria, XmlConvert.ToString(Y))
        xWriter.WriteAttributeString(XMLTags.kZCriteria, XmlConvert.ToString(Z))
        xWriter.WriteEndElement()
    End Sub
    Public Shared Sub Save(ByVal xWriter As System.Xml.XmlWriter, ByVal oList As System.Collections.Generic.List(Of TTRankingItem))
        xWriter.WriteStartElement(XMLTags.kItems)
        If oList IsNot Nothing Then
            For Each item As TTRankingItem In oList
                item.Save(xWriter)
            Next
        End If
        xWriter.WriteEndElement()
    End Sub
    Public Shared Function SaveText(ByVal oList As System.Collections.Generic.List(Of TTRankingItem)) As String
        Dim text As New StringBuilder()
        ' With no XML declaration, the string starts directly with the parent element.
        Using writer As XmlWriter = XmlWriter.Create(text, New XmlWriterSettings With {.OmitXmlDeclaration = True})
            Save(writer, oList)
        End Using
        Return text.ToString()
    End Function
    Public X As Double
    Public Y As Double
    Public Z As Double

    Private Shared Function FromElement(ByVal x As XElement) As TTRankingItem
        ' The GUID attribute is required: a missing or malformed one makes the Guid constructor
        ' throw. A missing name stays Nothing, and a missing criterion reads as 0.
        Return New TTRankingItem With {
            .ID = New Guid(CStr(x.Attribute(XMLTags.kGUID))),
            .Name = CStr(x.Attribute(XMLTags.kName)),
            .X = XmlConvert.ToDouble(If(CStr(x.Attribute(XMLTags.kXCriteria)), "0")),
            .Y = XmlConvert.ToDouble(If(CStr(x.Attribute(XMLTags.kYCriteria)), "0")),
            .Z = XmlConvert.ToDouble(If(CStr(x.Attribute(XMLTags.kZCriteria)), "0"))}
    End Function
End Class
