Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class XMLMethods
    Public Shared Sub ConditionalNode(ByRef p0 As XmlWriter, ByVal p1 As String, ByVal p2 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Shared Sub ConditionalNode(ByRef p0 As XmlWriter, ByVal p1 As String, ByVal p2 As String)
        Throw New NotImplementedException()
    End Sub
    Public Shared Sub DestroyUnknownNode(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Shared Sub EatWhiteSpace(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Shared Function ReadXMLBoolean(ByVal p0 As XmlReader) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Shared Function ReadXMLDate(ByVal p0 As String) As Date
        Throw New NotImplementedException()
    End Function
    Public Shared Function ReadXMLDate(ByVal p0 As XmlReader) As Date
        Throw New NotImplementedException()
    End Function
    Public Shared Function ReadXMLDouble(ByVal p0 As XmlReader) As Double
        Throw New NotImplementedException()
    End Function
    Public Shared Function ReadXMLInteger(ByVal p0 As XmlReader) As Integer
        Throw New NotImplementedException()
    End Function
    Public Shared Function ReadXMLLong(ByVal p0 As XmlReader) As Long
        Throw New NotImplementedException()
    End Function
    Public Shared Function ReadXMLString(ByVal p0 As XmlReader) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function RemoveIllegalXMLCharacters(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Sub SimpleNode(ByRef p0 As XmlWriter, ByVal p1 As String, ByVal p2 As String)
        Throw New NotImplementedException()
    End Sub
    Public Shared TT_DATE_FORMAT As String
    Public Shared Sub WriteAttribute(ByVal p0 As XmlWriter, ByVal p1 As String, ByVal p2 As String)
        Throw New NotImplementedException()
    End Sub
    Public Shared Function WriteXMLDate(ByVal p0 As Date) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function XMLEscape(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Shared Function XMLUnEscape(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
End Class
