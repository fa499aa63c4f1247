' Exercises the question base type with xUnit facts. It covers how text and HTML are derived and
' how per-device responses are added, replaced, removed and kept in history. It also covers
' read-only and first-response-only refusal, scoring, result tallies, seat limits, leaderboards,
' teams, attached files and XML persistence. Each fact starts from a fresh question made by
' NewQuestion, or by InSession when it needs a parent session with a seat count. SaveXml and
' LoadXml form a round trip that places the saved element between a Questions root and a trailing
' Next sibling, so each load also checks that Load consumes exactly one Question element.
Imports System.IO
Imports System.Text
Imports System.Xml

Public Class QuestionBaseTests
    ''' <summary>
    ''' Fixed UTC base time. Responses are stamped at offsets from it so that ordering by time
    ''' (earliest seat, fastest responder) is deterministic, and StartTime survives the XML round
    ''' trip unchanged.
    ''' </summary>
    Private Shared ReadOnly T0 As New DateTime(2026, 1, 2, 10, 0, 0, DateTimeKind.Utc)

    ''' <summary>
    ''' Each call wraps a new TTQuestion, so facts share no response or file state.
    ''' </summary>
    Private Shared Function NewQuestion() As TTQuestion_Accessor
        Return TTQuestion_Accessor.AttachShadow(New TTQuestion())
    End Function

    ''' <summary>
    ''' questionList goes straight to Save; SavesAndLoadsTheQuestion shows that True drops responses
    ''' and history while False keeps them. The XML declaration is omitted so LoadXml can embed the
    ''' result inside another element, and the writer is flushed and closed before the builder is
    ''' read so no output is left buffered.
    ''' </summary>
    Private Shared Function SaveXml(ByVal q As TTQuestion_Accessor, ByVal questionList As Boolean) As String
        Dim sb As New StringBuilder()
        Dim w As XmlWriter = XmlWriter.Create(sb, New XmlWriterSettings With {.OmitXmlDeclaration = True})
        q.Save(w, questionList)
        w.Flush()
        w.Close()
        Return sb.ToString()
    End Function

    Private Shared Function LoadXml(ByVal xml As String) As TTQuestion_Accessor
        Dim q As TTQuestion_Accessor = NewQuestion()
        ' The Next sentinel after the question lets the assertion below detect a Load that reads
        ' too little or too much.
        Using r As XmlReader = XmlReader.Create(New StringReader("<Questions>" & xml & "<Next/></Questions>"))
            r.ReadStartElement("Questions")
            q.Load(r)
            ' MoveToContent skips any whitespace so LocalName names the next element.
            r.MoveToContent()
            Assert.Equal("Next", r.LocalName) ' Load leaves the reader after </Question>
        End Using
        Return q
    End Function

    <Fact>
    Public Sub TextHtmlAndRationale()
        Dim q As TTQuestion_Accessor = NewQuestion()
        Dim changed As New List(Of String)
        ' Records property-change notifications so the fact can check that setting Text raises
        ' exactly one, named Text.
        AddHandler q.PropertyChanged, Sub(o, e) changed.Add(e.PropertyName)
        q.Text = "1 < 2?"
        Assert.Equal(New String() {"Text"}, changed.ToArray())
        ' When no HTML has been set, the plain text is escaped and wrapped in a paragraph.
        Assert.Equal("<p>1 &lt; 2?</p>", q.HTML) ' plain text stands in for missing HTML
        q.HTML = "<p>Q <img src=""pic.png""></p>"
        Assert.Equal("<p>Q <img src=""pic.png""></p>", q.HTMLWithFullImagePaths) ' no session: paths stay
        q.TextRationale = "because"
        Assert.Equal("<p>because</p>", q.HTMLRationale)
        ' GetQuestionHTML(False) places the question HTML inside a div of class question.
        Assert.Contains("<div class=""question""><p>Q <img", q.GetQuestionHTML(False))
        Assert.Equal(TTQuestionType.Unknown, q.TPQuestionType)
    End Sub

    <Fact>
    Public Sub AddsReplacesRemovesAndClearsResponses()
        Dim q As TTQuestion_Accessor = NewQuestion()
        ' Responses are keyed by device ID. A second answer from D1 replaces its current response,
        ' but both answers stay in that device's history, so three calls leave ResponseCount at 2.
        Dim r1 As TTResponse = q.AddResponse("D1", "A", T0)
        Assert.Same(q.Base, r1.Question)
        q.AddResponse("D2", "B", T0.AddSeconds(1))
        Dim r3 As TTResponse = q.AddResponse("D1", "C", T0.AddSeconds(2))
        Assert.Equal(2, q.ResponseCount)
        Assert.Same(r3, q.Responses("D1"))
        Assert.Equal(New String() {"A", "C"}, q.ResponseHistoryEntries("D1").Select(Function(e) e.Response).ToArray())
        ' RemoveResponse returns True only when the device had a response; removing it leaves the
        ' history, while ClearResponses empties both.
        Assert.True(q.RemoveResponse("D2"))
        Assert.False(q.RemoveResponse("D2"))
        Assert.Single(q.ResponseHistoryEntries("D2")) ' history outlives the response
        q.ClearResponses()
        Assert.Equal(0, q.ResponseCount)
        Assert.Empty(q.ResponseHistoryEntries("D1"))
    End Sub

    <Fact>
    Public Sub FirstResponseOnlyAndReadOnlyRefuseResponses()
        Dim q As TTQuestion_Accessor = NewQuestion()
        ' With FirstResponseOnly a repeat from the same device returns Nothing and the first
        ' response stays. With IsReadOnly, both AddResponse and DealWithInvalid return Nothing
        ' even for new devices.
        q.FirstResponseOnly = True
        Dim first As TTResponse = q.AddResponse("D1", "A", T0)
        Assert.Null(q.AddResponse("D1", "B", T0))
        Assert.Same(first, q.Responses("D1"))
        q.IsReadOnly = True
        Assert.Null(q.AddResponse("D2", "A", T0))
        Assert.Null(q.DealWithInvalid("D3", "?", T0))
        Assert.Equal(1, q.ResponseCount)
    End Sub

    <Fact>
    Public Sub InvalidResponsesAreKeptWithoutPointsOrResults()
        Dim q As TTQuestion_Accessor = NewQuestion()
        ' DealWithInvalid stores a response flagged Invalid with zero points. GetResults counts it
        ' in Responses (2) but lists no answer for it, so only A appears.
        Dim bad As TTResponse = q.DealWithInvalid("D1", "??", T0)
        Assert.True(bad.Invalid)
        Assert.Equal(0.0, bad.Points)
        q.AddResponse("D2", "A", T0)
        Dim res As TTResults = q.GetResults()
        Assert.Equal(New String() {"A"}, res.GetAnswers())
        Assert.Equal(2, res.Responses)
    End Sub

    <Fact>
    Public Sub ResultsCountResponsesPerAnswer()
        Dim q As TTQuestion_Accessor = NewQuestion()
        q.Text = "Pick"
        ' Worked tally: A from D1 and D3 and B from D2 give answers A,B with counts 2,1 and 3
        ' responses in all; the results title is taken from Text.
        q.AddResponse("D1", "A", T0)
        q.AddResponse("D2", "B", T0)
        q.AddResponse("D3", "A", T0)
        Dim res As TTResults = q.GetResults()
        Assert.Equal("Pick", res.Title)
        Assert.Equal(New String() {"A", "B"}, res.GetAnswers())
        Assert.Equal(New Double() {2, 1}, res.GetCounts())
        Assert.Equal(3, res.Responses)
        ' a participant set that nobody in it answered leaves nothing to count
        Assert.Equal(0, q.GetResults(New List(Of TTParticipant)).Responses)
    End Sub

    <Fact>
    Public Sub AttachedFiles()
        Dim q As TTQuestion_Accessor = NewQuestion()
        ' Adding a.png twice and deleting it once leaves no a.png, so duplicates are not stored
        ' twice. Rationale files are a separate list; both lists survive a question-list save, and
        ' ClearFiles empties both.
        q.AddFile("a.png")
        q.AddFile("a.png")
        q.AddFile("b.png")
        q.AddRationaleFile("r.png")
        q.DeleteFile("a.png")
        Assert.Equal(New String() {"b.png"}, q.Files.ToArray())
        Dim back As TTQuestion_Accessor = LoadXml(SaveXml(q, True))
        Assert.Equal(New String() {"b.png"}, back.Files.ToArray())
        Assert.Equal(New String() {"r.png"}, back.FilesRational.ToArray())
        q.ClearFiles()
        Assert.Empty(q.Files)
        Assert.Empty(q.FilesRational)
    End Sub

    <Fact>
    Public Sub AnonymousQuestionDropsDevices()
        Dim q As TTQuestion_Accessor = NewQuestion()
        q.AddResponse("D1", "A", T0)
        q.AddResponse("D2", "B", T0)
        ' MakeAnonymous detaches responses from devices: the count stays 2, but D1 has no lookup
        ' or history. A later answer from D1 therefore adds a third unkeyed response instead of
        ' replacing one.
        q.MakeAnonymous()
        Assert.True(q.Anonymous)
        Assert.Null(q.Responses("D1"))
        Assert.Equal(2, q.ResponseCount)
        Assert.Empty(q.ResponseHistoryEntries("D1"))
        q.AddResponse("D1", "C", T0)
        Assert.Equal(3, q.ResponseCount)
        Assert.Null(q.Responses("D1"))
    End Sub

    <Fact>
    Public Sub UnknownChildrenSurviveSaveAndLoad()
        ' The Extra attribute and the Future element are not known members. Load keeps them in
        ' UnknownAttributes and UnknownChildren, and Save writes them back, with the empty x
        ' element in the writer's self-closing form.
        Dim xml As String = "<Question QuestionType=""Unknown"" GUID=""" & Guid.NewGuid().ToString() & """ Extra=""1""><QuestionText>t</QuestionText><Future a=""b""><x/></Future></Question>"
        Dim q As TTQuestion_Accessor = LoadXml(xml)
        Assert.Equal("t", q.Text)
        Assert.Equal("1", q.UnknownAttributes("Extra"))
        Assert.True(q.UnknownChildren.ContainsKey("Future"))
        Dim again As String = SaveXml(q, True)
        Assert.Contains("<Future a=""b""><x /></Future>", again)
        Assert.Contains("Extra=""1""", again)
    End Sub
    ''' <summary>
    ''' Creates a session, sets its RuntimeSeatCount through the accessor (0 by default) and parents
    ''' the question to it. The session is returned by reference so facts can change it afterwards.
    ''' </summary>
    Private Shared Function InSession(ByRef session As TTSession, Optional ByVal seats As Integer = 0) As TTQuestion_Accessor
        session = New TTSession()
        TTSession_Accessor.AttachShadow(session).RuntimeSeatCount = seats
        Dim q As TTQuestion_Accessor = NewQuestion()
        q.Parent = session
        Return q
    End Function

    <Fact>
    Public Sub ImagePathsAreMadeFullAgainstTheWorkingDirectory()
        Dim session As TTSession = Nothing
        Dim q As TTQuestion_Accessor = InSession(session)
        ' dir is read back from the session rather than built from the literal, so the fact does
        ' not depend on how WorkingDirectory normalizes media.
        session.WorkingDirectory = "media"
        Dim dir As String = session.WorkingDirectory
        ' Only relative src values are prefixed, whatever the case of the tag and attribute names
        ' and whichever quote style is used; the http and slash-rooted paths are left alone.
        q.HTML = "<img src=""a.png""><IMG alt='x' SRC='b.png'><img src=""http://h/c.png""><img src=""/abs/d.png"">"
        Assert.Equal("<img src=""" & dir & "a.png""><IMG alt='x' SRC='" & dir & "b.png'><img src=""http://h/c.png""><img src=""/abs/d.png"">", q.HTMLWithFullImagePaths)
        q.HTMLRationale = "<p><img src=""r.png""/></p>"
        Assert.Equal("<p><img src=""" & dir & "r.png""/></p>", q.HTMLRationaleWithFullImagePaths)
        ' _html is the stored field; full paths exist only in the derived properties.
        Assert.Equal(q.HTML, q._html) ' the stored HTML keeps the relative paths
    End Sub

    <Fact>
    Public Sub ScoresTotalAndPercentCorrect()
        Dim q As TTQuestion_Accessor = NewQuestion()
        ' MaxPoints follows the Correct value (3), and a nonzero value makes the question graded.
        q.ScoringInfo.Correct = 3
        q.ScoringInfo.Incorrect = -1
        Assert.Equal(3.0, q.MaxPoints)
        Assert.True(q.IsGraded)
        Dim a As TTResponse = q.AddResponse("D1", "A", T0)
        Dim b As TTResponse = q.AddResponse("D2", "B", T0)
        Dim c As TTResponse = q.AddResponse("D3", "C", T0)
        Assert.Equal(0.0, a.Points) ' a new response has no value yet
        a.State = TTValueType.Correct
        b.State = TTValueType.Incorrect
        c.State = TTValueType.Correct
        ' Score applies Correct 3 and Incorrect -1 by state but keeps c's hand-set 10. Worked
        ' percent: 2 of 3 responses correct gives 200/3, about 66.67; with no responses
        ' PercentCorrect returns 0.
        c.SetPoints(10) ' points set by hand survive scoring
        q.Score()
        Assert.Equal(New Double() {3, -1, 10}, New Double() {a.Points, b.Points, c.Points})
        Assert.Equal(2, q.TotalCorrect())
        Assert.Equal(200.0 / 3, q.PercentCorrect(), 6)
        q.ClearResponses()
        Assert.Equal(0.0, q.PercentCorrect())
    End Sub

    <Fact>
    Public Sub SavesAndLoadsTheQuestion()
        ' Sets one of each persisted kind of member so the round trip below checks each of them:
        ' text, HTML, rationale, countdown, grid, narrative ID, start time, scoring, a custom
        ' property, a standard and two responses from one device.
        Dim q As TTQuestion_Accessor = NewQuestion()
        q.Text = "T"
        q.HTML = "<p>T</p>"
        q.TextRationale = "R"
        q.CountdownTime = 30
        q.CountdownTimer = True
        q.ResponseGrid = TTQuestion.TTResponseGrid.TABLE
        q.NarrativeGUID = Guid.NewGuid()
        q.StartTime = T0
        q.ScoringInfo.Correct = 2
        q.TTProperty("Topic") = "math"
        Dim st As New TTStandard()
        st.ID = "S1" : st.Source = "state" : st.State = "CA" : st.Text = "Add"
        q.Standards.Add(st)
        Dim r As TTResponse = q.AddResponse("D1", "A", T0.AddSeconds(5))
        ' The second D1 response replaces the first and carries hand-set points of 4; a save with
        ' questionList False keeps it, its time and the A,B history.
        q.AddResponse("D1", "B", T0.AddSeconds(9)).SetPoints(4)
        Dim xml As String = SaveXml(q, False)
        ' The saved element opens with QuestionType and then GUID, in that order.
        Assert.StartsWith("<Question QuestionType=""Unknown"" GUID=""" & q.GUID.ToString() & """", xml)
        Dim back As TTQuestion_Accessor = LoadXml(xml)
        Assert.Equal(q.GUID, back.GUID)
        Assert.Equal(New String() {"T", "<p>T</p>", "R", "math"}, New String() {back.Text, back.HTML, back.TextRationale, back.TTProperty("Topic")})
        Assert.Equal(30, back.CountdownTime)
        Assert.True(back.CountdownTimer)
        Assert.Equal(TTQuestion.TTResponseGrid.TABLE, back.ResponseGrid)
        Assert.Equal(q.NarrativeGUID, back.NarrativeGUID)
        Assert.Equal(T0, back.StartTime)
        Assert.Equal(2.0, back.ScoringInfo.Correct)
        Assert.True(back.HasStandard(st))
        Assert.Equal("Add", back.Standards(0).Text)
        Assert.Equal("B", back.Responses("D1").Response)
        Assert.Equal(4.0, back.Responses("D1").Points)
        Assert.Equal(T0.AddSeconds(9), back.Responses("D1").Time)
        Assert.Equal(New String() {"A", "B"}, back.ResponseHistoryEntries("D1").Select(Function(e) e.Response).ToArray())
        ' ExactCopyQuestion carries over the GUID and the responses, hand-set points included.
        Dim copy As TTQuestion_Accessor = NewQuestion()
        copy.ExactCopyQuestion(q.Base)
        Assert.Equal(q.GUID, copy.GUID)
        Assert.Equal(4.0, copy.Responses("D1").Points)
        ' a question list keeps the question but not its responses
        Dim listOnly As TTQuestion_Accessor = LoadXml(SaveXml(q, True))
        Assert.Equal("T", listOnly.Text)
        Assert.Equal(0, listOnly.ResponseCount)
        Assert.Empty(listOnly.ResponseHistoryEntries("D1"))
    End Sub

    <Fact>
    Public Sub SeatCountRestrictsResultsAndParticipantSets()
        Dim session As TTSession = Nothing
        ' Seat count 1 with two responders: D1 answered earlier (1 s against 2 s), so it takes the
        ' seat. One response exceeds the limit, and only A reaches the results; raising the count
        ' to 2 admits both.
        Dim q As TTQuestion_Accessor = InSession(session, 1)
        q.AddResponse("D2", "B", T0.AddSeconds(2))
        q.AddResponse("D1", "A", T0.AddSeconds(1))
        Assert.Equal(1, q.ExceedsSeatCount(False))
        Assert.Equal(New String() {"A"}, q.GetResults().GetAnswers()) ' only the earliest response has a seat
        TTSession_Accessor.AttachShadow(session).RuntimeSeatCount = 2
        Assert.Equal(0, q.ExceedsSeatCount(False))
        Assert.Equal(2, q.GetResults().Responses)
    End Sub

    <Fact>
    Public Sub LeaderboardsAndFastestResponders()
        Dim q As TTQuestion_Accessor = NewQuestion()
        q.ScoringInfo.Correct = 5
        q.StartTime = T0
        ' Correct answers score 5, so D1 at 8 s and D2 at 3 s tie on points and the leaderboard
        ' breaks the tie by time. GetFastestResponders2 with True lists only correct responders,
        ' with their seconds from StartTime (3, 8); with False the incorrect D3 at 1 s leads.
        Dim slow As TTResponse = q.AddResponse("D1", "A", T0.AddSeconds(8))
        Dim fast As TTResponse = q.AddResponse("D2", "B", T0.AddSeconds(3))
        Dim wrong As TTResponse = q.AddResponse("D3", "C", T0.AddSeconds(1))
        slow.State = TTValueType.Correct
        fast.State = TTValueType.Correct
        wrong.State = TTValueType.Incorrect
        q.Score()
        Dim board As TTResults = q.GetParticipantLeaderboard(2, TTParticipantDisplay.DEVICE_ID)
        Assert.Equal(New String() {"D2", "D1"}, board.GetAnswers()) ' equal points: the earlier first
        Assert.Equal(New Double() {5, 5}, board.GetCounts())
        Dim fastest As TTResults = q.GetFastestResponders2(0, True, TTParticipantDisplay.DEVICE_ID)
        Assert.Equal(New String() {"D2", "D1"}, fastest.GetAnswers())
        Assert.Equal(New Double() {3, 8}, fastest.GetCounts())
        Assert.Equal(New String() {"D3", "D2", "D1"}, q.GetFastestResponders2(0, False, TTParticipantDisplay.DEVICE_ID).GetAnswers())
    End Sub
    <Fact>
    Public Sub TeamsParticipantSetsAndParticipantList()
        Dim session As TTSession = Nothing
        ' Three seats mean the seat limit excludes none of the three devices.
        Dim q As TTQuestion_Accessor = InSession(session, 3) ' a seat for every responder: all responses count
        Dim tq As TTQuestion_Accessor = TTQuestion_Accessor.AttachShadow(session.AddQuestion(TTQuestionType.Unknown))
        tq.Team = True
        tq.AddResponse("D1", "Red", T0)
        tq.AddResponse("D2", "Red", T0)
        tq.AddResponse("D3", "Blue", T0)
        ' Answers to a question marked Team become session participants, one per device: Red for
        ' D1 and D2, Blue for D3.
        tq.AddToParticipantList()
        Assert.Equal(3, session.ParticipantCount)
        q.ScoringInfo.Correct = 4
        For Each d As String In New String() {"D1", "D2", "D3"}
            ' D1 answers at 5 s and the others at 1 s. Worked team score: D1 and D3 are correct
            ' for 4 each and D2 is incorrect for 0 (no Incorrect value is set), so Red averages
            ' (4+0)/2 = 2, Blue gets 4, and Blue ranks first.
            q.AddResponse(d, d, T0.AddSeconds(If(d = "D1", 5, 1))).State = If(d = "D2", TTValueType.Incorrect, TTValueType.Correct)
        Next
        q.Score()
        Dim teams As TTResults = q.GetTeamLeaderboard(0, False, False)
        Assert.Equal(New String() {"Blue", "Red"}, teams.GetAnswers())
        Assert.Equal(New Double() {4, 2}, teams.GetCounts()) ' a team scores its members' mean
        ' GetTeamMVP names the best member of each team as team: device; D1 wins Red because D2
        ' scored 0.
        Assert.Equal(New String() {"Red: D1", "Blue: D3"}, q.GetTeamMVP(0, TTParticipantDisplay.DEVICE_ID, False).GetAnswers())
        Dim p1 As TTParticipant = session.Participants("D1")
        Dim p3 As TTParticipant = session.Participants("D3")
        ' GetFastestResponders(True) returns the participants behind correct responses, D3 at 1 s
        ' before D1 at 5 s.
        Assert.Equal(New TTParticipant() {p3, p1}, q.GetFastestResponders(True).ToArray())
        ' Restricting results to a participant list counts only those participants' answers and
        ' reports one participant; unrestricted, all three session participants count.
        Dim some As TTResults = q.GetResults(New List(Of TTParticipant) From {p1})
        Assert.Equal(New String() {"D1"}, some.GetAnswers())
        Assert.Equal(1, some.Participants)
        Assert.Equal(3, q.GetResults().Participants)
    End Sub
End Class
