Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTVersion
    Implements ITTQuestionList
    Public ReadOnly Property ActiveParticipants() As IEnumerable(Of TTParticipant) Implements ITTQuestionList.ActiveParticipants
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ActiveParticipantsCount() As Integer Implements ITTQuestionList.ActiveParticipantsCount
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AverageCalculatedScore() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AveragePerformanceScore() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AverageResponseCountPerResponder() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AverageScore() As Double Implements ITTQuestionList.AverageScore
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property BaseSession() As TTSession Implements ITTQuestionList.BaseSession
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property CalculatedPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Code() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property HasResponses() As Boolean Implements ITTQuestionList.HasResponses
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HighestResponseCount() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsMasterList() As Boolean Implements ITTQuestionList.IsMasterList
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Narratives() As List(Of TTNarrative) Implements ITTQuestionList.Narratives
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Narratives(ByVal p0 As Integer) As TTNarrative Implements ITTQuestionList.Narratives
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ParticipantCount() As Integer Implements ITTQuestionList.ParticipantCount
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participants() As IEnumerable(Of TTParticipant) Implements ITTQuestionList.Participants
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal p0 As Integer) As TTParticipant Implements ITTQuestionList.Participant
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal p0 As String) As TTParticipant Implements ITTQuestionList.Participant
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property PerformancePoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property QuestionCount() As Integer Implements ITTQuestionList.QuestionCount
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property QuestionCount(ByVal p0 As TTQuestionType) As Integer Implements ITTQuestionList.QuestionCount
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property QuestionCountByType(ByVal p0 As TTQuestionType) As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property QuestionListType() As ITTQuestionList.TTQuestionListType Implements ITTQuestionList.QuestionListType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Questions() As IEnumerable(Of TTVersionedQuestion)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Questions(ByVal p0 As Integer) As TTVersionedQuestion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Responders() As IEnumerable(Of TTResponder)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property TTQuestion() As IEnumerable(Of ITTQuestion) Implements ITTQuestionList.Questions
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property TTQuestion(ByVal p0 As Integer) As ITTQuestion Implements ITTQuestionList.Question
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property TTQuestion(ByVal p0 As String) As ITTQuestion Implements ITTQuestionList.Question
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property VersionName() As String Implements ITTQuestionList.Text
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _questions As List(Of TTVersionedQuestion)
    Private _responders As List(Of TTResponder)
    Private _Session As TTSession
    Public Function AddQuestion(ByVal p0 As TTQuestion) As TTVersionedQuestion
        Throw New NotImplementedException()
    End Function
    Public Function AddQuestion(ByVal p0 As TTVersionedQuestion) As TTVersionedQuestion
        Throw New NotImplementedException()
    End Function
    Public Function AddQuestionLimited(ByVal p0 As TTQuestion, ByVal p1 As Integer, ByVal p2 As TTSession) As TTVersionedQuestion
        Throw New NotImplementedException()
    End Function
    Public Function BuildDemographics() As List(Of TTDemographic) Implements ITTQuestionList.BuildDemographics
        Throw New NotImplementedException()
    End Function
    Public Function ContainsQuestion(ByVal p0 As ITTQuestion) As Boolean Implements ITTQuestionList.ContainsQuestion
        Throw New NotImplementedException()
    End Function
    Public Sub GetDemographicsFromParticipantList(ByRef p0 As List(Of TTDemographic))
        Throw New NotImplementedException()
    End Sub
    Public Sub GetDemographicsFromQuestions(ByRef p0 As List(Of TTDemographic))
        Throw New NotImplementedException()
    End Sub
    Public Function IndexOf(ByVal p0 As TTQuestion) As Integer
        Throw New NotImplementedException()
    End Function
    Public Sub Load(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadQuestion(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadQuestionList(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub MakeDirty() Implements ITTQuestionList.MakeDirty
        Throw New NotImplementedException()
    End Sub
    Public Sub MoveQuestion(ByVal p0 As Integer, ByVal p1 As Integer) Implements ITTQuestionList.MoveQuestion
        Throw New NotImplementedException()
    End Sub
    Public Function Randomize(ByVal p0 As Boolean, ByVal p1 As Boolean) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub Save(ByRef p0 As XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveQuestions(ByRef p0 As XmlWriter)
        Throw New NotImplementedException()
    End Sub
End Class
