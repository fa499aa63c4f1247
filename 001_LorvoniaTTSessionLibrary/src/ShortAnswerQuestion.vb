Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class ShortAnswerQuestion
    Inherits TTQuestion
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IsCaseSensitive() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overrides ReadOnly Property IsGraded() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IsWordCloud() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property KeywordCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Keywords() As IEnumerable(Of String)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Keywords(ByVal p0 As Integer) As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property MaxPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _keywords As List(Of String)
    Public Sub AddKeyword(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Function AddResponse(ByVal p0 As String, ByVal p1 As String, ByVal p2 As DateTime) As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Sub ClearKeywords()
        Throw New NotImplementedException()
    End Sub
    Public Function GetMatchCount(ByVal p0 As TTResults) As Integer
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults() As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults(ByVal p0 As ICollection(Of TTParticipant)) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function InternalScore(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
    Public Overrides Sub Load(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadKeywords(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub RemoveKeyword(ByVal p0 As Integer)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Sub Save(ByRef p0 As XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SetKeywords(ByVal p0 As String())
        Throw New NotImplementedException()
    End Sub
End Class
