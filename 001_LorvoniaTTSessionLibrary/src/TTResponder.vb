Imports System.Linq

''' <summary>
''' A device that joined a session: its device ID (or anonymous ID), the user data it logged in
''' with, its test state and version, the attendance polls it answered and its responses to the
''' session's questions (keyed by question GUID). The participant it answers for is the one the
''' session's participant list holds for its device.
''' </summary>
Public Class TTResponder
    Public Sub New()
        _deviceID = ""
    End Sub

    Public Sub New(ByVal session As TTSession, ByVal deviceID As String, Optional ByVal anonymous As Boolean = False)
        _session = session
        _deviceID = If(deviceID, "")
        If anonymous Then
            _anonymousIndex += 1
            _anonymousID = XMLTags.kAnonymous & _anonymousIndex.ToString(System.Globalization.CultureInfo.InvariantCulture)
        End If
    End Sub

    ''' <summary>The ID under which an anonymous device's responses are kept ("" for a named device).</summary>
    Public ReadOnly Property AnonymousID() As String
        Get
            Return If(_anonymousID, "")
        End Get
    End Property

    ''' <summary>When the device checked in to the attendance poll (offset from the poll's start); -1 when it did not.</summary>
    Public Property AttendanceOffset(ByVal AttendanceId As String) As Long
        Get
            Dim offset As Long
            If AttendanceId IsNot Nothing AndAlso _attendance.TryGetValue(AttendanceId, offset) Then Return offset
            Return -1
        End Get
        Set(ByVal value As Long)
            If value < 0 Then _attendance.Remove(AttendanceId) Else _attendance(AttendanceId) = value
        End Set
    End Property
    Public Property AttendanceOffset(ByVal AttendancePoll As TTAttendance) As Long
        Get
            Return AttendanceOffset(PollID(AttendancePoll))
        End Get
        Set(ByVal value As Long)
            AttendanceOffset(PollID(AttendancePoll)) = value
        End Set
    End Property
    ''' <summary>Whether the device checked in to the poll; setting True checks it in at offset 0 unless it already was.</summary>
    Public Property Attended(ByVal AttendancePoll As TTAttendance) As Boolean
        Get
            Return _attendance.ContainsKey(PollID(AttendancePoll))
        End Get
        Set(ByVal value As Boolean)
            Dim id As String = PollID(AttendancePoll)
            If Not value Then
                _attendance.Remove(id)
            ElseIf Not _attendance.ContainsKey(id) Then
                _attendance(id) = 0
            End If
        End Set
    End Property

    Private Shared Function PollID(ByVal poll As TTAttendance) As String
        Return poll.Id
    End Function

    ''' <summary>Only a device that logged in (a test state other than Unknown) can be sent messages.</summary>
    Public ReadOnly Property CanReceiveMessages() As Boolean
        Get
            Return _testState <> TTTestState.Unknown
        End Get
    End Property
    ''' <summary>The device's response to the session's current question (Nothing when none).</summary>
    Public ReadOnly Property CurrentResponse() As TTResponse
        Get
            If _session Is Nothing OrElse _session.CurrentQuestion Is Nothing Then Return Nothing
            Return ResponseTo(_session.CurrentQuestion)
        End Get
    End Property
    Public Property DeviceID() As String
        Get
            Return _deviceID
        End Get
        Set(ByVal value As String)
            _deviceID = If(value, "")
        End Set
    End Property
    ''' <summary>The device's place in the device test (order in which devices checked in).</summary>
    Public Property DeviceTestIndex() As Integer
        Get
            Return _deviceTestIndex
        End Get
        Set(ByVal value As Integer)
            _deviceTestIndex = value
        End Set
    End Property
    ''' <summary>How leaderboards show this device (a TTParticipantDisplay); the device ID when the user ID or name is empty.</summary>
    Friend Function DisplayName(ByVal display As Integer) As String
        Select Case CType(display, TTParticipantDisplay)
            Case TTParticipantDisplay.DEVICE_ID : Return DeviceID
            Case TTParticipantDisplay.USER_ID
                Return If(String.IsNullOrEmpty(UserID), DeviceID, UserID)
            Case Else
                Dim n As String = ((If(FirstName, "")) & " " & (If(LastName, ""))).Trim()
                Return If(n = "", DeviceID, n)
        End Select
    End Function
    Public ReadOnly Property Email() As String
        Get
            Return UserValue(Function(u) u.Email, Function(p) p.Email)
        End Get
    End Property
    Public ReadOnly Property FirstName() As String
        Get
            Return UserValue(Function(u) u.FirstName, Function(p) p.FirstName)
        End Get
    End Property
    Public ReadOnly Property LastName() As String
        Get
            Return UserValue(Function(u) u.LastName, Function(p) p.LastName)
        End Get
    End Property
    Public ReadOnly Property UserID() As String
        Get
            Return UserValue(Function(u) u.UserId, Function(p) p.UserID)
        End Get
    End Property

    ''' <summary>The value the device logged in with, else the participant's, else "".</summary>
    Private Function UserValue(ByVal fromUser As Func(Of TTUserData, String), ByVal fromParticipant As Func(Of TTParticipant, String)) As String
        If _userData IsNot Nothing AndAlso Not String.IsNullOrEmpty(fromUser(_userData)) Then Return fromUser(_userData)
        Dim p As TTParticipant = Participant
        Return If(p Is Nothing, "", fromParticipant(p))
    End Function

    ''' <summary>The participant the session's list holds for this device (Nothing when none).</summary>
    Public ReadOnly Property Participant() As TTParticipant
        Get
            If _session Is Nothing OrElse _session.ParticipantList Is Nothing OrElse _deviceID = "" Then Return Nothing
            Return _session.ParticipantList.Participants(_deviceID)
        End Get
    End Property
    ''' <summary>The index-th of the device's responses (in question GUID order).</summary>
    Public ReadOnly Property ResponseByIndex(ByVal index As Integer) As TTResponse
        Get
            RefreshResponses()
            Return _responses.Values(index)
        End Get
    End Property
    Public ReadOnly Property ResponseCount() As Integer
        Get
            RefreshResponses()
            Return _responses.Count
        End Get
    End Property
    Public ReadOnly Property Responses() As System.Collections.Generic.IEnumerable(Of TTResponse)
        Get
            RefreshResponses()
            Return _responses.Values.ToList()
        End Get
    End Property
    ''' <summary>The device's response to the session's question number key (Nothing when it gave none).</summary>
    Public ReadOnly Property Responses(ByVal key As Integer) As TTResponse
        Get
            If _session Is Nothing Then Throw New InvalidOperationException("The responder belongs to no session.")
            Return ResponseTo(_session.Question(key))
        End Get
    End Property

    Private Function ResponseTo(ByVal question As TTQuestion) As TTResponse
        If question Is Nothing Then Return Nothing
        Return question.Responses(If(AnonymousID <> "", AnonymousID, _deviceID))
    End Function

    ''' <summary>Re-reads the device's responses from the session's questions.</summary>
    Private Sub RefreshResponses()
        If _session Is Nothing Then Return
        _responses.Clear()
        For Each q As TTQuestion In _session.Questions
            Dim r As TTResponse = ResponseTo(q)
            If r IsNot Nothing Then _responses(q.GUID.ToString()) = r
        Next
    End Sub

    Public Property TestState() As TTResponder.TTTestState
        Get
            Return _testState
        End Get
        Set(ByVal value As TTResponder.TTTestState)
            _testState = value
        End Set
    End Property
    ''' <summary>The session version the device answers (Nothing for the main question list).</summary>
    Public ReadOnly Property Version() As TTVersion
        Get
            Return _version
        End Get
    End Property
    Private _anonymousID As String
    Private Shared _anonymousIndex As Integer
    Private _attendance As New System.Collections.Generic.SortedList(Of String, Long)
    Private _responses As New System.Collections.Generic.SortedList(Of String, TTResponse)
    Private _session As TTSession
    Private _userData As TTResponder.TTUserData
    Private _version As TTVersion
    Private _deviceID As String
    Private _deviceTestIndex As Integer
    Private _testState As TTTestState

    ''' <summary>Links a responder made without a session to the session that holds it.</summary>
    Friend Sub AttachSession(ByVal session As TTSession)
        If _session Is Nothing Then _session = session
    End Sub

    ''' <summary>Keeps the names, user ID and email the device logged in with.</summary>
    Public Sub AddUserData(ByVal newFirstName As String, ByVal newLastName As String, ByVal newUserData As String, ByVal newEmail As String)
        _userData = New TTUserData() With {.FirstName = If(newFirstName, ""), .LastName = If(newLastName, ""), .UserId = If(newUserData, ""), .Email = If(newEmail, "")}
    End Sub

    ''' <summary>Removes the device's responses from the session's questions.</summary>
    Public Sub ClearResponses()
        RefreshResponses()
        For Each r As TTResponse In _responses.Values.ToList()
            r.Remove()
        Next
        _responses.Clear()
    End Sub

    ''' <summary>Takes the device off its version; False when it had none.</summary>
    Public Function ClearVersion() As Boolean
        If _version Is Nothing Then Return False
        _version = Nothing
        Return True
    End Function

    ''' <summary>Puts the device on a version; False for Nothing or when it is on that version already.</summary>
    Public Function SetVersion(ByVal newVersion As TTVersion) As Boolean
        If newVersion Is Nothing OrElse newVersion Is _version Then Return False
        _version = newVersion
        Return True
    End Function

    ''' <summary>
    ''' Brings the user data the device logged in with onto the session's participant list: the
    ''' participant of the device gets the names, user ID and email that are set; a device without
    ''' one is matched to a participant by user ID (unless ignoreMatching) or added to the list.
    ''' </summary>
    Public Sub UpdateParticipantInfo(Optional ByVal ignoreMatching As Boolean = False)
        If _session Is Nothing OrElse _session.ParticipantList Is Nothing OrElse _userData Is Nothing Then Return
        Dim p As TTParticipant = Participant
        If p Is Nothing Then
            _session.ParticipantList.AddParticipant(Me, ignoreMatching)
            Return
        End If
        If _userData.FirstName <> "" Then p.FirstName = _userData.FirstName
        If _userData.LastName <> "" Then p.LastName = _userData.LastName
        If _userData.UserId <> "" Then p.UserID = _userData.UserId
        If _userData.Email <> "" Then p.Email = _userData.Email
    End Sub

    Public Enum TTTestState
        Unknown
        LoggedIn
        Provisional
        Finalized
    End Enum
    Public Class TTUserData
        Public Email As String
        Public FirstName As String
        Public LastName As String
        Public UserId As String
    End Class
End Class
