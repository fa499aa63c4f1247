' Exercises the session object: the question factory and templates, ordering, copies and repolls,
' versions, responses and scoring, participants, teams and merges, seats, feedback, attendance,
' ranking data, HTML path rewriting, and save and load of whole files and question lists.
' NewSession returns the session and fills an accessor wrapper over the same object, so the code
' can call non-public members and still subscribe to the session's events. TwoQuestionSession adds
' two single-response questions whose correct answers are worth 3 and 2 points, and the scoring
' and team cases build on it. T0 fixes the response and event times.
Imports System.IO

Public Class SessionTests
    ''' <summary>
    ''' The accessor is handed back ByRef because the session itself is the return value; both refer
    ''' to one object.
    ''' </summary>
    Private Shared Function NewSession(ByRef s As TTSession_Accessor) As TTSession
        Dim session As New TTSession()
        s = TTSession_Accessor.AttachShadow(session)
        Return session
    End Function

    <Fact>
    Public Sub ReadmeExample()
        Dim session As New TTSession()
        Dim s As TTSession_Accessor = TTSession_Accessor.AttachShadow(session)
        s.Name = "Week 1"
        Dim q As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
        q.Text = "2 + 2 = ?"
        q.AddAnswer("4", TTValueType.Correct)
        q.AddAnswer("5")
        Dim copy As New TTSession()
        TTSession_Accessor.AttachShadow(copy).Load(s.Save(), Nothing)
        Assert.Equal("2 + 2 = ?", copy.Question(0).Text)
    End Sub

    <Fact>
    Public Sub StateFilesAndQuestionFactory()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = NewSession(s)
        s.FileName = Path.Combine(Path.GetTempPath(), "quiz.tpzx")
        ' Setting FileName splits it into plain name and extension and points WorkingDirectory at
        ' its folder.
        Assert.Equal("quiz", s.PlainFileName)
        Assert.Equal(".tpzx", s.Extension)
        ' TrimEnd and then one appended separator give the expected single trailing separator,
        ' whether or not the temp path already ended with one.
        Assert.Equal(Path.GetTempPath().TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar, session.WorkingDirectory)
        s.WorkingDirectory = "media"
        ' A relative folder gets the trailing separator too.
        Assert.Equal("media" & Path.DirectorySeparatorChar, session.WorkingDirectory)
        Dim added As New List(Of TTQuestion)
        AddHandler session.QuestionAdded, Sub(q) added.Add(q)
        ' Some types share a class: single and multiple response both map to MultiChoiceQuestion,
        ' and both M2M kinds map to M2MQuestion.
        Dim kinds As New Dictionary(Of TTQuestionType, Type) From {
            {TTQuestionType.SingleResponse, GetType(MultiChoiceQuestion)}, {TTQuestionType.MultiResponse, GetType(MultiChoiceQuestion)},
            {TTQuestionType.Matching, GetType(MatchingQuestion)}, {TTQuestionType.PriorityRanking, GetType(PriorityRankingQuestion)},
            {TTQuestionType.M2M, GetType(M2MQuestion)}, {TTQuestionType.M2MLegacy, GetType(M2MQuestion)},
            {TTQuestionType.Numeric, GetType(NumericResponseQuestion)}, {TTQuestionType.ShortAnswer, GetType(ShortAnswerQuestion)},
            {TTQuestionType.Essay, GetType(EssayQuestion)}, {TTQuestionType.HotSpot, GetType(HotSpotQuestion)},
            {TTQuestionType.Unknown, GetType(UnknownQuestion)}}
        For Each kv In kinds
            Dim q As TTQuestion = s.AddQuestion(kv.Key)
            Assert.IsType(kv.Value, q)
            ' Every created question is parented to the session that made it.
            Assert.Same(session, q.Parent)
        Next
        ' Although they share a class, the two choice types keep their own TPQuestionType.
        Assert.Equal(TTQuestionType.MultiResponse, s.Question(1).TPQuestionType)
        Assert.Equal(TTQuestionType.SingleResponse, s.Question(0).TPQuestionType)
        Assert.Equal(kinds.Count, added.Count)
        ' QuestionAdded fires once per question, in the same order as the session's list.
        Assert.Equal(added, session.Questions)
        Assert.True(s.IsDirty)
        ' The session also serves as a question list, which finds questions by index or by GUID
        ' string.
        Dim list As ITTQuestionList_Accessor = s
        Assert.Equal(kinds.Count, list.QuestionCount)
        Assert.Equal(1, list.QuestionCount(TTQuestionType.Essay))
        Assert.Same(added(2), list(2))
        Assert.Same(added(3), list(added(3).GUID.ToString()))
        ' An index past the end returns Nothing rather than throwing.
        Assert.Null(s.Question(99))
        Assert.True(list.ContainsQuestion(added(0)))
        Assert.Same(session, list.BaseSession)
        ' The session is its own master list and its own BaseSession.
        Assert.True(list.IsMasterList)
        s.CurrentQuestion = added(4)
        Assert.Same(added(4), session.CurrentQuestion)
        Assert.Same(added.Last(), s.LastQuestion)
        s.IsReadOnly = True
        Assert.Null(s.AddQuestion(TTQuestionType.Essay)) ' a read-only session takes no questions
    End Sub

    <Fact>
    Public Sub MovesCopiesAndRemovesQuestions()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = NewSession(s)
        Dim a As TTQuestion = s.AddQuestion(TTQuestionType.Essay)
        Dim b As TTQuestion = s.AddQuestion(TTQuestionType.ShortAnswer)
        Dim c As TTQuestion = s.AddQuestion(TTQuestionType.Numeric)
        a.Text = "first"
        ' Moving index 0 to 2 sends the first question to the end: b, c, a.
        s.MoveQuestion(0, 2)
        Assert.Equal(New TTQuestion() {b, c, a}, session.Questions)
        Assert.Equal(2, s.IndexOf(a))
        ' CopyQuestion assigns a new GUID, while ExactCopyQuestion below keeps the original's.
        Dim copy As TTQuestion = s.CopyQuestion(a)
        Assert.Equal("first", copy.Text)
        Assert.NotEqual(a.GUID, copy.GUID)
        Dim exact As TTQuestion = s.ExactCopyQuestion(a)
        Assert.Equal(a.GUID, exact.GUID)
        ' A repoll goes directly after the question it repeats and is found by that question's
        ' GUID, while the original stays findable by its own.
        Dim repoll As TTQuestion = s.PollQuestion(b)
        Assert.Equal(1, s.IndexOf(repoll))
        Assert.Same(repoll, s.FindQuestionByRepollID(b.GUID))
        Assert.Same(b, s.FindQuestionByID(b.GUID))
        Dim removed As New List(Of TTQuestion)
        AddHandler session.QuestionRemoved, Sub(q) removed.Add(q)
        s.CurrentQuestion = c
        ' Removing the current question clears CurrentQuestion and raises QuestionRemoved.
        c.Remove()
        Assert.False(s.ContainsQuestion(c))
        Assert.Null(s.CurrentQuestion)
        ' The exact copy was last, so it is the one removed; six questions minus the two removed
        ' leaves 4.
        Assert.True(s.RemoveLastQuestion())
        Assert.Equal(New TTQuestion() {c, exact}, removed)
        Assert.Equal(4, s.QuestionCount)
    End Sub

    <Fact>
    Public Sub QuestionsFromTemplate()
        Dim s As TTSession_Accessor = Nothing
        NewSession(s)
        Dim plain As MultiChoiceQuestion = Assert.IsType(Of MultiChoiceQuestion)(s.AddQuestionFromTemplate())
        Assert.Equal(4, plain.AnswerCount) ' no template: four choices
        Dim t As New TTQuestionListTemplate()
        t.QuestionType = TTQuestionListTemplate.TTExternalQuestionType.MultipleResponse
        t.NumberOfChoices = 3
        t.CountdownTimer = 30
        s.Template = t
        ' The template supplies the type, the number of choices and the countdown.
        Dim q As MultiChoiceQuestion = Assert.IsType(Of MultiChoiceQuestion)(s.AddQuestionFromTemplate())
        Assert.Equal(3, q.AnswerCount)
        Assert.Equal(TTQuestionType.MultiResponse, q.TPQuestionType)
        Assert.Equal(30, q.CountdownTime)
        ' A type passed in overrides the template's, and true/false gives two answers despite
        ' NumberOfChoices 3.
        Dim tf As MultiChoiceQuestion = Assert.IsType(Of MultiChoiceQuestion)(s.AddQuestionFromTemplate(TTQuestionListTemplate.TTExternalQuestionType.TrueFalse))
        Assert.True(tf.TrueFalse)
        Assert.Equal(2, tf.AnswerCount)
        Assert.IsType(Of NumericResponseQuestion)(s.AddQuestionFromTemplate(TTQuestionListTemplate.TTExternalQuestionType.NumericResponse))
    End Sub

    <Fact>
    Public Sub QuestionListSavesAndLoadsBack()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = NewSession(s)
        s.Name = "Biology"
        ' Tags are split on the given separator.
        s.SetTags("cells; dna", "; ")
        ' The string indexer stores a named value that travels with the question list.
        s("bank") = "ch1"
        Dim n As New TTNarrative()
        n.Title = "Intro"
        n.GUID = Guid.NewGuid()
        s.AddNarrative(n)
        Dim mc As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
        mc.Text = "Which?"
        mc.AddAnswer("yes", TTValueType.Correct)
        mc.AddAnswer("no")
        ' The first question refers to the narrative by its GUID.
        mc.NarrativeGUID = n.GUID
        s.AddQuestion(TTQuestionType.Essay).Text = "Why?"
        Dim g As TTQuestionGroup = s.AddGroup()
        g.Name = "Part 1"
        Dim data As MemoryStream = s.SaveQuestionList()
        Dim l As TTSession_Accessor = Nothing
        Dim loaded As TTSession = NewSession(l)
        Dim counts As New QuestionTypeCounts()
        Assert.True(l.LoadQuestionList(data, counts, False))
        Assert.Equal(2, l.QuestionCount)
        ' The counts object tallies the accepted questions; both load.
        Assert.Equal(2, counts.AllAccepted)
        Dim q0 As MultiChoiceQuestion = Assert.IsType(Of MultiChoiceQuestion)(l.Question(0))
        Assert.Equal("Which?", q0.Text)
        Assert.Equal(2, q0.AnswerCount)
        Assert.True(q0.Answers(0).IsCorrect)
        Assert.Same(loaded, q0.Parent)
        Assert.Equal("Why?", l.Question(1).Text)
        Assert.Equal("Biology", l.Name)
        ' With Nothing as separator, AllTags joins with a comma and a space.
        Assert.Equal("cells, dna", l.AllTags(Nothing))
        Assert.Equal("ch1", l("bank"))
        Assert.Equal("Intro", l.FindNarrative(n.GUID).Title)
        Assert.Equal("Part 1", l.Group(0).Name)
        ' A root other than a question list and text that is not XML both return False instead of
        ' throwing.
        Assert.False(l.LoadQuestionList(New MemoryStream(Text.Encoding.UTF8.GetBytes("<Other/>")), Nothing, False))
        Assert.False(l.LoadQuestionList(New MemoryStream(Text.Encoding.UTF8.GetBytes("no xml")), Nothing, False))
    End Sub

    <Fact>
    Public Sub VersionsAreAddedRenamedReplacedAndRemoved()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = NewSession(s)
        Dim events As New List(Of String)
        AddHandler session.VersionAdded, Sub(v) events.Add("+" & v.Code)
        AddHandler session.VersionChanged, Sub(v) events.Add("~" & v.Code)
        AddHandler session.VersionRemoved, Sub(v) events.Add("-" & v.Code)
        Dim a As TTVersion = s.AddVersion("A")
        ' A duplicate or empty code returns Nothing and raises no event.
        Assert.Null(s.AddVersion("A"))
        Assert.Null(s.AddVersion(""))
        Dim b As TTVersion = s.AddVersion("B")
        Assert.Same(session, a.BaseSession)
        Assert.True(s.ContainsVersion("A"))
        ' Renaming to a code in use fails, while a free code succeeds and raises VersionChanged.
        Assert.False(s.RenameVersion(a, "B"))
        Assert.True(s.RenameVersion(a, "C"))
        Assert.Same(a, s.Version("C"))
        Dim d As New TTVersion(session, "X")
        ' The replacement takes the old version's position and the new code, and it is reported as
        ' a change, not as a removal and an addition.
        Assert.True(s.ReplaceVersion(b, d, "D"))
        Assert.Same(d, s.Version(1))
        Assert.Null(s.Version("B"))
        Dim q As TTQuestion = s.AddQuestion(TTQuestionType.Essay)
        a.AddQuestion(q)
        ' With True, the version's questions are deleted as well; here that is the only question.
        Assert.True(s.RemoveVersion(a, True)) ' its question was in no other version
        Assert.False(s.RemoveVersion(a, False))
        Assert.Equal(0, s.QuestionCount)
        Assert.Equal(1, s.VersionCount)
        ' The refused adds, the failed rename and the failed removal left no trace in the events.
        Assert.Equal(New String() {"+A", "+B", "~C", "~D", "-C"}, events.ToArray())
    End Sub

    <Fact>
    Public Sub SeatsFollowTheLicenceOnly()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = NewSession(s)
        Assert.Equal(0, s.SeatCount)
        s.ActiveSeatCount = 50 ' read from a file: grants nothing
        Assert.Equal(0, s.SeatCount)
        ' Only the runtime count grants seats.
        s.RuntimeSeatCount = 3
        Assert.Equal(3, s.SeatCount)
        s.SetInstructorLicense(New TTParticipant())
        Assert.Equal(3, s.SeatCount) ' no instructor seat was handed out by the licence
        s.MetaData = New TTSessionMetaData()
        ' Assigning metadata leaves the seat count unchanged.
        Assert.Equal(3, s.SeatCount)
        Dim asked As Integer = 0
        AddHandler session.ApplyInstructorLicense, Sub(x) asked += 1
        ' Reapplying raises ApplyInstructorLicense once for this session.
        s.ReapplyInstructorLicenses()
        Assert.Equal(1, asked)
    End Sub
    ''' <summary>
    ''' One fixed UTC instant for every response and event, so that times compare exactly.
    ''' </summary>
    Private Shared ReadOnly T0 As New DateTime(2026, 1, 2, 10, 0, 0, DateTimeKind.Utc)

    <Fact>
    Public Sub WithoutSeatsNoQuestionTypeShowsResultsOrLeaderboards()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = NewSession(s)
        Dim tq As TTQuestion = s.AddQuestion(TTQuestionType.Unknown)
        ' The team question records D1's team answer, and AddToParticipantList then provides the
        ' roster participant used below.
        tq.Team = True
        tq.AddResponse("D1", "Red", T0)
        tq.AddToParticipantList()
        Dim some As New List(Of TTParticipant) From {session.Participants("D1")}
        For Each kind As TTQuestionType In New TTQuestionType() {TTQuestionType.SingleResponse, TTQuestionType.Matching, TTQuestionType.PriorityRanking,
                TTQuestionType.M2M, TTQuestionType.Numeric, TTQuestionType.ShortAnswer, TTQuestionType.Essay, TTQuestionType.HotSpot, TTQuestionType.Unknown}
            Dim q As TTQuestion = s.AddQuestion(kind)
            q.StartTime = T0
            q.AddResponse("D1", "1", T0)
            ' The tallies stay empty, with zero responses and zero counts, despite the answer just
            ' added.
            Assert.Equal(0, q.GetResults().Responses)
            Assert.Equal(0.0, q.GetResults().GetCounts().Sum())
            ' Only the participant count comes back for a given participant list.
            Assert.Equal(1, q.GetResults(some).Participants)
            Assert.Empty(q.GetParticipantLeaderboard(0, TTParticipantDisplay.DEVICE_ID).Results)
            Assert.Empty(q.GetFastestResponders2(0, False, TTParticipantDisplay.DEVICE_ID).Results)
            Assert.Empty(q.GetTeamLeaderboard(0, True, False).Results)
            Assert.Empty(q.GetTeamMVP(0, TTParticipantDisplay.DEVICE_ID, True).Results)
            ' M2M questions keep a separate tally, and it is also all zeros.
            If TypeOf q Is M2MQuestion Then Assert.Equal(0.0, CType(q, M2MQuestion).GetM2MResults().Sum())
        Next
    End Sub

    Private Shared Function TwoQuestionSession(ByRef s As TTSession_Accessor) As TTSession
        Dim session As TTSession = NewSession(s)
        Dim q1 As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
        ' The third argument is the answer's points: 3 and 2 for the correct answers, 0 for the
        ' wrong ones.
        q1.AddAnswer("A", TTValueType.Correct, 3)
        q1.AddAnswer("B", TTValueType.Incorrect, 0)
        Dim q2 As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
        q2.AddAnswer("A", TTValueType.Correct, 2)
        q2.AddAnswer("B", TTValueType.Incorrect, 0)
        Return session
    End Function

    <Fact>
    Public Sub ResponsesScoresAndLeaderboard()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = TwoQuestionSession(s)
        Dim received As Integer = 0, cleared As Integer = 0
        AddHandler session.ResponseReceived, Sub(r) received += 1
        AddHandler session.ResponsesCleared, Sub() cleared += 1
        ' Response "1" picks the first answer, so D1 earns 3, and D2 earns 0 and then 2.
        s.Question(0).AddResponse("D1", "1", T0)
        s.Question(0).AddResponse("D2", "2", T0)
        s.Question(1).AddResponse("D2", "1", T0)
        ' ResponseReceived fires once per response; two devices responded.
        Assert.Equal(3, received)
        Assert.Equal(2, s.ResponderCount)
        Assert.Equal("D1", s.Responder("D1").DeviceID)
        Dim board As TTResults = s.GetParticipantLeaderboard(0, TTParticipantDisplay.DEVICE_ID)
        ' Higher score first: D1 with 3 ahead of D2 with 2.
        Assert.Equal(New String() {"D1", "D2"}, board.Results.Select(Function(r) r.Name).ToArray())
        Assert.Equal(3.0, board.Result(0).Count)
        ' With 1 instead of 0 as the first argument, only one row remains.
        Assert.Single(s.GetParticipantLeaderboard(1, TTParticipantDisplay.DEVICE_ID).Results)
        ' The points of the two correct answers sum to 5; 5 earned over 2 responders is 2.5, which
        ' is 50 % of 5, and 3 responses over 2 responders give 1.5.
        Assert.Equal(5.0, s.TotalPoints)
        Assert.Equal(2.5, s.AverageCalculatedScore)
        Assert.Equal(50.0, s.AverageScore)
        Assert.Equal(1.5, s.AverageResponseCountPerResponder)
        Assert.True(s.HasResponses)
        s.ParticipantList.EnforceParticipantList = True
        Assert.Null(s.AddResponder("D4")) ' not on the enforced list
        s.ParticipantList.EnforceParticipantList = False
        s.AcceptNewDevices = False
        Assert.Null(s.AddResponder("D3")) ' closed to new devices
        Assert.True(s.RemoveResponder("D1"))
        ' Removing a responder also deletes its answers from the questions.
        Assert.Null(s.Question(0).Responses("D1"))
        s.ClearResponses()
        ' ClearResponses raises ResponsesCleared once and leaves no responses.
        Assert.Equal(1, cleared)
        Assert.False(s.HasResponses)
    End Sub

    <Fact>
    Public Sub ParticipantsTeamsAndMerges()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = TwoQuestionSession(s)
        Dim list As TTParticipantList = s.ParticipantList
        ' The group header makes Team a column whose values group participants into teams.
        list.AddGroupHeader("Team", True)
        Dim people As New List(Of TTParticipant)
        For Each row As String() In {New String() {"D1", "Ann", "Red"}, New String() {"D2", "Bob", "Blue"}, New String() {"D3", "Cy", "Blue"}}
            Dim p As TTParticipant = list.AddParticipant()
            p.DeviceID = row(0)
            p.FirstName = row(1)
            p.Value("Team") = row(2)
            people.Add(p)
        Next
        Dim ann As TTParticipant = people(0), bob As TTParticipant = people(1), cy As TTParticipant = people(2)
        s.Question(0).AddResponse("D1", "1", T0)
        s.Question(0).AddResponse("D2", "2", T0)
        s.Question(1).AddResponse("D2", "1", T0)
        s.Question(1).AddResponse("D3", "2", T0)
        ' Scores of 3, 2 and 0 put the three participants in that order.
        Assert.Equal(New TTParticipant() {ann, bob, cy}, s.SortParticipantsByScore(0, Nothing))
        ' Given the second question and 1 as first argument, only one participant remains.
        Assert.Equal(New TTParticipant() {bob}, s.SortParticipantsByScore(1, s.Question(1)))
        Dim cmp = TTSession_Accessor.ParticipantScoreComparer.AttachShadow(New TTSession.ParticipantScoreComparer())
        ' The higher score ranks first, and Nothing sorts after any participant.
        Assert.True(cmp.Compare(ann, bob) < 0)
        Assert.True(cmp.Compare(Nothing, bob) > 0)
        Dim teams As Dictionary(Of String, TTTeam) = s.BuildTeams()
        Assert.Equal(2, teams("Blue").ParticipantCount)
        Dim teamCmp = TTSession_Accessor.TeamScoreComparer.AttachShadow(New TTSession.TeamScoreComparer())
        Assert.True(teamCmp.Compare(teams("Red"), teams("Blue")) < 0) ' 3 against a mean of 1
        Assert.Equal(New String() {"Red", "Blue"}, s.GetTeamLeaderboard(0, True, False).Results.Select(Function(r) r.Name).ToArray())
        Assert.Equal(1.0, s.GetTeamLeaderboard(0, True, False).Result(1).Count) ' Blue: mean of 2 and 0
        s.Question(1).RemoveResponse("D2")
        Assert.Equal(New String() {"Red"}, s.GetTeamLeaderboard(0, False, False).Results.Select(Function(r) r.Name).ToArray()) ' under one point left out
        s.Question(1).AddResponse("D2", "1", T0)
        ' Each MVP row joins the team name with its top scorer's name; for Blue that is the
        ' participant with 2.
        Dim mvp As TTResults = s.GetTeamMVP(0, CInt(TTParticipantDisplay.NAME), False)
        Assert.Equal(New String() {"Red: Ann", "Blue: Bob"}, mvp.Results.Select(Function(r) r.Name).ToArray())
        ' All three roster entries have responded.
        Assert.Equal(3, s.ActiveParticipantsCount)
        ' Cy is Ann: D3's answer to the second question moves to D1, and Cy leaves the list.
        s.MergeParticipantLists(New List(Of List(Of TTParticipant)) From {New List(Of TTParticipant) From {ann, cy}})
        Assert.Equal("2", s.Question(1).Responses("D1").Response)
        Assert.Null(s.Question(1).Responses("D3"))
        Assert.Null(s.Responder("D3"))
        ' The merged-away participant leaves the roster, and the session is flagged as merged.
        Assert.Equal(2, s.ParticipantCount)
        Assert.True(s.Merged)
        ' A device swap: D2's responses go to the new device D9, and Bob gets D9.
        s.MergeResponses("D2", "D9")
        Assert.Equal("1", s.Question(1).Responses("D9").Response)
        ' The roster entry takes the new device ID as well.
        Assert.Equal("D9", bob.DeviceID)
        Assert.Null(s.Responder("D2"))
    End Sub

    <Fact>
    Public Sub SessionFileSavesAndLoadsBackWhole()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = TwoQuestionSession(s)
        s.Name = "Week 2"
        s.AddTag("exam")
        s.Anonymous = False
        Dim ann As TTParticipant = s.ParticipantList.AddParticipant()
        ann.DeviceID = "D1"
        ann.FirstName = "Ann"
        ' A fractional VotingWeight must come back unchanged from the file.
        ann.VotingWeight = 2.5
        s.Question(0).AddResponse("D1", "1", T0)
        s.Question(1).AddResponse("D2", "2", T0)
        s.AddResponder("D2", "Bob", "Berg", "u2", "bob@example.org")
        s.AddVersion("A").AddQuestion(s.Question(0))
        ' The first responder is tied to version A, which holds the first question.
        s.Responder("D1").SetVersion(s.Version("A"))
        Dim n As New TTNarrative()
        n.Title = "Case"
        s.AddNarrative(n)
        s.MetaData = New TTSessionMetaData()
        s.MetaData.Name = "Week 2 grades"
        s.AddGroup().Name = "Part 1"
        Dim rank As New TTRankingData()
        rank.Items.Add(New TTRankingItem() With {.ID = Guid.NewGuid(), .Name = "Item", .X = 1.5})
        s.AddRankingData(rank)
        s.AddAttendance().Name = "Monday"
        ' Feedback keeps its time and recipient device besides sender and text.
        s.AddFeedback(New TTMessage("UserFeedback", "D1", "too fast") With {.Time = T0, .RecipientDeviceID = "D3"})
        Dim started As TTEvents.ITTEvent = TTEvents.TTSessionEvent.Create(TTEvents.TTSessionEvent.SessionEventType.SLIDESHOW_STARTED, Nothing, T0)
        s.AddEvent(started)
        Dim joined As TTEvents.ITTEvent = TTEvents.TTParticipantEvent.Create(TTEvents.TTParticipantEvent.ParticipantEventType.JOINED_SESSION, "D1", Nothing, T0)
        s.AddEvent(joined)
        Dim saved As Boolean = False
        ' SaveState reports the dirty flag after saving; the handler records True once the session
        ' is clean.
        AddHandler session.SaveState, Sub(dirty) saved = Not dirty
        Dim data As MemoryStream = s.Save()
        Assert.True(saved)
        Assert.False(s.IsDirty)

        Dim l As TTSession_Accessor = Nothing
        Dim loaded As TTSession = NewSession(l)
        Dim loadedEvents As Integer = 0
        AddHandler loaded.SessionLoaded, Sub() loadedEvents += 1
        ' Load raises SessionLoaded once and keeps the saved SessionID.
        Assert.True(l.Load(data, New QuestionTypeCounts()))
        Assert.Equal(1, loadedEvents)
        Assert.Equal(session.SessionID, l.SessionID)
        Assert.Equal("Week 2", l.Name)
        ' Tags match regardless of case.
        Assert.True(l.HasTag("EXAM"))
        Assert.Equal(2, l.QuestionCount)
        ' The 3 points of D1's correct answer return with the response.
        Assert.Equal(3.0, l.Question(0).Responses("D1").Points)
        Assert.Equal("2", l.Question(1).Responses("D2").Response)
        Assert.Equal("Ann", CType(l, ITTQuestionList_Accessor).Participant("D1").FirstName)
        Assert.Equal(2.5, CType(l, ITTQuestionList_Accessor).Participant("D1").VotingWeight)
        Assert.Equal("Bob", l.Responder("D2").FirstName)
        Assert.Equal("bob@example.org", l.Responder("D2").Email)
        Assert.True(l.Version("A").ContainsQuestion(l.Question(0)))
        ' The responder's version reference resolves to the loaded version object.
        Assert.Same(l.Version("A"), l.Responder("D1").Version)
        Assert.Equal("Case", l.FindNarrative(n.GUID).Title)
        Assert.Equal("Week 2 grades", l.MetaData.Name)
        Assert.Equal("Part 1", l.Group(0).Name)
        Assert.Equal(1.5, l.FetchRankingData(rank.ID).Items(0).X)
        Assert.Equal("Monday", l.Attendance(0).Name)
        Assert.Equal("too fast", l.UserFeedBack.Single().Message)
        Assert.Equal(T0, l.UserFeedBack.Single().Time)
        Assert.Equal("D3", l.UserFeedBack.Single().RecipientDeviceID)
        Assert.Equal(TTEvents.TTSessionEvent.SessionEventType.SLIDESHOW_STARTED, l.TTSessionEvents.Single().EventType)
        Assert.Equal(T0, l.TTSessionEvents.Single().TimeStamp)
        Assert.Equal("D1", l.TTParticipantEvents.Single().DeviceID)
        ' A load leaves the session clean.
        Assert.False(l.IsDirty)

        Dim errors As New List(Of TTSessionCode)
        AddHandler loaded.ErrorMessage, Sub(code, text) errors.Add(code)
        Assert.False(l.Load(New MemoryStream(Text.Encoding.UTF8.GetBytes("<QuestionList/>")), Nothing))
        Assert.False(l.Load(New MemoryStream(Text.Encoding.UTF8.GetBytes("not a file")), Nothing))
        ' Both bad inputs raise ErrorMessage with NotSessionFile.
        Assert.Equal(New TTSessionCode() {TTSessionCode.NotSessionFile, TTSessionCode.NotSessionFile}, errors.ToArray())
        Assert.Equal(2, l.QuestionCount) ' a failed load leaves the session as it was
        Dim legacy As String = "<Session><Events><Event><Description>Began</Description><Date>2026-01-02</Date><Time>10:00:00</Time></Event></Events></Session>"
        ' The legacy layout stores events as description, date and time elements; they load as one
        ' session event whose timestamp combines date and time.
        Assert.True(l.Load(New MemoryStream(Text.Encoding.UTF8.GetBytes(legacy)), Nothing))
        Assert.Equal("Began", l.TTSessionEvents.Single().GetDescription())
        Assert.Equal(New DateTime(2026, 1, 2, 10, 0, 0), l.TTSessionEvents.Single().TimeStamp)
    End Sub

    <Fact>
    Public Sub FeedbackAttendanceRankingAndHtml()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = NewSession(s)
        Dim fb As New List(Of TTMessage)
        AddHandler session.FeedbackAdded, Sub(m) fb.Add(m)
        Dim msg As New TTMessage("UserFeedback", "D1", "hi")
        s.AddFeedback(msg)
        ' FeedbackAdded passes the same message instance that was added.
        Assert.Same(msg, fb.Single())
        Assert.Equal(1, s.UserSubmittedFeedbackCount)
        s.ResetUserFeedback()
        Assert.Equal(0, s.UserSubmittedFeedbackCount)
        ' ResetUserFeedback zeroes the submitted count but keeps the message.
        Assert.Single(s.UserFeedBack)
        Dim poll As TTAttendance = s.AddAttendance()
        poll.DidAttend("D1") = True
        Assert.Equal(1, s.AttendanceCount())
        Dim d1 As String = "D1", d5 As String = "D5"
        ' These calls move D1's records to D5: the attendance flag and the message sender.
        s.MergeAttendancePolls(d1, d5)
        s.MergeMessages(d1, d5)
        Assert.True(poll.DidAttend("D5"))
        Assert.False(poll.DidAttend("D1"))
        Assert.Equal("D5", msg.SourceDeviceID)
        Dim rank As New TTRankingData()
        Assert.True(s.AddRankingData(rank))
        Assert.False(s.AddRankingData(rank)) ' one entry a GUID
        Assert.Same(rank, s.FetchRankingData(rank.ID))
        ' Removal succeeds once and fails after the entry is gone.
        Assert.True(s.RemoveRankingData(rank.ID))
        Assert.False(s.RemoveRankingData(rank.ID))
        s.WorkingDirectory = Path.Combine(Path.GetTempPath(), "w")
        Dim full As String = s.ProcessHTMLForFullPath("<img src=""a.png""><a href=""http://x.org/y"">")
        ' A relative src gets the working directory prepended, and an absolute URL is left as it
        ' is.
        Assert.Contains("src=""" & Path.Combine(Path.GetTempPath(), "w", "a.png") & """", full)
        Assert.Contains("href=""http://x.org/y""", full)
        ' The reverse rewrite strips the folder and keeps only the file name.
        Assert.Equal("<img src=""a.png"">", s.ProcessHTMLForResponseWare("<img src=""C:\media\a.png"">"))
    End Sub

    <Fact>
    Public Sub ParticipantAndAnswerChangesRaiseTheSessionsEvents()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = NewSession(s)
        Dim seen As New List(Of String)
        AddHandler session.ParticipantAdded, Sub(x) seen.Add("added")
        AddHandler session.ParticipantInfoChanged, Sub(x) seen.Add("changed " & x.DeviceID)
        AddHandler session.ParticipantRemoved, Sub() seen.Add("removed")
        AddHandler session.AnswersChanged, Sub(x) seen.Add("answers")
        Dim p As TTParticipant = s.ParticipantList.AddParticipant()
        p.DeviceID = "D1"
        s.ParticipantList.RemoveParticipant(p)
        Dim q As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
        Dim a As TTAnswer = q.AddAnswer("4")
        a.ValueType = TTValueType.Correct
        q.RemoveAnswer(a)
        ' Adding a participant, setting its DeviceID and removing it each raise one event, and
        ' AddQuestion raises none of these; adding an answer, changing its value type and removing
        ' it each raise AnswersChanged.
        Assert.Equal({"added", "changed D1", "removed", "answers", "answers", "answers"}, seen)
    End Sub

    <Fact>
    Public Sub CopiesParticipantListsAndMergingSuggestions()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = TwoQuestionSession(s)
        s.Question(0).AddResponse("D1", "1", T0)
        s.Question(0).AddResponse("D2", "1", T0)
        ' CopySession returns a separate session that keeps the questions and their responses.
        Dim copy As TTSession = s.CopySession()
        Assert.NotSame(session, copy)
        Assert.Equal(2, copy.QuestionCount)
        Assert.NotNull(copy.Question(0).Responses("D1"))
        ' ExtractQuestionList returns a question-list session without responses, whose
        ' RepositoryID is the source's SessionID.
        Dim extracted As TTSession = s.ExtractQuestionList(Path.Combine(Path.GetTempPath(), "extract-" & Guid.NewGuid().ToString("N")))
        Assert.Equal(2, extracted.QuestionCount)
        Assert.Equal(0, extracted.Question(0).ResponseCount)
        Assert.Equal(TTSessionType.QuestionList, extracted.SessionType)
        Assert.Equal(session.SessionID, extracted.RepositoryID)

        Dim list As New TTParticipantList()
        For Each d As String In {"D7", "D2"}
            Dim p As TTParticipant = list.AddParticipant()
            p.DeviceID = d
            p.UserID = "u1"
        Next
        Dim changed As Integer = 0
        AddHandler session.ParticipantListChanged, Sub() changed += 1
        ' A Nothing list is refused.
        Assert.False(s.ApplyParticipantList(Nothing, Nothing, False))
        ' The map renames D1 to D7: responses move, the new list replaces the old one, and
        ' ParticipantListChanged fires once.
        Assert.True(s.ApplyParticipantList(list, New SortedList(Of String, String) From {{"D1", "D7"}}, False))
        Assert.Equal(1, changed)
        Assert.Same(list, s.ParticipantList)
        Assert.NotNull(s.Question(0).Responses("D7")) ' D1 is now D7
        Assert.Null(s.Responder("D1"))
        Dim suggestions As List(Of List(Of TTParticipant)) = s.CreateMergingSuggestions(Nothing)
        ' Two roster entries sharing user ID u1 form one suggested group.
        Assert.Equal(2, suggestions.Single().Count) ' same user ID
        Assert.True(s.MakeAnonymous())
        ' A second call returns False, and the questions have become anonymous too.
        Assert.False(s.MakeAnonymous())
        Assert.True(s.Question(1).Anonymous)
    End Sub
End Class
