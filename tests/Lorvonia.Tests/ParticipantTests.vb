' Exercises the participant roster and the objects built on it. These are the participant list
' with its headers, devices, XML persistence and on-the-fly registration, plus session responders,
' teams, demographic groupings and feedback text rendered as RTF. NewList returns a list and sets
' an accessor over it through ByRef, and Person adds a participant with a device and an optional
' first name and user ID. AnsweredQuestion sets up a session-owned single-response question that
' D1 answers correctly and D2 does not. The responder, team and demographic tests rely on it for
' their scores and groups.
Imports System.IO
Imports System.Text
Imports System.Xml

Public Class ParticipantTests
    ''' <summary>
    ''' Returns the plain list and sets l to an accessor over the same object; tests that need only
    ''' the accessor discard the return value.
    ''' </summary>
    Private Shared Function NewList(ByRef l As TTParticipantList_Accessor) As TTParticipantList
        Dim list As New TTParticipantList()
        l = TTParticipantList_Accessor.AttachShadow(list)
        Return list
    End Function

    Private Shared Function Person(ByVal l As TTParticipantList_Accessor, ByVal device As String, Optional ByVal first As String = "", Optional ByVal user As String = "") As TTParticipant
        Dim p As TTParticipant = l.AddParticipant()
        p.DeviceID = device
        ' An empty string means leave the field unset, so this helper cannot assign an empty first
        ' name or user ID.
        If first <> "" Then p.FirstName = first
        If user <> "" Then p.UserID = user
        Return p
    End Function

    ''' <summary>A session with one single-response question (A correct) answered by D1 (A) and D2 (B).</summary>
    Private Shared Function AnsweredQuestion(ByVal session As TTSession) As TTQuestion
        ' The question belongs to the session, which is how TTResponder and TTTeam in the later
        ' tests reach its responses. Letter keys are used, and answer A is the Correct one.
        Dim q As MultiChoiceQuestion = CType(TTSession_Accessor.AttachShadow(session).AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
        q.AddAnswer("4", TTValueType.Correct)
        q.AddAnswer("5")
        q.AddResponse("D1", "A", DateTime.Now)
        q.AddResponse("D2", "B", DateTime.Now)
        Return q
    End Function

    <Fact>
    Public Sub ParticipantListAddsFindsRemovesAndRaisesEvents()
        Dim l As TTParticipantList_Accessor = Nothing
        Dim list As TTParticipantList = NewList(l)
        Dim added As New List(Of TTParticipant), removed As New List(Of TTParticipant), changed As New List(Of TTParticipant)
        ' The handlers record the participant from each event, so the test can check which events
        ' fired and in what order.
        AddHandler list.AddedParticipant, Sub(p) added.Add(p)
        AddHandler list.RemovedParticipant, Sub(p) removed.Add(p)
        AddHandler list.ParticipantInfoChanged, Sub(p) changed.Add(p)
        Dim a As TTParticipant = Person(l, "D1", "Ann", "ann")
        a.LastName = "Lee"
        ' InsertParticipant(0) places b ahead of a, so index 0 is b while the device lookup still
        ' finds a.
        Dim b As TTParticipant = l.InsertParticipant(0)
        b.DeviceID = "D2"
        b.Email = "b@x.org"
        Assert.Equal(2, l.Count)
        Assert.Same(b, l.Participants(0))
        Assert.Same(a, l.Participants("D1"))
        Assert.Null(l.Participants("D9"))
        ' The email and display-name lookups ignore case, and the display name combines the first
        ' and last names.
        Assert.Same(a, l.FindParticipantByUserID("ann"))
        Assert.Same(b, l.FindParticipantByEmail("B@X.ORG"))
        Assert.Same(a, l.FindParticipantByDisplayName("ann lee"))
        Assert.Same(a, l.FindParticipantByID(a.ID))
        ' AddedParticipant fires once per participant in creation order, and setting a's fields
        ' raises ParticipantInfoChanged.
        Assert.Equal({a, b}, added.ToArray())
        Assert.Contains(a, changed)
        ' Removing a participant that is already gone returns False and raises no second event.
        Assert.True(list.RemoveParticipant(b))
        Assert.False(list.RemoveParticipant(b))
        Assert.Equal({b}, removed.ToArray())
        Assert.Null(l.Participants("D2"))
        Assert.True(l.HasUserInformation)
        ' Clear raises RemovedParticipant for the remaining participant, which brings the event
        ' count to two.
        l.Clear()
        Assert.Equal(0, l.Count)
        Assert.Equal(2, removed.Count)
    End Sub

    <Fact>
    Public Sub HeadersAreUniqueRenamedMovedAndRemovedWithTheirValues()
        Dim l As TTParticipantList_Accessor = Nothing
        NewList(l)
        ' AddHeader("firstname") returns the header already added for FIRST_NAME instead of adding
        ' a duplicate. That standard header displays as "First Name", while an unknown name such
        ' as "Room 2" displays unchanged.
        Dim first As TTParticipantHeader = l.AddHeader(TTParticipantList_Accessor.FIRST_NAME)
        Assert.Same(first, l.AddHeader("firstname"))
        Dim h As TTParticipantHeader_Accessor = TTParticipantHeader_Accessor.AttachShadow(first)
        Assert.True(h.Standard)
        Assert.Equal("First Name", h.DisplayName)
        Assert.Equal("Room 2", TTParticipantHeader_Accessor.LookupDisplayHeader("Room 2"))
        l.AddHeader("Section")
        Dim p As TTParticipant = Person(l, "D1")
        p.Value("Section") = "North"
        ' RenameHeader matches the old name without regard to case and moves each participant's
        ' value to the new name, so the old name then reads as "".
        l.RenameHeader("section", "Room")
        Assert.Equal("North", p.Value("Room"))
        Assert.Equal("", p.Value("Section"))
        ' Moving index 1 to 0 puts Room first and shifts the first-name header to index 1.
        ' FindHeader ignores case and returns -1 when the header is absent.
        l.MoveHeader(1, 0)
        Assert.Equal("Room", l.Headers(0).Name)
        Assert.Equal(-1, l.FindHeader("Nope"))
        Assert.Equal(1, l.FindHeader("FIRSTNAME"))
        ' Removing a header also drops every participant's value for it.
        l.RemoveHeader("Room")
        Assert.False(l.HeaderExists("Room"))
        Assert.Equal("", p.Value("Room"))
        Dim group As TTParticipantHeader_Accessor = TTParticipantHeader_Accessor.AttachShadow(l.AddGroupHeader("Team", True))
        ' Group choices skip duplicates that differ only in case and skip empty text, which leaves
        ' just Red.
        group.AddChoice("Red")
        group.AddChoice("red")
        group.AddChoice("")
        Assert.Equal(1, group.ChoiceCount)
        Assert.True(group.Group AndAlso group.Team AndAlso Not group.Standard)
        Dim other As New TTParticipantList()
        ' MergeHeaders copies l's headers, group choices included, into the other list.
        TTParticipantList_Accessor.AttachShadow(other).MergeHeaders(l.Target)
        Assert.Equal(2, other.HeaderCount)
        Assert.Equal("Red", other.Header("team").Choice(0))
    End Sub

    <Fact>
    Public Sub ListSavesAndLoadsWholeAndRejectsOtherXml()
        Dim l As TTParticipantList_Accessor = Nothing
        NewList(l)
        l.Name = "Period 1"
        l.LMSSource = "Canvas"
        l.AddHeader(TTParticipantList_Accessor.FIRST_NAME)
        ' The setup gives Load something to restore in each area: a hidden header, group choices,
        ' a second device, a hidden participant and XML-special characters in a name.
        l.AddHeader("Seat").IsHidden = True
        Dim team As TTParticipantHeader = l.AddGroupHeader("Team", True)
        team.AddChoice("Red")
        Dim a As TTParticipant = Person(l, "D1", "Ann & <Co>")
        a.Value("Seat") = "12"
        a.Value("Team") = "Red"
        a.AddDevice("D5")
        a.Hidden = True
        ' The writer is flushed before rewinding, because otherwise its buffered output might not
        ' be in ms yet.
        Dim ms As New MemoryStream()
        Dim w As XmlWriter = XmlWriter.Create(ms)
        l.Save(w)
        w.Flush()
        ms.Position = 0
        Dim copy As TTParticipantList_Accessor = Nothing
        NewList(copy)
        ' Load from a stream returns True on success and restores the GUID, so the copy has the
        ' original's identity.
        Assert.True(copy.Load(ms))
        Assert.Equal(l.GUID, copy.GUID)
        Assert.Equal("Period 1", copy.Name)
        Assert.Equal("Canvas", copy.LMSSource)
        Assert.Equal(3, copy.HeaderCount)
        Assert.True(copy.Header("Seat").IsHidden)
        Assert.True(copy.Header("Team").Team)
        Assert.Equal("Red", copy.Header("Team").Choice(0))
        ' The second device D5 resolves to the same participant, and DeviceIDs keeps D1 first.
        ' Team reads the participant's value under the team header.
        Dim b As TTParticipant = copy.Participants("D5")
        Assert.Equal(a.ID, b.ID)
        Assert.Equal("Ann & <Co>", b.FirstName)
        Assert.Equal("12", b.Value("Seat"))
        Assert.Equal({"D1", "D5"}, b.DeviceIDs.ToArray())
        Assert.True(b.Hidden)
        Assert.Equal("Red", b.Team)
        Dim sb As New StringBuilder()
        w = XmlWriter.Create(sb)
        ' Saving with the name Template and True writes the headers without a Participants
        ' element. Load succeeds only when given the same name, so Nothing fails, and the result
        ' has no participants but all three headers.
        l.Save(w, "Template", True)
        w.Flush()
        Assert.DoesNotContain("<Participants", sb.ToString())
        Dim r As XmlReader = XmlReader.Create(New StringReader(sb.ToString()))
        Assert.False(copy.Load(r, Nothing))
        Assert.True(copy.Load(r, "Template"))
        Assert.Equal(0, copy.Count)
        Assert.Equal(3, copy.HeaderCount)
        ' A different root element, or text that is not XML, makes Load return False rather than
        ' throw.
        Assert.False(copy.Load(New MemoryStream(Encoding.UTF8.GetBytes("<Other/>"))))
        Assert.False(copy.Load(New MemoryStream(Encoding.UTF8.GetBytes("not xml"))))
    End Sub

    <Fact>
    Public Sub DevicesAreAddedOnTheFlyOnlyWhenAllowedAndDuplicatesCleared()
        Dim l As TTParticipantList_Accessor = Nothing
        NewList(l)
        ' CheckAddParticipant creates a participant for an unknown device, marks the list OnTheFly
        ' and returns the same participant on repeat. CanAddParticipant is False for a known or
        ' empty device.
        Dim fly As TTParticipant = l.CheckAddParticipant("D9")
        Assert.Equal("D9", fly.DeviceID)
        Assert.True(l.OnTheFly)
        Assert.Same(fly, l.CheckAddParticipant("D9"))
        Assert.False(l.CanAddParticipant("D9"))
        Assert.False(l.CanAddParticipant(""))
        ' Enforcing the list, or setting a password (which makes IsLocked True), blocks on-the-fly
        ' registration.
        l.EnforceParticipantList = True
        Assert.Null(l.CheckAddParticipant("D10"))
        l.EnforceParticipantList = False
        l.Password = "secret"
        Assert.True(l.IsLocked)
        Assert.Null(l.CheckAddParticipant("D10"))
        l.Password = ""
        Dim a As TTParticipant = Person(l, "D1"), b As TTParticipant = Person(l, "D2"), c As TTParticipant = Person(l, "D7")
        ' Adding D1 to b succeeds once and fails the second time. D1 is then shared by a and b, so
        ' the list is invalid until RemoveDuplicateDeviceRegistrations keeps D1 with a and reports
        ' b under D1.
        Assert.True(b.AddDevice("D1"))
        Assert.False(b.AddDevice("D1"))
        Assert.False(l.IsValid)
        Dim dup = l.RemoveDuplicateDeviceRegistrations()
        Assert.Equal({b}, dup("D1").ToArray())
        Assert.Same(a, l.Participants("D1"))
        Assert.True(l.IsValid)
        a.AddDevice("D7")
        ' After RemoveRegistrationsForDevice, a no longer has D7, while looking up D7 still
        ' returns c, whose DeviceID it is.
        l.RemoveRegistrationsForDevice("D7")
        Assert.False(a.HasDevice("D7"))
        Assert.Same(c, l.Participants("D7"))
        b.AddDevice("D5")
        ' DisassociateFromAllButAssignedDeviceID leaves b with only its own DeviceID, D2.
        l.DisassociateFromAllButAssignedDeviceID(b)
        Assert.Equal({"D2"}, b.DeviceIDs.ToArray())
        ' MakeCopy(True) keeps device assignments and participant IDs. MakeCopy(False) keeps the
        ' same number of participants, but none is found by device.
        Dim kept As TTParticipantList = l.MakeCopy(True), bare As TTParticipantList = l.MakeCopy(False)
        Assert.Equal(a.ID, kept.Participants("D1").ID)
        Assert.Equal(l.Count, bare.Count)
        Assert.Null(bare.Participants("D1"))
        ' The new participant has no device, so StripUnassignedParticipants removes it and the
        ' count returns to four (a, b, c and the on-the-fly D9). After ClearDeviceAssignments all
        ' four are unassigned, and the next strip empties the list.
        l.AddParticipant()
        l.StripUnassignedParticipants()
        Assert.Equal(4, l.Count)
        l.ClearDeviceAssignments()
        Assert.Null(l.Participants("D1"))
        l.StripUnassignedParticipants()
        Assert.Equal(0, l.Count)
    End Sub

    <Fact>
    Public Sub ResponderUserDataStateAttendanceAndParticipantMatching()
        Dim session As New TTSession()
        Dim q As TTQuestion = AnsweredQuestion(session)
        Dim r As TTResponder_Accessor = TTResponder_Accessor.AttachShadow(New TTResponder(session, "D1"))
        r.AddUserData("Ann", "Lee", "ann", "a@x.org")
        Assert.Equal("Ann", r.FirstName)
        Assert.Equal("a@x.org", r.Email)
        ' Receiving messages requires the LoggedIn test state; before it is set,
        ' CanReceiveMessages is False.
        Assert.False(r.CanReceiveMessages)
        r.TestState = TTResponder.TTTestState.LoggedIn
        Assert.True(r.CanReceiveMessages)
        Assert.Null(r.Participant)
        ' UpdateParticipantInfo(False) creates a participant from the user data when none matches
        ' the user ID.
        r.UpdateParticipantInfo(False)
        Assert.Equal("Lee", r.Participant.LastName)
        Assert.Same(r.Participant, session.ParticipantList.FindParticipantByUserID("ann"))
        ' A second responder with the same user ID is attached to that participant as an extra
        ' device. Passing True instead yields a separate participant.
        Dim r2 As New TTResponder(session, "D2")
        r2.AddUserData("", "", "ann", "")
        r2.UpdateParticipantInfo(False)
        Assert.True(session.ParticipantList.FindParticipantByUserID("ann").HasDevice("D2"))
        Dim r3 As New TTResponder(session, "D3")
        r3.AddUserData("", "", "ann", "")
        r3.UpdateParticipantInfo(True)
        Assert.NotSame(r3.Participant, r.Participant)
        ' AttendanceOffset reads -1 for a key that has not been set.
        Assert.Equal(-1, r.AttendanceOffset("poll1"))
        r.AttendanceOffset("poll1") = 30
        Assert.Equal(30, r.AttendanceOffset("poll1"))
        ' ClearVersion and SetVersion return whether anything changed, so clearing with no version
        ' set, or setting the same version twice, gives False.
        Assert.False(r.ClearVersion())
        Dim v As New TTVersion()
        Assert.True(r.SetVersion(v))
        Assert.False(r.SetVersion(v))
        Assert.Same(v, r.Version)
        Assert.True(r.ClearVersion())
        ' D1 answered one question, so the responder has one response, reached by Responses(0) and
        ' ResponseByIndex(0). ClearResponses deletes it from the question as well.
        Assert.Equal(1, r.ResponseCount)
        Assert.Same(q.Responses("D1"), r.Responses(0))
        Assert.Same(q.Responses("D1"), r.ResponseByIndex(0))
        r.ClearResponses()
        Assert.Equal(0, r.ResponseCount)
        Assert.Null(q.Responses("D1"))
    End Sub

    <Fact>
    Public Sub TeamMembersScoresAndMvp()
        Dim session As New TTSession()
        Dim q As TTQuestion = AnsweredQuestion(session)
        Dim l As TTParticipantList_Accessor = TTParticipantList_Accessor.AttachShadow(session.ParticipantList)
        Dim a As TTParticipant = Person(l, "D1"), b As TTParticipant = Person(l, "D2"), c As TTParticipant = Person(l, "D3")
        Dim t As TTTeam_Accessor = TTTeam_Accessor.AttachShadow(New TTTeam("Red", session))
        ' AddParticipant refuses a duplicate and Nothing. InsertParticipantAtIndex refuses index 9
        ' but accepts 0, which puts c first.
        Assert.True(t.AddParticipant(a))
        Assert.False(t.AddParticipant(a))
        Assert.False(t.AddParticipant(Nothing))
        Assert.False(t.InsertParticipantAtIndex(b, 9))
        Assert.True(t.InsertParticipantAtIndex(c, 0))
        Assert.True(t.AddParticipant(b))
        Assert.Same(c, t.Participants(0))
        ' D1 answered correctly and D2 did not, so a earns more than b; c has no response.
        Dim pa As Double = q.Responses("D1").Points, pb As Double = q.Responses("D2").Points
        Assert.True(pa > pb)
        Assert.Equal(2, t.ResponseCountForQuestion(q))
        ' With False the team score divides the points by the number of members who answered (2),
        ' and with True it divides by all members (3). The question-list and whole-session scores
        ' also divide by the 2 who answered here.
        Assert.Equal((pa + pb) / 2, t.TeamScoreForQuestion(q, False))
        Assert.Equal((pa + pb) / 3, t.TeamScoreForQuestion(q, True))
        Assert.Equal((pa + pb) / 2, t.TeamScoreForQuestions(New List(Of TTQuestion) From {q}))
        Assert.Equal((pa + pb) / 2, t.TeamScore(False))
        ' The MVP is a, the member with the highest points, both for the question and overall.
        Assert.Same(a, t.GetTeamMVP(q))
        Assert.Same(a, t.GetTeamMVP())
        Assert.False(t.RemoveParticipantAtIndex(5))
        Assert.True(t.RemoveParticipant(c))
        Assert.Equal(2, t.ParticipantCount)
        ' An empty team scores 0 with True rather than dividing by zero, and it has no MVP.
        Assert.Equal(0, New TTTeam("Empty", session).TeamScoreForQuestion(q, True))
        Assert.Null(New TTTeam("Empty", session).GetTeamMVP())
    End Sub

    <Fact>
    Public Sub DemographicsGroupByHeaderOrResponse()
        Dim l As TTParticipantList_Accessor = Nothing
        NewList(l)
        Dim room As TTParticipantHeader = l.AddGroupHeader("Room")
        room.AddChoice("North")
        room.AddChoice("South")
        Dim a As TTParticipant = Person(l, "D1"), b As TTParticipant = Person(l, "D2"), c As TTParticipant = Person(l, "D3")
        ' Values match the header's choices without regard to case, so North and north share a
        ' group. East is not a choice and gets its own group after North and South.
        a.Value("Room") = "North"
        b.Value("Room") = "north"
        c.Value("Room") = "East"
        Assert.True(l.HasDemographics)
        ' Looking up a demographic by header name ignores case.
        Dim d As TTDemographic_Accessor = TTDemographic_Accessor.AttachShadow(l.Demographic("room"))
        Assert.Equal(TTDemographic.TTDemographicType.ParticipantListHeader, d.DemographicType)
        Assert.Equal({"North", "South", "East"}, Enumerable.Range(0, d.GroupCount).Select(Function(i) d.GroupName(i)).ToArray())
        Assert.Equal({a, b}, d.GroupList("NORTH").ToArray())
        ' South has no members, and an unknown group name returns Nothing.
        Assert.Empty(d.GroupList(1))
        Assert.Null(d.GetGroup("West"))
        ' The selection survives RefreshData(False), and the option's text shows the member count
        ' in parentheses.
        d.DemographicGroupOptions("East").IsSelected = True
        d.RefreshData(False)
        Assert.True(d.DemographicGroupOptions(2).IsSelected)
        Assert.Equal("East (1)", d.DemographicGroupOptions(2).ToString())
        ' Renaming a group through GroupName renames its option as well.
        d.GroupName(2) = "Far East"
        Assert.Equal("Far East", d.DemographicGroupOptions(2).Name)
        Dim l1 As New List(Of TTParticipant) From {a, b}, l2 As New List(Of TTParticipant) From {b, c}
        ' MergeInclusive is the union in first-seen order and MergeExclusive is the intersection.
        ' A first list of Nothing makes MergeExclusive return the second list.
        Assert.Equal({a, b, c}, TTDemographic_Accessor.MergeInclusive(l1, l2).ToArray())
        Assert.Equal({b}, TTDemographic_Accessor.MergeExclusive(l1, l2).ToArray())
        Assert.Equal({b, c}, TTDemographic_Accessor.MergeExclusive(Nothing, l2).ToArray())
        Dim session As New TTSession()
        Dim q As TTQuestion = AnsweredQuestion(session)
        Dim people As New List(Of TTParticipant) From {a, b, c}
        ' Built from a question with False, the demographic has a group for each reported response
        ' plus Correct and Incorrect groups. Built with True, it has just two groups here.
        Dim byAnswer As TTDemographic_Accessor = TTDemographic_Accessor.AttachShadow(TTDemographic_Accessor.MakeDemographic(people, q, False))
        Assert.Equal({a}, byAnswer.GroupList(q.Responses("D1").ReportResponse).ToArray())
        Assert.Equal({a}, byAnswer.GroupList(TTDemographic.CorrectGroup).ToArray())
        Assert.Equal({b}, byAnswer.GroupList(TTDemographic.IncorrectGroup).ToArray())
        Dim plain As TTDemographic = TTDemographic_Accessor.MakeDemographic(people, q, True)
        Assert.Equal(2, plain.GroupCount)
        ' HasSameOrigin is True for two demographics made from the same question and False against
        ' one made from a header.
        Assert.True(byAnswer.HasSameOrigin(plain))
        Assert.False(byAnswer.HasSameOrigin(l.Demographic("Room")))
    End Sub

    <Fact>
    Public Sub UserFeedbackIsFormattedAsSafeRtf()
        Dim l As TTParticipantList_Accessor = Nothing
        NewList(l)
        Dim p As TTParticipant = Person(l, "D1", "Ann", "ann")
        Dim time As New DateTime(2026, 1, 2, 9, 5, 0)
        Assert.Equal("a\{b\}\\c\line \u233?", TTUserFeedback_Accessor.MakeRTFSafe("a{b}\c" & vbCrLf & "é"))
        ' The feedback text is a bold header naming the participant by the chosen display field,
        ' with the time as HH:mm:ss, followed by the escaped message. Each part ends with \par.
        Dim rtf As String = TTUserFeedback_Accessor.DisplayFeedbackRTF(p, TTUserFeedback.FeedbackDisplay.NAME, time, "Hi {x}")
        Assert.Equal("{\b Feedback from Name Ann (09:05:00)}\par Hi \{x\}\par ", rtf)
        ' The message and device-ID variants follow the same header pattern, while DisplayQuestion
        ' returns plain text with no RTF markup.
        Assert.Contains("Message to User ID ann", TTUserFeedback_Accessor.DisplayMessageRTF(p, TTUserFeedback.FeedbackDisplay.USER_ID, time, "ok"))
        Assert.Contains("Feedback from Device ID D7", TTUserFeedback_Accessor.DisplayFeedbackWithDeviceIdRTF("D7", TTUserFeedback.FeedbackDisplay.NAME, time, "ok"))
        Assert.Equal("Question from Device ID D1", TTUserFeedback_Accessor.DisplayQuestion(TTUserFeedback.FeedbackDisplay.DEVICE_ID, "D1"))
    End Sub
End Class
