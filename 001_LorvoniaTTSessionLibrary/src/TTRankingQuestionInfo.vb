Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTRankingQuestionInfo
    Public Shared Function Create(ByVal p0 As System.Xml.XmlReader, ByVal p1 As TTRankingData) As TTRankingQuestionInfo
        Throw New NotImplementedException()
    End Function
    Public Criteria As Integer
    Public FirstItem As TTRankingItem
    Public GUID As String
    Public Shared Function Load(ByVal p0 As System.Xml.XmlReader, ByVal p1 As TTRankingData) As System.Collections.Generic.List(Of TTRankingQuestionInfo)
        Throw New NotImplementedException()
    End Function
    Public Sub Save(ByVal p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Shared Sub Save(ByVal p0 As System.Xml.XmlWriter, ByVal p1 As System.Collections.Generic.List(Of TTRankingQuestionInfo))
        Throw New NotImplementedException()
    End Sub
    Public SecondItem As TTRankingItem
End Class
