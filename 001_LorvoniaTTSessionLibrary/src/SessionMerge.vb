Imports System.IO
Imports System.Linq

''' <summary>
''' Merges several sessions (as TTSession loaded them) into one new session, MergedSession. The
''' strategies (by participants, by question, by both) override MergeSessions; this class starts
''' the merged session and holds what they share: the device IDs already taken in the merged
''' session (device ID -> index of the source session that took it), the device each source
''' device became, and the carrying over of questions, responses, participants and attendance.
''' </summary>
Public Class SessionMerge
    Public Sub New(ByVal sessions As IEnumerable(Of TTSession))
        Me.New(sessions, Guid.Empty)
    End Sub
    ''' <summary>The sessions to merge, in order; courseId (may be Guid.Empty) goes to the merged session's metadata.</summary>
    Public Sub New(ByVal sessions As IEnumerable(Of TTSession), ByVal courseId As Guid)
        _sourceSessions = If(sessions Is Nothing, New List(Of TTSession), sessions.ToList())
        _courseId = courseId
        takenDeviceIds = New SortedList(Of String, Integer)
        _deviceMaps = _sourceSessions.Select(Function(s) New Dictionary(Of String, String)).ToList()
    End Sub

    Public ReadOnly Property CourseId() As Guid
        Get
            Return _courseId
        End Get
    End Property
    ''' <summary>The session the last MergeSessions built (Nothing before, or after a failed merge).</summary>
    Public ReadOnly Property MergedSession() As TTSession
        Get
            Return _merged
        End Get
    End Property
    ' Protected, so the strategies use them and the accessors reach them on a strategy object too.
    Protected _courseId As Guid
    Protected _merged As TTSession
    Protected _sourceSessions As System.Collections.Generic.List(Of TTSession)
    Protected _tempPath As String
    ''' <summary>Per source session: its device ID -> the device ID it has in the merged session (when different).</summary>
    Private _deviceMaps As List(Of Dictionary(Of String, String))
    Public takenDeviceIds As System.Collections.Generic.SortedList(Of String, Integer)

    ''' <summary>
    ''' For each attendance poll of the original session, a new poll in newSession with the same
    ''' name, start and end (in the original's order).
    ''' </summary>
    Public Function CreateMergedAttendancePolls(ByVal originalSession As TTSession, ByVal newSession As TTSession) As System.Collections.Generic.List(Of TTAttendance)
        Dim result As New List(Of TTAttendance)
        For Each poll As TTAttendance In originalSession.AttendanceList().ToList()
            Dim copy As TTAttendance = newSession.AddAttendance()
            copy.Name = poll.Name
            copy.StartTime = poll.StartTime
            copy.EndTime = poll.EndTime
            result.Add(copy)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The device ID itself when the merged session has not taken it; else the first of
    ''' "ID-1", "ID-2", ... that is neither taken nor a device of the given (source) session.
    ''' </summary>
    Public Function FindFreeDeviceID(ByVal session As TTSession, ByVal deviceId As String) As String
        If Not takenDeviceIds.ContainsKey(deviceId) Then Return deviceId
        Dim n As Integer = 1
        Do
            Dim candidate As String = deviceId & "-" & n.ToString(Globalization.CultureInfo.InvariantCulture)
            If Not takenDeviceIds.ContainsKey(candidate) AndAlso (session Is Nothing OrElse session.Responder(candidate) Is Nothing) Then Return candidate
            n += 1
        Loop
    End Function

    ''' <summary>
    ''' The new responder attended the polls of newAttendanceList (made by CreateMergedAttendancePolls
    ''' from originalSession) that the old responder attended, at the same offsets.
    ''' </summary>
    Public Sub MergeResponderAttendancePolls(ByVal oldResponder As TTResponder, ByVal newResponder As TTResponder, ByVal originalSession As TTSession, ByVal newAttendanceList As System.Collections.Generic.List(Of TTAttendance))
        Dim polls As List(Of TTAttendance) = originalSession.AttendanceList().ToList()
        For i As Integer = 0 To Math.Min(polls.Count, newAttendanceList.Count) - 1
            Dim offset As Long = oldResponder.AttendanceOffset(polls(i))
            If offset >= 0 Then newResponder.AttendanceOffset(newAttendanceList(i)) = offset
        Next
    End Sub

    ''' <summary>
    ''' Starts the merged session in the working folder: the first source's name, description and
    ''' type, marked Merged, the course ID in its metadata, the sources' question files copied to the
    ''' folder. False (and no merged session) with fewer than two sessions, no working path, or a
    ''' file that cannot be copied. The strategies call this first, then merge their way.
    ''' </summary>
    Public Overridable Function MergeSessions(ByVal workingPath As String) As Boolean
        Return StartMerge(workingPath)
    End Function

    Friend Function StartMerge(ByVal workingPath As String) As Boolean
        _merged = Nothing
        takenDeviceIds = New SortedList(Of String, Integer)
        _deviceMaps = _sourceSessions.Select(Function(s) New Dictionary(Of String, String)).ToList()
        If _sourceSessions.Count < 2 OrElse _sourceSessions.Contains(Nothing) OrElse String.IsNullOrEmpty(workingPath) Then Return False
        _tempPath = workingPath
        Try
            Directory.CreateDirectory(workingPath)
            For Each s As TTSession In _sourceSessions
                For Each f As String In s.Questions.SelectMany(Function(q) q.Files.Concat(q.FilesRational)).Distinct()
                    Dim source As String = Path.Combine(s.WorkingDirectory, f)
                    If File.Exists(source) Then File.Copy(source, Path.Combine(workingPath, Path.GetFileName(f)), True)
                Next
            Next
        Catch ex As IOException
            Return False
        Catch ex As UnauthorizedAccessException
            Return False
        End Try
        Dim first As TTSession = _sourceSessions(0)
        Dim merged As New TTSession()
        merged.WorkingDirectory = workingPath
        merged.Name = first.Name
        merged.Description = first.Description
        merged.SessionType = first.SessionType
        merged.Merged = True
        If _courseId <> Guid.Empty Then merged.MetaData = New TTSessionMetaData() With {.CourseID = _courseId, .Name = first.Name}
        _merged = merged
        Return True
    End Function

    ''' <summary>The device ID the source session's device has in the merged session.</summary>
    Friend Function MappedDevice(ByVal sessionIndex As Integer, ByVal deviceId As String) As String
        Dim mapped As String = Nothing
        If _deviceMaps(sessionIndex).TryGetValue(deviceId, mapped) Then Return mapped
        Return deviceId
    End Function

    ''' <summary>
    ''' Puts the source responder into the merged session under deviceId (a new responder gets its
    ''' user data and test state), records the device as taken, and carries its attendance over
    ''' to polls (made for its session by CreateMergedAttendancePolls).
    ''' </summary>
    Friend Function MergeResponder(ByVal sessionIndex As Integer, ByVal source As TTResponder, ByVal deviceId As String, ByVal polls As List(Of TTAttendance)) As TTResponder
        Dim target As TTResponder = _merged.Responder(deviceId)
        If target Is Nothing Then
            If source.FirstName <> "" OrElse source.LastName <> "" OrElse source.UserID <> "" OrElse source.Email <> "" Then
                target = _merged.AddResponder(deviceId, source.FirstName, source.LastName, source.UserID, source.Email)
            Else
                target = _merged.AddResponder(deviceId)
            End If
            target.TestState = source.TestState
        End If
        If Not takenDeviceIds.ContainsKey(deviceId) Then takenDeviceIds.Add(deviceId, sessionIndex)
        If source.DeviceID <> deviceId Then _deviceMaps(sessionIndex)(source.DeviceID) = deviceId
        MergeResponderAttendancePolls(source, target, _sourceSessions(sessionIndex), polls)
        Return target
    End Function

    ''' <summary>Gives each device of the source participant that has no responder in its session a free ID, recorded as MergeResponder records a responder's.</summary>
    Friend Sub MapParticipantDevices(ByVal sessionIndex As Integer, ByVal source As TTParticipant)
        Dim s As TTSession = _sourceSessions(sessionIndex)
        For Each d As String In source.DeviceIDs.Where(Function(x) s.Responder(x) Is Nothing).ToList()
            Dim id As String = FindFreeDeviceID(s, d)
            takenDeviceIds.Add(id, sessionIndex)
            If id <> d Then _deviceMaps(sessionIndex)(d) = id
        Next
    End Sub

    ''' <summary>
    ''' Puts the source participant on the merged participant list: into existing when given, else
    ''' as a new participant with its values (and its ID when free); either way with its devices
    ''' as the merged session knows them.
    ''' </summary>
    Friend Sub MergeParticipant(ByVal sessionIndex As Integer, ByVal source As TTParticipant, ByVal existing As TTParticipant)
        Dim list As TTParticipantList = _merged.ParticipantList
        If existing Is Nothing Then
            If source.ParticipantList IsNot Nothing Then list.MergeHeaders(source.ParticipantList)
            Dim keepId As Boolean = list.FindParticipantByID(source.ID) Is Nothing
            existing = list.AddParticipant()
            For Each name As String In source.ValueNames
                If name <> TTParticipantList.DEVICE_ID Then existing.Value(name) = source.Value(name)
            Next
            If keepId Then existing.ID = source.ID
        End If
        For Each d As String In source.DeviceIDs
            existing.AddDevice(MappedDevice(sessionIndex, d))
        Next
    End Sub

    ''' <summary>Adds a copy of the source question (its GUID, no responses) at the end of the merged session.</summary>
    Friend Function CopyQuestion(ByVal source As TTQuestion) As TTQuestion
        Dim q As TTQuestion = _merged.CopyQuestion(source)
        q.GUID = source.GUID
        Return q
    End Function

    ''' <summary>Adds the source question's responses to the merged question, each under its device's merged ID.</summary>
    Friend Sub CopyResponses(ByVal source As TTQuestion, ByVal target As TTQuestion)
        Dim index As Integer = _sourceSessions.IndexOf(source.Parent)
        For Each r As TTResponse In source.Responses.ToList()
            If r.DeviceID = "" Then
                target.AddAnonymousResponse("", r.RawResponse, r.Time)
            Else
                target.AddResponse(If(index < 0, r.DeviceID, MappedDevice(index, r.DeviceID)), r.RawResponse, r.Time)
            End If
        Next
    End Sub
End Class
