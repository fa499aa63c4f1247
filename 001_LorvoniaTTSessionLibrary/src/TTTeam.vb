Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTTeam
    Public ReadOnly Property ParticipantCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participants() As System.Collections.Generic.IEnumerable(Of TTParticipant)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal p0 As Integer) As TTParticipant
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property TeamName() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Function AddParticipant(ByVal p0 As TTParticipant) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function GetResults(ByVal p0 As TTQuestion) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function GetTeamMVP() As TTParticipant
        Throw New NotImplementedException()
    End Function
    Public Function GetTeamMVP(ByVal p0 As TTQuestion) As TTParticipant
        Throw New NotImplementedException()
    End Function
    Public Function InsertParticipantAtIndex(ByVal p0 As TTParticipant, ByVal p1 As Integer) As Boolean
        Throw New NotImplementedException()
    End Function
    Public oParent As TTSession
    Public oParticipants As System.Collections.Generic.List(Of TTParticipant)
    Public Function RemoveParticipant(ByVal p0 As TTParticipant) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function RemoveParticipantAtIndex(ByVal p0 As Integer) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function ResponseCountForQuestion(ByVal p0 As TTQuestion) As Integer
        Throw New NotImplementedException()
    End Function
    Public sTeamName As String
    Public Function TeamScore(ByVal p0 As Boolean) As Double
        Throw New NotImplementedException()
    End Function
    Public Function TeamScoreForQuestion(ByVal p0 As TTQuestion, ByVal p1 As Boolean) As Double
        Throw New NotImplementedException()
    End Function
    Public Function TeamScoreForQuestions(ByVal p0 As System.Collections.Generic.List(Of TTQuestion)) As Double
        Throw New NotImplementedException()
    End Function
End Class
