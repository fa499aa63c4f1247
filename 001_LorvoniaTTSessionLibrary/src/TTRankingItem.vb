Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTRankingItem
    Public Shared Function Create(ByVal p0 As System.Xml.XmlReader) As TTRankingItem
        Throw New NotImplementedException()
    End Function
    Public ID As System.Guid
    Public Shared Function Load(ByVal p0 As System.Xml.XmlReader) As System.Collections.Generic.List(Of TTRankingItem)
        Throw New NotImplementedException()
    End Function
    Public Shared Function LoadText(ByVal p0 As String) As System.Collections.Generic.List(Of TTRankingItem)
        Throw New NotImplementedException()
    End Function
    Public Name As String
    Public Sub Save(ByVal p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Shared Sub Save(ByVal p0 As System.Xml.XmlWriter, ByVal p1 As System.Collections.Generic.List(Of TTRankingItem))
        Throw New NotImplementedException()
    End Sub
    Public Shared Function SaveText(ByVal p0 As System.Collections.Generic.List(Of TTRankingItem)) As String
        Throw New NotImplementedException()
    End Function
    Public X As Double
    Public Y As Double
    Public Z As Double
End Class
