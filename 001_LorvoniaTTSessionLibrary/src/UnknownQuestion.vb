Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class UnknownQuestion
    Inherits TTQuestion
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _nodeName As String
    Public Overrides Function AddResponse(ByVal p0 As String, ByVal p1 As String, ByVal p2 As DateTime) As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults() As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults(ByVal p0 As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function InternalScore(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
    Public Overrides Sub Load(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Sub Save(ByRef p0 As System.Xml.XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Shared UNKNOWN As String
End Class
