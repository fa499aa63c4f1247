' Checks three ways of combining sessions. By participants, the sessions share one question list
' and their people are kept apart. By question, questions with matching GUIDs are lined up for the
' same device IDs. By question and participant, people are matched by user ID across devices.
' NewSession builds yes/no questions, Reloaded pushes a session through save and load, and Merge
' runs MergeSessions into a fresh temporary folder, deletes the folder and reloads the result.
' Further cases reach the shared base class directly for free device IDs, attendance polls,
' refusals and roster-only devices.
Imports System.IO

Public Class SessionMergeTests
    ''' <summary>A session with one yes/no question (answer 1 correct) a text.</summary>
    Private Shared Function NewSession(ByVal ParamArray texts As String()) As TTSession
        Dim s As New TTSession()
        For Each t As String In texts
            Dim q As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
            q.Text = t
            q.AddAnswer("yes", TTValueType.Correct)
            q.AddAnswer("no")
        Next
        Return s
    End Function

    ''' <summary>The session as TTSession saves and loads it back.</summary>
    Private Shared Function Reloaded(ByVal s As TTSession) As TTSession
        Dim copy As New TTSession()
        ' The copy keeps the source's working directory so that file references resolve against
        ' the same folder.
        copy.WorkingDirectory = s.WorkingDirectory
        Assert.True(copy.Load(s.Save(), Nothing))
        Return copy
    End Function

    ''' <summary>Merges into a new temp folder (which must then hold expectedFile); the merged session must save and load back.</summary>
    Private Shared Function Merge(ByVal m As SessionMerge_Accessor, Optional ByVal expectedFile As String = Nothing) As TTSession
        ' A new GUID per call keeps repeated runs from sharing an output folder.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Assert.True(m.MergeSessions(folder))
        If expectedFile IsNot Nothing Then Assert.True(File.Exists(Path.Combine(folder, expectedFile)))
        Directory.Delete(folder, True)
        ' Reloading shows that the merged result survives its own save and load.
        Return Reloaded(m.MergedSession)
    End Function

    Private Shared Function Answer(ByVal s As TTSession, ByVal question As Integer, ByVal device As String) As String
        Dim r As TTResponse = s.Question(question).Responses(device)
        ' Returns Nothing when the device gave no answer to that question.
        Return If(r Is Nothing, Nothing, r.Response)
    End Function

    Private Shared Function Devices(ByVal s As TTSession) As String()
        Return s.Responders.Select(Function(r) r.DeviceID).ToArray()
    End Function

    <Fact>
    Public Sub ByParticipantsJoinsTheGroupsOnOneQuestionList()
        Dim a As TTSession = NewSession("Q1", "Q2")
        a.AddResponder("D1", "Ann", "Lee", "ann", "")
        a.Question(0).AddResponse("D1", "1", Date.Now)
        a.WorkingDirectory = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(a.WorkingDirectory)
        File.WriteAllText(Path.Combine(a.WorkingDirectory, "pic.png"), "image")
        a.Question(0).AddFile("pic.png")
        Dim b As New TTSession()
        ' The second session takes the first one's question list, so both hold the same questions
        ' with the same GUIDs.
        b.LoadQuestionList(a.SaveQuestionList(), Nothing, True)
        b.Question(0).AddResponse("D1", "2", Date.Now)
        b.Question(1).AddResponse("D2", "1", Date.Now)
        Dim course As Guid = Guid.NewGuid()
        Dim m = SessionMergeByParticipants_Accessor.AttachShadow(New SessionMergeByParticipants({Reloaded(a), Reloaded(b)}, course))
        ' The media file attached to the first question must be copied into the output folder.
        Dim merged As TTSession = Merge(m, "pic.png")
        Directory.Delete(a.WorkingDirectory, True)
        Assert.Equal({"Q1", "Q2"}, merged.Questions.Select(Function(q) q.Text))
        Assert.Equal({"pic.png"}, merged.Question(0).Files)
        Assert.Equal(a.Question(0).GUID, merged.Question(0).GUID)
        ' D1 answered in both sessions, so the second one becomes D1-1; D2 appears only once and
        ' keeps its ID.
        Assert.Equal({"D1", "D1-1", "D2"}, Devices(merged))
        Assert.Equal("Ann", merged.Responder("D1").FirstName)
        Assert.Equal("1", Answer(merged, 0, "D1"))
        Assert.Equal("2", Answer(merged, 0, "D1-1"))
        Assert.Equal("1", Answer(merged, 1, "D2"))
        ' Only D2 answered Q2, and only in the second session.
        Assert.Equal(1, merged.Question(1).ResponseCount)
        Assert.True(merged.Merged)
        Assert.Equal(course, merged.MetaData.CourseID)
        Assert.Equal(course, m.CourseId)
    End Sub

    <Fact>
    Public Sub ByQuestionLinesUpTheQuestionsOfTheSamePeople()
        Dim a As TTSession = NewSession("Q1")
        a.Question(0).AddResponse("D1", "1", Date.Now)
        a.AddAttendance().Name = "Mon"
        Dim ann As TTParticipant = a.ParticipantList.AddParticipant()
        ann.DeviceID = "D1"
        ann.FirstName = "Ann"
        Dim b As TTSession = NewSession("Q2")
        ' Giving the copy the same GUID marks it as the same question as the first session's Q1.
        Dim common As TTQuestion = b.CopyQuestion(a.Question(0))
        common.GUID = a.Question(0).GUID
        b.Question(0).AddResponse("D1", "2", Date.Now)
        b.Question(0).AddResponse("D2", "1", Date.Now)
        common.AddResponse("D2", "2", Date.Now)
        b.AddAttendance().Name = "Tue"
        For Each p As String() In {New String() {"D1", "Ann"}, New String() {"D2", "Bob"}}
            Dim x As TTParticipant = b.ParticipantList.AddParticipant()
            x.DeviceID = p(0)
            x.FirstName = p(1)
        Next
        Dim m = SessionMergeByQuestion_Accessor.AttachShadow(New SessionMergeByQuestion({Reloaded(a), Reloaded(b)}))
        Dim lined = m.PrepareQuestionList()
        ' Questions are grouped by GUID: Q1 from both sessions forms a group of two, and Q2 a
        ' group of one.
        Assert.Equal({2, 1}, lined.Select(Function(l) l.Count))
        Assert.Equal({"Q1", "Q1"}, lined(0).Select(Function(q) q.Text))
        Dim merged As TTSession = Merge(m)
        Assert.Equal({"Q1", "Q2"}, merged.Questions.Select(Function(q) q.Text))
        ' Here the same device ID counts as the same person, so no suffix is added.
        Assert.Equal({"D1", "D2"}, Devices(merged))
        ' On Q1, D1's answer comes from the first session and D2's from the second session's copy.
        Assert.Equal({"1", "2"}, {Answer(merged, 0, "D1"), Answer(merged, 0, "D2")})
        Assert.Equal({"2", "1"}, {Answer(merged, 1, "D1"), Answer(merged, 1, "D2")})
        Assert.Equal({"Ann", "Bob"}, merged.Participants.Select(Function(p) p.FirstName))
        Assert.Equal("Bob", merged.ParticipantList.Participants("D2").FirstName)
        ' Attendance polls of both sessions carry over in session order.
        Assert.Equal({"Mon", "Tue"}, merged.AttendanceList().Select(Function(p) p.Name))
    End Sub

    <Fact>
    Public Sub ByQuestionAndParticipantMatchesPeopleAcrossDevices()
        Dim a As TTSession = NewSession("Q1")
        a.AddResponder("D1", "Ann", "Lee", "ann", "")
        a.AddResponder("D2", "Bob", "Roe", "bob", "")
        a.Question(0).AddResponse("D1", "1", Date.Now)
        a.Question(0).AddResponse("D2", "2", Date.Now)
        Dim b As TTSession = NewSession("Q2")
        ' This user ID differs from the first session's only in case and still matches it, so X9's
        ' answer goes to D1; the second session's D1 shares a user ID with the first session's D2.
        b.AddResponder("X9", "Ann", "Lee", "ANN", "")
        b.AddResponder("D1", "Bob", "Roe", "bob", "")
        b.AddResponder("D2", "Dan", "Poe", "dan", "")
        b.Question(0).AddResponse("X9", "2", Date.Now)
        b.Question(0).AddResponse("D1", "1", Date.Now)
        b.Question(0).AddResponse("D2", "2", Date.Now)
        b.Question(0).AddResponse("D3", "1", Date.Now)
        Dim m = SessionMergeByQuestionAndParticipant_Accessor.AttachShadow(New SessionMergeByQuestionAndParticipant({Reloaded(a), Reloaded(b)}))
        Dim merged As TTSession = Merge(m)
        Assert.Equal({"Q1", "Q2"}, merged.Questions.Select(Function(q) q.Text))
        ' The second session's D2 is a new person whose ID is already taken, so it becomes D2-1;
        ' D3 answered without a responder record and keeps its ID.
        Assert.Equal({"D1", "D2", "D2-1", "D3"}, Devices(merged))
        Assert.Equal({"Ann", "Bob", "Dan"}, {"D1", "D2", "D2-1"}.Select(Function(d) merged.Responder(d).FirstName))
        Assert.Equal({"1", "2"}, {Answer(merged, 0, "D1"), Answer(merged, 0, "D2")})
        ' On Q2, D1 holds X9's "2", D2 holds the second session's D1 answer "1", D2-1 holds its D2
        ' answer "2", and D3 holds its own "1".
        Assert.Equal({"2", "1", "2", "1"}, {"D1", "D2", "D2-1", "D3"}.Select(Function(d) Answer(merged, 1, d)))
        ' The lookups it fills: one responder a person, one a merged device.
        m._merged = New TTSession()
        m.takenDeviceIds = New SortedList(Of String, Integer)
        Dim people As New SortedList(Of String, TTResponder), used As New SortedList(Of String, TTResponder)
        m.MergeParticipants(people, used)
        ' People are keyed by U: plus the user ID, with one key for both spellings of the matched
        ' ID, or by D: plus the device ID when no user ID exists.
        Assert.Equal({"D:D3", "U:ann", "U:bob", "U:dan"}, people.Keys)
        Assert.Equal({"D1", "D2", "D2-1", "D3"}, used.Keys)
        ' Both lookups hold the same responder object for one person.
        Assert.Same(used("D2"), people("U:bob"))
    End Sub

    <Fact>
    Public Sub MergeRefusesWhatItCannotMerge()
        Dim a As TTSession = NewSession("Q1", "Q2")
        Dim m = SessionMergeByParticipants_Accessor.AttachShadow(New SessionMergeByParticipants({a, NewSession("Q1")}))
        ' Question lists of different length are refused, and no merged session is left.
        Assert.False(m.MergeSessions(Path.GetTempPath()))
        Assert.Null(m.MergedSession)
        m = SessionMergeByParticipants_Accessor.AttachShadow(New SessionMergeByParticipants({a, NewSession("Q1", "Q2")}))
        ' An empty target folder is refused; the same merger then succeeds with a real folder.
        Assert.False(m.MergeSessions(""))
        Assert.True(m.MergeSessions(Path.GetTempPath()))
        Dim lone = SessionMergeByQuestion_Accessor.AttachShadow(New SessionMergeByQuestion({a}))
        ' A single session gives nothing to merge.
        Assert.False(lone.MergeSessions(Path.GetTempPath()))
    End Sub

    <Fact>
    Public Sub FindFreeDeviceIdSkipsTakenAndSessionDevices()
        Dim src As New TTSession()
        src.AddResponder("A-1")
        Dim m = SessionMerge_Accessor.AttachShadow(New SessionMerge({src, src}))
        ' "A" is free in both the taken list and the session.
        Assert.Equal("A", m.FindFreeDeviceID(src, "A"))
        m.takenDeviceIds.Add("A", 0)
        ' With "A" taken, suffixes are tried, and A-1 is already a responder in the session, so
        ' A-2 is returned.
        Assert.Equal("A-2", m.FindFreeDeviceID(src, "A"))
        m.takenDeviceIds.Add("A-2", 1)
        Assert.Equal("A-3", m.FindFreeDeviceID(src, "A"))
        ' An empty session holds no A-1, so the first suffix is free.
        Assert.Equal("A-1", m.FindFreeDeviceID(New TTSession(), "A"))
    End Sub

    <Fact>
    Public Sub AttendancePollsAndAttendanceCarryOver()
        Dim src As New TTSession()
        Dim mon As TTAttendance = src.AddAttendance()
        mon.Name = "Mon"
        mon.ClosePolling()
        src.AddAttendance().Name = "Tue"
        Dim r As TTResponder = src.AddResponder("D1")
        r.AttendanceOffset(src.Attendance(1)) = 30
        Dim target As New TTSession()
        Dim m = SessionMerge_Accessor.AttachShadow(New SessionMerge({src, target}))
        ' Each source poll is copied into the target with its name and times but a new Id, and the
        ' returned list matches the target's own poll list.
        Dim polls As List(Of TTAttendance) = m.CreateMergedAttendancePolls(src, target)
        Assert.Equal(polls, target.AttendanceList())
        Assert.Equal({"Mon", "Tue"}, polls.Select(Function(p) p.Name))
        Assert.Equal({mon.StartTime, mon.EndTime}, {polls(0).StartTime, polls(0).EndTime})
        Assert.NotEqual(mon.Id, polls(0).Id)
        Dim nr As TTResponder = target.AddResponder("N1")
        m.MergeResponderAttendancePolls(r, nr, src, polls)
        ' The closed poll the responder did not attend stays unattended, and the offset of 30 on
        ' the second poll moves to the new responder.
        Assert.False(nr.Attended(polls(0)))
        Assert.Equal(30L, nr.AttendanceOffset(polls(1)))
        Dim reloaded As New TTSession()
        Assert.True(reloaded.Load(target.Save(), Nothing))
        ' The offset is stored against the poll Id, so it is found again after a reload.
        Assert.Equal(30L, reloaded.Responder("N1").AttendanceOffset(polls(1).Id))
        Assert.False(reloaded.Responder("N1").Attended(reloaded.Attendance(0)))
    End Sub

    <Fact>
    Public Sub RosterDevicesWithoutResponsesGetAFreeID()
        Dim a As TTSession = NewSession("Q1"), b As TTSession = NewSession("Q1")
        a.Question(0).AddResponse("102", "1", Date.Now)
        a.ParticipantList.AddParticipant().DeviceID = "102"
        Dim nat As TTParticipant = b.ParticipantList.AddParticipant()
        nat.DeviceID = "102"
        nat.UserID = "nat"
        a.ParticipantList.AddParticipant().DeviceID = "105"
        b.Question(0).AddResponse("105", "2", Date.Now)
        b.ParticipantList.AddParticipant().DeviceID = "105"
        ' Both mergers that keep people apart are run on the same pair of sessions.
        For Each m As SessionMerge_Accessor In {SessionMergeByParticipants_Accessor.AttachShadow(New SessionMergeByParticipants({a, b})), SessionMergeByQuestionAndParticipant_Accessor.AttachShadow(New SessionMergeByQuestionAndParticipant({a, b}))}
            Dim merged As TTSession = Merge(m)
            ' The second session's roster rows 102 and 105 collide with the first's, so both
            ' become -1 copies, whether or not they answered.
            Assert.Equal({"102", "105", "102-1", "105-1"}, merged.Participants.Select(Function(p) p.DeviceID))
            ' Questions.Count - 1 reaches the second session's question whether the merger kept
            ' one shared list or appended it.
            Assert.Equal("2", Answer(merged, merged.Questions.Count - 1, "105-1"))
            Assert.True(merged.ParticipantList.IsValid)
        Next
    End Sub
End Class
