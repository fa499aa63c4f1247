Imports System.Globalization
Imports System.Text
Imports System.Xml

''' <summary>
''' Helpers that read and write the session file's XML. Readers are positioned on an element's
''' start tag; the Read* functions read that element's text and move past its end tag.
''' </summary>
Public Class XMLMethods
    Public Shared ReadOnly TT_DATE_FORMAT As String = "yyyy-MM-dd HH:mm:ss.fff"

    Public Shared Function XMLEscape(ByVal sXML As String) As String
        If sXML Is Nothing Then Return Nothing
        Return sXML.Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;").Replace("'", "&apos;")
    End Function

    Public Shared Function XMLUnEscape(ByVal sInputString As String) As String
        If sInputString Is Nothing Then Return Nothing
        Return sInputString.Replace("&lt;", "<").Replace("&gt;", ">").Replace("&quot;", """").Replace("&apos;", "'").Replace("&amp;", "&")
    End Function

    ''' <summary>Reads the element the reader is on (after any whitespace) and moves past its end tag.</summary>
    Friend Shared Function ReadElement(ByVal reader As XmlReader) As XElement
        reader.MoveToContent()
        Return CType(XNode.ReadFrom(reader), XElement)
    End Function

    ''' <summary>A reader on x's start tag, for handing x to another object's Load.</summary>
    Friend Shared Function ElementReader(ByVal x As XElement) As XmlReader
        Dim r As XmlReader = x.CreateReader()
        r.MoveToContent()
        Return r
    End Function

    ''' <summary>Skips whitespace and comments so the reader rests on the next element or end tag.</summary>
    Public Shared Sub EatWhiteSpace(ByVal srData As XmlReader)
        While srData.NodeType = XmlNodeType.Whitespace OrElse srData.NodeType = XmlNodeType.SignificantWhitespace OrElse
              srData.NodeType = XmlNodeType.Comment OrElse srData.NodeType = XmlNodeType.XmlDeclaration
            If Not srData.Read() Then Exit While
        End While
    End Sub

    ''' <summary>Skips the element the reader is on, children included.</summary>
    Public Shared Sub DestroyUnknownNode(ByVal srdata As XmlReader)
        srdata.Skip()
        EatWhiteSpace(srdata)
    End Sub

    Public Shared Sub WriteAttribute(ByVal xWriter As XmlWriter, ByVal sName As String, ByVal sValue As String)
        If sValue IsNot Nothing Then xWriter.WriteAttributeString(sName, RemoveIllegalXMLCharacters(sValue))
    End Sub

    Public Shared Function ReadXMLString(ByVal srData As XmlReader) As String
        EatWhiteSpace(srData)
        Dim s As String = srData.ReadElementContentAsString()
        EatWhiteSpace(srData)
        Return s
    End Function

    Public Shared Function ReadXMLInteger(ByVal srData As XmlReader) As Integer
        Dim result As Integer
        Integer.TryParse(ReadXMLString(srData), NumberStyles.Integer, CultureInfo.InvariantCulture, result)
        Return result
    End Function

    Public Shared Function ReadXMLLong(ByVal srData As XmlReader) As Long
        Dim result As Long
        Long.TryParse(ReadXMLString(srData), NumberStyles.Integer, CultureInfo.InvariantCulture, result)
        Return result
    End Function

    Public Shared Function ReadXMLDouble(ByVal srData As XmlReader) As Double
        Return Common.GetDouble(ReadXMLString(srData))
    End Function

    Public Shared Function ReadXMLBoolean(ByVal srData As XmlReader) As Boolean
        Return Common.ReadBoolean(ReadXMLString(srData))
    End Function

    Public Shared Function ReadXMLDate(ByVal srData As XmlReader) As Date
        Return ReadXMLDate(ReadXMLString(srData))
    End Function

    Public Shared Function ReadXMLDate(ByVal sData As String) As Date
        Dim result As Date
        If Date.TryParseExact(sData, TT_DATE_FORMAT, CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then Return result
        If Date.TryParse(sData, CultureInfo.InvariantCulture, DateTimeStyles.None, result) Then Return result
        Return Date.MinValue
    End Function

    Public Shared Function WriteXMLDate(ByVal oDate As Date) As String
        Return oDate.ToString(TT_DATE_FORMAT, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>Drops the characters that XML 1.0 does not allow.</summary>
    Public Shared Function RemoveIllegalXMLCharacters(ByVal content As String) As String
        If content Is Nothing Then Return Nothing
        Dim sb As New StringBuilder(content.Length)
        For Each c As Char In content
            If XmlConvert.IsXmlChar(c) OrElse Char.IsSurrogate(c) Then sb.Append(c)
        Next
        Return sb.ToString()
    End Function

    Public Shared Sub SimpleNode(ByRef xWriter As XmlWriter, ByVal sName As String, ByVal sValue As String)
        xWriter.WriteElementString(sName, RemoveIllegalXMLCharacters(If(sValue, "")))
    End Sub

    ''' <summary>Writes the node only when it holds a value.</summary>
    Public Shared Sub ConditionalNode(ByRef xWriter As XmlWriter, ByVal sName As String, ByVal sValue As String)
        If Not String.IsNullOrEmpty(sValue) Then SimpleNode(xWriter, sName, sValue)
    End Sub

    ''' <summary>Writes the node only when the value is True.</summary>
    Public Shared Sub ConditionalNode(ByRef xWriter As XmlWriter, ByVal sName As String, ByVal bValue As Boolean)
        If bValue Then SimpleNode(xWriter, sName, "1")
    End Sub
End Class
