Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class PriorityRankingQuestion
    Inherits MultiChoiceQuestion
    Public Overrides Property ResponseLimit() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property ResponseWeight(ByVal p0 As Integer) As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides Function GetResults() As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults(ByVal p0 As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Throw New NotImplementedException()
    End Function
    Public iaWeights As Integer()
    Public Overrides Sub Load(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Function LoadChild(ByVal p0 As System.Xml.XmlReader) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub LoadWeights(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Shared MaxWeight As Integer
    Public Shared MinWeight As Integer
    Public Overrides Sub Save(ByRef p0 As System.Xml.XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveWeights(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
End Class
