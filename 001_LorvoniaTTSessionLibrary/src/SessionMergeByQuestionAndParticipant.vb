Imports System.Linq

''' <summary>
''' Merges sessions that differ in both questions and devices: the questions are lined up as by
''' question, and responders are matched by the person (user ID, else name; a responder with
''' neither by device ID), so one person's answers from different devices come together.
''' </summary>
Public Class SessionMergeByQuestionAndParticipant
    Inherits SessionMergeByQuestion
    Public Sub New(ByVal sessions As IEnumerable(Of TTSession))
        MyBase.New(sessions)
    End Sub
    Public Sub New(ByVal sessions As IEnumerable(Of TTSession), ByVal courseId As Guid)
        MyBase.New(sessions, courseId)
    End Sub

    ''' <summary>The person a responder is: "U:" user ID, else "N:" first and last name, else "D:" device ID (case ignored).</summary>
    Private Shared Function PersonKey(ByVal r As TTResponder) As String
        If r.UserID <> "" Then Return "U:" & r.UserID.ToLowerInvariant()
        Dim name As String = (r.FirstName & " " & r.LastName).Trim()
        If name <> "" Then Return "N:" & name.ToLowerInvariant()
        Return "D:" & r.DeviceID
    End Function

    ''' <summary>
    ''' Puts each source responder into the merged session: onto the responder idLookup holds for
    ''' the same person, else as a new responder under its device ID, or under a free one when
    ''' usedDeviceIds or an earlier session's roster (takenDeviceIds) already holds that ID.
    ''' Participants join the merged participant with the same user ID, else the one holding their
    ''' (merged) device.
    ''' </summary>
    Public Sub MergeParticipants(ByVal idLookup As System.Collections.Generic.SortedList(Of String, TTResponder), ByVal usedDeviceIds As System.Collections.Generic.SortedList(Of String, TTResponder))
        For i As Integer = 0 To _sourceSessions.Count - 1
            Dim s As TTSession = _sourceSessions(i)
            Dim polls As List(Of TTAttendance) = CreateMergedAttendancePolls(s, _merged)
            For Each r As TTResponder In s.Responders.ToList()
                Dim key As String = PersonKey(r)
                Dim target As TTResponder = Nothing
                If idLookup.TryGetValue(key, target) Then
                    MergeResponder(i, r, target.DeviceID, polls)
                Else
                    Dim id As String = If(usedDeviceIds.ContainsKey(r.DeviceID) OrElse takenDeviceIds.ContainsKey(r.DeviceID), FindFreeDeviceID(s, r.DeviceID), r.DeviceID)
                    target = MergeResponder(i, r, id, polls)
                    idLookup.Add(key, target)
                    usedDeviceIds(id) = target
                End If
            Next
            For Each p As TTParticipant In s.Participants.ToList()
                MapParticipantDevices(i, p)
                Dim existing As TTParticipant = If(p.UserID <> "", _merged.ParticipantList.FindParticipantByUserID(p.UserID), Nothing)
                If existing Is Nothing AndAlso p.DeviceID <> "" Then existing = _merged.ParticipantList.Participants(MappedDevice(i, p.DeviceID))
                MergeParticipant(i, p, existing)
            Next
        Next
    End Sub

    Public Overrides Function MergeSessions(ByVal workingPath As String) As Boolean
        If Not StartMerge(workingPath) Then Return False
        MergeParticipants(New SortedList(Of String, TTResponder), New SortedList(Of String, TTResponder))
        MergeQuestions()
        Return True
    End Function
End Class
