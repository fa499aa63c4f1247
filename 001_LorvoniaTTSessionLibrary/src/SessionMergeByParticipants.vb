Imports System.Linq

''' <summary>
''' Merges sessions in which the same questions were asked to different groups: one question list
''' (the first session's), every group's responders and responses. A device ID already taken by an
''' earlier session gets a free one (FindFreeDeviceID); participants of the same list (same ID) are
''' joined.
''' </summary>
Public Class SessionMergeByParticipants
    Inherits SessionMerge
    Public Sub New(ByVal sessions As IEnumerable(Of TTSession))
        MyBase.New(sessions)
    End Sub
    Public Sub New(ByVal sessions As IEnumerable(Of TTSession), ByVal courseId As Guid)
        MyBase.New(sessions, courseId)
    End Sub

    ''' <summary>False when the sessions do not hold the same question list (count and type at each place).</summary>
    Public Overrides Function MergeSessions(ByVal workingPath As String) As Boolean
        If Not MyBase.MergeSessions(workingPath) Then Return False
        Dim sources As List(Of TTSession) = _sourceSessions
        Dim first As List(Of TTQuestion) = sources(0).Questions.ToList()
        For Each s As TTSession In sources
            Dim qs As List(Of TTQuestion) = s.Questions.ToList()
            If qs.Count <> first.Count OrElse Enumerable.Range(0, qs.Count).Any(Function(i) qs(i).TPQuestionType <> first(i).TPQuestionType) Then
                _merged = Nothing
                Return False
            End If
        Next
        Dim targets As List(Of TTQuestion) = first.Select(Function(q) CopyQuestion(q)).ToList()
        For i As Integer = 0 To sources.Count - 1
            Dim s As TTSession = sources(i)
            Dim polls As List(Of TTAttendance) = CreateMergedAttendancePolls(s, _merged)
            For Each r As TTResponder In s.Responders.ToList()
                MergeResponder(i, r, FindFreeDeviceID(s, r.DeviceID), polls)
            Next
            For Each p As TTParticipant In s.Participants.ToList()
                MapParticipantDevices(i, p)
                MergeParticipant(i, p, _merged.ParticipantList.FindParticipantByID(p.ID))
            Next
            Dim qs As List(Of TTQuestion) = s.Questions.ToList()
            For j As Integer = 0 To qs.Count - 1
                CopyResponses(qs(j), targets(j))
            Next
        Next
        Return True
    End Function
End Class
