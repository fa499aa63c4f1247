Imports System.Linq

''' <summary>
''' Merges sessions in which the same people answered different questions: the questions of all
''' sessions one after another (a question several sessions share, by GUID, once, with the
''' responses of all), the responders and participants joined by device ID.
''' </summary>
Public Class SessionMergeByQuestion
    Inherits SessionMerge
    Public Sub New(ByVal sessions As IEnumerable(Of TTSession))
        MyBase.New(sessions)
    End Sub
    Public Sub New(ByVal sessions As IEnumerable(Of TTSession), ByVal courseId As Guid)
        MyBase.New(sessions, courseId)
    End Sub

    ''' <summary>
    ''' Joins the sessions' responders by device ID into the merged session (with their attendance
    ''' polls), and their participants: one with a device the merged list already has joins that
    ''' participant.
    ''' </summary>
    Public Sub MergeParticipants()
        For i As Integer = 0 To _sourceSessions.Count - 1
            Dim s As TTSession = _sourceSessions(i)
            Dim polls As List(Of TTAttendance) = CreateMergedAttendancePolls(s, _merged)
            For Each r As TTResponder In s.Responders.ToList()
                MergeResponder(i, r, r.DeviceID, polls)
            Next
            For Each p As TTParticipant In s.Participants.ToList()
                Dim existing As TTParticipant = p.DeviceIDs.Select(Function(d) _merged.ParticipantList.Participants(d)).FirstOrDefault(Function(x) x IsNot Nothing)
                MergeParticipant(i, p, existing)
            Next
        Next
    End Sub

    Public Overrides Function MergeSessions(ByVal workingPath As String) As Boolean
        If Not MyBase.MergeSessions(workingPath) Then Return False
        MergeParticipants()
        MergeQuestions()
        Return True
    End Function

    ''' <summary>One merged question a list of PrepareQuestionList, holding the responses of every question of the list.</summary>
    Friend Sub MergeQuestions()
        For Each same As List(Of TTQuestion) In PrepareQuestionList()
            Dim target As TTQuestion = CopyQuestion(same(0))
            For Each q As TTQuestion In same
                CopyResponses(q, target)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Lines up the sources' questions: one list a merged question, in the order of the sessions
    ''' and of their questions; a question with a GUID already seen joins that question's list.
    ''' </summary>
    Public Function PrepareQuestionList() As System.Collections.Generic.List(Of System.Collections.Generic.List(Of TTQuestion))
        Dim result As New List(Of List(Of TTQuestion))
        Dim byGuid As New Dictionary(Of Guid, List(Of TTQuestion))
        For Each s As TTSession In _sourceSessions
            For Each q As TTQuestion In s.Questions
                Dim same As List(Of TTQuestion) = Nothing
                If Not byGuid.TryGetValue(q.GUID, same) Then
                    same = New List(Of TTQuestion)
                    byGuid.Add(q.GUID, same)
                    result.Add(same)
                End If
                same.Add(q)
            Next
        Next
        Return result
    End Function
End Class
