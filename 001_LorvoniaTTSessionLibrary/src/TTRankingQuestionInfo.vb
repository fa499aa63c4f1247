Imports System.Xml

''' <summary>
''' A paired ranking question: the question's GUID, the criterion it asks about and the two items
''' it pairs. XML: &lt;Question QuestionGUID Criteria FirstItem SecondItem/&gt; (items by their ID,
''' resolved against the ranking data's items on load); a list is &lt;Questions&gt;.
''' </summary>
Public Class TTRankingQuestionInfo
    Public Shared Function Create(ByVal xReader As System.Xml.XmlReader, ByVal oData As TTRankingData) As TTRankingQuestionInfo
        Return FromElement(XMLMethods.ReadElement(xReader), oData)
    End Function
    Public Criteria As Integer
    Public FirstItem As TTRankingItem
    Public GUID As String
    Public Shared Function Load(ByVal srData As System.Xml.XmlReader, ByVal oData As TTRankingData) As System.Collections.Generic.List(Of TTRankingQuestionInfo)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        Return x.Elements(XMLTags.kQuestion).Select(Function(e) FromElement(e, oData)).ToList()
    End Function
    Public Sub Save(ByVal xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kQuestion)
        If GUID IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kQuestionGUID, GUID)
        xWriter.WriteAttributeString(XMLTags.kCriteria, XmlConvert.ToString(Criteria))
        If FirstItem IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kFirstItem, FirstItem.ID.ToString())
        If SecondItem IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kSecondItem, SecondItem.ID.ToString())
        xWriter.WriteEndElement()
    End Sub
    Public Shared Sub Save(ByVal xWriter As System.Xml.XmlWriter, ByVal oList As System.Collections.Generic.List(Of TTRankingQuestionInfo))
        xWriter.WriteStartElement(XMLTags.kQuestions)
        If oList IsNot Nothing Then
            For Each info As TTRankingQuestionInfo In oList
                info.Save(xWriter)
            Next
        End If
        xWriter.WriteEndElement()
    End Sub
    Public SecondItem As TTRankingItem

    Private Shared Function FromElement(ByVal x As XElement, ByVal oData As TTRankingData) As TTRankingQuestionInfo
        Return New TTRankingQuestionInfo With {
            .GUID = CStr(x.Attribute(XMLTags.kQuestionGUID)),
            .Criteria = XmlConvert.ToInt32(If(CStr(x.Attribute(XMLTags.kCriteria)), "0")),
            .FirstItem = FindItem(CStr(x.Attribute(XMLTags.kFirstItem)), oData),
            .SecondItem = FindItem(CStr(x.Attribute(XMLTags.kSecondItem)), oData)}
    End Function
    ''' <summary>The data's item with that ID; an ID the data lacks keeps an item holding only the ID.</summary>
    Private Shared Function FindItem(ByVal id As String, ByVal oData As TTRankingData) As TTRankingItem
        If String.IsNullOrEmpty(id) Then Return Nothing
        Dim itemId As New Guid(id)
        Dim found As TTRankingItem = If(oData Is Nothing, Nothing, oData.Items.Find(Function(i) i.ID = itemId))
        Return If(found, New TTRankingItem With {.ID = itemId})
    End Function
End Class
