Imports System.Linq

''' <summary>
''' A team of participants in a session (the values of a team column of the participant list).
''' A team's score is the mean score of its members; without includeNonResponders only the members
''' who responded count.
''' </summary>
Public Class TTTeam
    Public Sub New()
    End Sub

    Public Sub New(ByVal teamName As String, ByVal parent As TTSession)
        sTeamName = teamName
        oParent = parent
    End Sub

    Public ReadOnly Property ParticipantCount() As Integer
        Get
            Return oParticipants.Count
        End Get
    End Property
    Public ReadOnly Property Participants() As System.Collections.Generic.IEnumerable(Of TTParticipant)
        Get
            Return oParticipants
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal index As Integer) As TTParticipant
        Get
            Return oParticipants(index)
        End Get
    End Property
    Public ReadOnly Property TeamName() As String
        Get
            Return sTeamName
        End Get
    End Property

    ''' <summary>Adds a member; False for Nothing or a participant already on the team.</summary>
    Public Function AddParticipant(ByVal participant As TTParticipant) As Boolean
        Return InsertParticipantAtIndex(participant, oParticipants.Count)
    End Function

    ''' <summary>The question's results counting only this team's members.</summary>
    Public Function GetResults(ByVal question As TTQuestion) As TTResults
        Return question.GetResults(oParticipants)
    End Function

    ''' <summary>The member with the highest session score (the first of equals); Nothing for an empty team.</summary>
    Public Function GetTeamMVP() As TTParticipant
        Return Best(oParticipants, Function(p) p.Score())
    End Function

    ''' <summary>The member who responded to the question with the most points; Nothing when none responded.</summary>
    Public Function GetTeamMVP(ByVal question As TTQuestion) As TTParticipant
        If question Is Nothing Then Return GetTeamMVP()
        Return Best(oParticipants.Where(Function(p) p.Responses(question).Count > 0), Function(p) p.Score(question))
    End Function

    Private Shared Function Best(ByVal members As IEnumerable(Of TTParticipant), ByVal score As Func(Of TTParticipant, Double)) As TTParticipant
        Dim top As TTParticipant = Nothing
        Dim topScore As Double
        For Each p As TTParticipant In members
            Dim s As Double = score(p)
            If top Is Nothing OrElse s > topScore Then top = p : topScore = s
        Next
        Return top
    End Function

    Public Function InsertParticipantAtIndex(ByVal participant As TTParticipant, ByVal index As Integer) As Boolean
        If participant Is Nothing OrElse oParticipants.Contains(participant) Then Return False
        If index < 0 OrElse index > oParticipants.Count Then Return False
        oParticipants.Insert(index, participant)
        Return True
    End Function

    Public oParent As TTSession
    Public oParticipants As New System.Collections.Generic.List(Of TTParticipant)

    Public Function RemoveParticipant(ByVal participant As TTParticipant) As Boolean
        Return oParticipants.Remove(participant)
    End Function

    Public Function RemoveParticipantAtIndex(ByVal index As Integer) As Boolean
        If index < 0 OrElse index >= oParticipants.Count Then Return False
        oParticipants.RemoveAt(index)
        Return True
    End Function

    ''' <summary>Number of responses the team's members gave to the question.</summary>
    Public Function ResponseCountForQuestion(ByVal question As TTQuestion) As Integer
        Return oParticipants.Sum(Function(p) p.Responses(question).Count)
    End Function

    Public sTeamName As String

    ''' <summary>Mean session score of the members (of those who responded, unless includeNonResponders).</summary>
    Public Function TeamScore(Optional ByVal includeNonResponders As Boolean = False) As Double
        Dim members As List(Of TTParticipant) = oParticipants.Where(Function(p) includeNonResponders OrElse p.ResponseCount > 0).ToList()
        Return If(members.Count = 0, 0, members.Average(Function(p) p.Score()))
    End Function

    ''' <summary>Mean points of the members on the question (of those who responded, unless includeNonResponders).</summary>
    Public Function TeamScoreForQuestion(ByVal question As TTQuestion, Optional ByVal includeNonResponders As Boolean = False) As Double
        Dim members As List(Of TTParticipant) = oParticipants.Where(Function(p) includeNonResponders OrElse p.Responses(question).Count > 0).ToList()
        Return If(members.Count = 0, 0, members.Average(Function(p) p.Score(question)))
    End Function

    ''' <summary>The sum of the team's scores on the questions (members who responded).</summary>
    Public Function TeamScoreForQuestions(ByVal questions As System.Collections.Generic.List(Of TTQuestion)) As Double
        If questions Is Nothing Then Return 0
        Return questions.Sum(Function(q) TeamScoreForQuestion(q, False))
    End Function
End Class
