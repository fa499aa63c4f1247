' Tests the session library's metadata, version, group and narrative types by round-tripping them
' through XML, and checks how grade entries, devices and seats move between entries. The Xml
' helper runs a Save method into a string and returns a reader over it, so each test saves one
' object and loads a fresh one from that reader. Private members are reached through the _Accessor
' shadows, attached to an existing instance with AttachShadow. Changes made through an accessor
' show on its instance and the reverse, as the RepositoryGUID and score checks rely on.
Imports System.Xml
Imports System.Xml.Linq

Public Class MetadataTests
    Private Shared Function Xml(ByVal save As Action(Of XmlWriter)) As XmlReader
        Dim sb As New System.Text.StringBuilder()
        Dim w As XmlWriter = XmlWriter.Create(sb)
        save(w)
        ' The writer is flushed but never closed, so without Flush text still buffered in it would
        ' be missing from sb when the reader is made.
        w.Flush()
        Return XmlReader.Create(New IO.StringReader(sb.ToString()))
    End Function

    <Fact>
    Public Sub SessionMetadataSavesAndLoadsItsProperties()
        Dim md As New TTSessionMetaData()
        Dim m As TTSessionMetaData_Accessor = TTSessionMetaData_Accessor.AttachShadow(md)
        Dim uploads As Integer = 0
        ' Counts UploadStatusChanged raises; of all the settings below, exactly one raise is
        ' expected.
        AddHandler md.UploadStatusChanged, Sub(x) uploads += 1
        m.Name = "Quiz 1"
        m.RepositoryGUID = Guid.NewGuid()
        m.SessionType = TTSessionType.Manual
        m.set_LMSProperty("course", "bio")
        m("source") = "bank"
        m.Tags.Add("week1")
        m.PerformancePoints = 10
        m.ParticipationPoints = 2
        ' Overriding sets Points to 20 while TotalPoints stays at 10 + 2 = 22; after
        ' UnsetMaxPoints, Points falls back to the 10 performance points.
        m.OverrideMaxPoints(20)
        m.LastUpload = New Date(2024, 5, 1, 8, 0, 0, DateTimeKind.Utc)
        Dim g As New TTGradeEntry()
        g.ParticipantID = "p1"
        g.AssignedDevice = "D1"
        m.AddGradeEntry(g)
        Assert.Equal(1, uploads)
        Assert.True(m.IsDirty)
        Assert.Equal(22.0, m.TotalPoints)
        Dim copy As New TTSessionMetaData()
        Dim c As TTSessionMetaData_Accessor = TTSessionMetaData_Accessor.AttachShadow(copy)
        ' LoadFile reads the stream that Save returns and reports success as a Boolean, and the
        ' loaded copy starts out not dirty even though the source was dirty.
        Assert.True(c.LoadFile(m.Save()))
        Assert.False(c.IsDirty)
        Assert.Equal("Quiz 1", c.Name)
        Assert.Equal(md.RepositoryGUID, c.RepositoryGUID)
        Assert.True(c.IsManual)
        Assert.Equal("bio", c.get_LMSProperty("course"))
        Assert.Equal("bank", c("source"))
        Assert.Equal(New String() {"week1"}, c.Tags)
        Assert.True(c.IsOverriden)
        Assert.Equal(20.0, c.Points)
        Assert.Equal(md.LastUpload, c.LastUpload)
        Assert.Equal("D1", c.get_GradeEntry("p1").AssignedDevice)
        ' Loaded grade entries take the loading object as Parent, and can be found by participant
        ' ID or by index.
        Assert.Same(copy, c.get_GradeEntry(0).Parent)
        c.UnsetMaxPoints()
        Assert.Equal(10.0, c.Points)
        ' An unknown LMS key gives an empty string, not Nothing or an exception.
        Assert.Equal("", c.get_LMSProperty("missing"))
        ' A foreign root element and text that is not XML both make LoadFile return False instead
        ' of throwing.
        Assert.False(c.LoadFile(New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes("<Other/>"))))
        Assert.False(c.LoadFile(New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes("not xml"))))
    End Sub

    <Fact>
    Public Sub DevicesMoveBetweenEntriesWithTheirScoresAndSeats()
        Dim md As New TTSessionMetaData()
        Dim m As TTSessionMetaData_Accessor = TTSessionMetaData_Accessor.AttachShadow(md)
        Dim events As New List(Of String)
        ' Seat allocation must raise MassChangeStart and then MassChangeEnd, once each.
        AddHandler md.MassChangeStart, Sub(id) events.Add("start")
        AddHandler md.MassChangeEnd, Sub(id) events.Add("end")
        Dim device As New TTGradeEntry()
        device.AssignedDevice = "D9"
        ' The private score field is set straight to 4 so the score can be followed through assign
        ' and unassign.
        TTGradeEntry_Accessor.AttachShadow(device)._calculatedScore = 4
        m.AddGradeEntry(device)
        Dim person As New TTGradeEntry()
        person.ParticipantID = "p1"
        m.AddGradeEntry(person)
        ' With one seat, the entry holding only device D9 gets it and the seat's type is
        ' Unassigned, while the participant entry without a device gets none.
        m.AllocateInstructorSeats(Nothing, 1)
        Assert.Equal(New String() {"start", "end"}, events)
        Assert.True(device.UseInstructorLicense)
        Assert.False(person.UseInstructorLicense)
        Assert.Equal(TTSessionMetaData.LicenseSeat.LicenseSeatType.Unassigned, md.instructorSeatList(0).SeatType)
        Assert.Same(device, m.FindUnassignedGradeEntry("D9"))
        ' assigning the device moves its score and its seat to the participant
        Assert.Same(person, m.AssignDeviceToParticipant(device, person))
        ' Two entries became one, so the device's own entry has left the list and
        ' FindUnassignedGradeEntry no longer finds D9.
        Assert.Equal(1, m.GradeEntryCount)
        Assert.Equal(4.0, person.CalculatedScore)
        Assert.True(person.UseInstructorLicense)
        Assert.Equal(TTSessionMetaData.LicenseSeat.LicenseSeatType.Participant, md.instructorSeatList(0).SeatType)
        Assert.Same(person, m.FindGradeEntryByDeviceID("D9"))
        Assert.Null(m.FindUnassignedGradeEntry("D9"))
        ' unassigning takes it back into a new entry without a seat
        Dim back As TTGradeEntry = m.UnassignDevice(person)
        Assert.Equal(4.0, back.CalculatedScore)
        Assert.Equal(0.0, person.CalculatedScore)
        ' The new entry carries the score 4 but no seat, and the participant's score dropped to 0.
        Assert.False(back.IsLicensedInSession)
        Assert.Same(back, m.FindUnassignedGradeEntry("D9"))
        ' Once the participant has no device left, a second unassign returns Nothing.
        Assert.Null(m.UnassignDevice(person))
        ' an entry made from a participant takes its ID, names and device; a second one is not made
        Dim p As New TTParticipant()
        p.FirstName = "Bea"
        p.DeviceID = "D2"
        Dim fromP As TTGradeEntry = m.AddGradeEntry(p)
        Assert.Equal("Bea", fromP.DeviceFirstName)
        Assert.Same(fromP, m.FindGradeEntryByDeviceID("D2"))
        ' The entry is keyed by the participant's ID, so lookup by p.ID finds it.
        Assert.Same(fromP, m.get_GradeEntry(p.ID))
        Assert.Same(fromP, m.AddGradeEntry(p))
        ' seats in use order before removed ones
        Dim used As New TTSessionMetaData.LicenseSeat()
        used.SeatType = TTSessionMetaData.LicenseSeat.LicenseSeatType.Participant
        Dim removed As New TTSessionMetaData.LicenseSeat()
        removed.SeatType = TTSessionMetaData.LicenseSeat.LicenseSeatType.Removed
        Assert.True(TTSessionMetaData_Accessor.LicenseSeat.AttachShadow(used).CompareTo(TTSessionMetaData_Accessor.LicenseSeat.AttachShadow(removed)) < 0)
    End Sub

    <Fact>
    Public Sub VersionKeepsItsOwnQuestionOrder()
        Dim v As New TTVersion(Nothing, "A")
        Dim a As TTVersion_Accessor = TTVersion_Accessor.AttachShadow(v)
        Dim q1 As New MultiChoiceQuestion()
        Dim q2 As New MultiChoiceQuestion()
        Dim vq1 As TTVersionedQuestion = a.AddQuestion(q1)
        ' A multiple-choice question is wrapped in a TTVersionedMultiChoiceQuestion that points
        ' back to the base question.
        Assert.IsType(Of TTVersionedMultiChoiceQuestion)(vq1)
        Assert.Same(q1, CType(vq1, TTVersionedMultiChoiceQuestion).multichoiceBase)
        ' Adding the same question again returns the existing wrapper, so the version holds q1
        ' once.
        Assert.Same(vq1, a.AddQuestion(q1))
        a.AddQuestion(q2)
        ' With two questions already held, a limit of 2 refuses a third and returns Nothing.
        Assert.Null(a.AddQuestionLimited(New MultiChoiceQuestion(), 2, Nothing))
        ' Moving index 1 to 0 swaps the two: q2 first, q1 second.
        a.MoveQuestion(1, 0)
        Assert.Equal(0, a.IndexOf(q2))
        Assert.Equal(1, a.IndexOf(q1))
        Assert.True(a.ContainsQuestion(q1))
        Assert.False(a.ContainsQuestion(New MultiChoiceQuestion()))
        Assert.Equal("A", a.Text)
        Assert.Equal(ITTQuestionList.TTQuestionListType.Version, a.QuestionListType)
        Assert.False(a.IsMasterList)
        ' The version has no session, so a question ID in its XML cannot be found and Load throws
        ' instead of skipping it, unlike the group test below.
        Assert.Throws(Of InvalidOperationException)(Sub() a.Load(XmlReader.Create(New IO.StringReader("<Version><Code>B</Code><Questions><Question ID=""" & Guid.NewGuid().ToString() & """/></Questions></Version>"))))
    End Sub

    <Fact>
    Public Sub QuestionGroupSavesAndLoadsItsFiles()
        Dim g As TTQuestionGroup_Accessor = TTQuestionGroup_Accessor.AttachShadow(New TTQuestionGroup())
        g.Name = "Part 1"
        g.Message = "Read first"
        g.ContentFile = "part1.pptx"
        g.AddFile("a.png")
        ' File names are compared without case, so A.PNG is dropped as a duplicate of a.png and
        ' two files remain.
        g.AddFile("A.PNG")
        g.AddFile("b.png")
        Dim loaded As TTQuestionGroup_Accessor = TTQuestionGroup_Accessor.AttachShadow(New TTQuestionGroup())
        loaded.Load(Xml(Sub(w) g.Save(w)))
        ' The ID survives the round trip, so the loaded group keeps its identity.
        Assert.Equal(g.ID, loaded.ID)
        Assert.Equal("Part 1", loaded.Name)
        Assert.Equal("Read first", loaded.Message)
        Assert.Equal("part1.pptx", loaded.ContentFile)
        Assert.Equal(New String() {"a.png", "b.png"}, loaded.Files)
        Assert.Equal(0, loaded.QuestionCount)
        ' without a session the question is not found, and its reference is kept
        Dim id As Guid = Guid.NewGuid()
        Dim r As XmlReader = XmlReader.Create(New IO.StringReader("<Questions><Question GUID=""" & id.ToString() & """/></Questions>"))
        ' MoveToContent puts the reader on the Questions element before LoadQuestions reads it.
        r.MoveToContent()
        g.LoadQuestions(r)
        Assert.Equal(0, g.QuestionCount)
        Dim again As XmlReader = Xml(Sub(w) g.SaveQuestions(w))
        again.MoveToContent()
        Assert.Equal(id.ToString(), XElement.Load(again).Elements().Single().Attribute("GUID").Value)
    End Sub

    <Fact>
    Public Sub QuestionGroupFindsItsQuestionsInTheSession()
        Dim s As New TTSession()
        Dim q As TTQuestion = s.AddQuestion(TTQuestionType.Essay)
        s.AddQuestion(TTQuestionType.Essay)
        Dim g As TTQuestionGroup = s.AddGroup()
        ' Setting Group on the question is enough for the group to count it: 1 of the session's 2
        ' questions.
        q.Group = g
        Dim a As TTQuestionGroup_Accessor = TTQuestionGroup_Accessor.AttachShadow(g)
        Assert.Equal(1, a.QuestionCount)
        ' A group made with the session resolves its saved question references against that
        ' session's questions.
        Dim loaded As New TTQuestionGroup(s)
        TTQuestionGroup_Accessor.AttachShadow(loaded).Load(Xml(Sub(w) a.Save(w)))
        Assert.Equal(1, loaded.QuestionCount)
        Assert.Same(loaded, q.Group)
        ' the question went over to the loaded group, so it left the first one
        Assert.Equal(0, a.QuestionCount)
    End Sub

    <Fact>
    Public Sub NarrativeSavesAndLoadsAndTemplateGivesChoices()
        Dim n As New TTNarrative()
        n.Title = "Story"
        n.Text = "Once"
        n.HTML = "<p>Once</p>"
        Dim ln As New TTNarrative()
        ln.Load(Xml(Sub(w) n.Save(w)))
        Assert.Equal(n.GUID, ln.GUID)
        ' ln.title in lower case reaches the Title property, as Visual Basic names ignore case.
        Assert.Equal("Story", ln.title)
        Assert.Equal("Once", ln.Text)
        Assert.Equal("<p>Once</p>", ln.HTML)
        ' the template's choices: two for a true/false question
        Dim t As New TTQuestionListTemplate()
        t.NumberOfChoices = 5
        Assert.Equal(5, t.NumberOfChoices)
        t.QuestionType = TTQuestionListTemplate.TTExternalQuestionType.TrueFalse
        ' The 5 set before is no longer what the property reads once the type is TrueFalse.
        Assert.Equal(2, t.NumberOfChoices)
    End Sub

    <Fact>
    Public Sub VersionSavesItsQuestionsAndAnswerOrderAndRandomizesUntilAnswered()
        Dim s As New TTSession()
        Dim mc As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
        ' A is correct and worth 5 points, and B and C are added without a value.
        mc.AddAnswer("A", TTValueType.Correct, 5)
        mc.AddAnswer("B")
        mc.AddAnswer("C")
        Dim essay As TTQuestion = s.AddQuestion(TTQuestionType.Essay)
        Dim v As TTVersion = s.AddVersion("A")
        Dim a As TTVersion_Accessor = TTVersion_Accessor.AttachShadow(v)
        a.AddQuestion(essay)
        ' The map {2, 0, 1} is the version's own answer order for mc, and it must load back
        ' unchanged.
        CType(a.AddQuestion(mc), TTVersionedMultiChoiceQuestion).MapAnswers(New Integer() {2, 0, 1})
        Assert.Same(s, a.BaseSession)
        Assert.Equal(1, a.QuestionCountByType(TTQuestionType.Essay))
        ' CalculatedPoints is the sum of the questions' MaxPoints, here mc's plus the essay's.
        Assert.Equal(mc.MaxPoints + essay.MaxPoints, a.CalculatedPoints)
        Dim loaded As TTVersion_Accessor = TTVersion_Accessor.AttachShadow(New TTVersion(s, ""))
        loaded.Load(Xml(Sub(w) a.Save(w)))
        Assert.Equal("A", loaded.Code)
        ' The essay was added first, so it loads at index 0 and mc at index 1.
        Assert.Equal(0, loaded.IndexOf(essay))
        Assert.Equal(1, loaded.IndexOf(mc))
        Assert.Equal(New Integer() {2, 0, 1}, CType(loaded.Questions(1), TTVersionedMultiChoiceQuestion).AnswerMap)
        ' answers are shuffled while nobody has answered on the version, then left alone
        Assert.True(a.Randomize(False, True))
        ' Randomize returned True, and the map it left is checked by sorting it: it must still
        ' hold 0, 1 and 2 once each.
        Assert.Equal(New Integer() {0, 1, 2}, CType(a.Questions(1), TTVersionedMultiChoiceQuestion).AnswerMap.OrderBy(Function(i) i).ToArray())
        ' Device D1 takes version A and answers mc, so the version now has a response and one
        ' responder.
        s.AddResponder("D1").SetVersion(v)
        mc.AddResponse("D1", "1", DateTime.Now)
        Assert.True(a.HasResponses)
        Assert.Equal(1, a.Responders.Count())
        Assert.False(a.Randomize(True, True))
    End Sub

    <Fact>
    Public Sub MetadataTakesScoresFromTheSession()
        Dim s As New TTSession()
        s.Name = "Week 1"
        Dim mc As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
        mc.AddAnswer("A", TTValueType.Correct, 5)
        mc.AddAnswer("B")
        ' D1 answers 1, the correct A worth 5, and D2 answers 2, the B without points.
        mc.AddResponse("D1", "1", DateTime.Now)
        mc.AddResponse("D2", "2", DateTime.Now)
        Dim md As New TTSessionMetaData()
        Dim m As TTSessionMetaData_Accessor = TTSessionMetaData_Accessor.AttachShadow(md)
        Dim known As New TTGradeEntry()
        known.ParticipantID = "p1"
        known.AssignedDevice = "D2"
        m.AddGradeEntry(known)
        ' Update takes the session's name and question count and scores each device's responses
        ' into grade entries.
        m.Update(s)
        Assert.Equal("Week 1", m.Name)
        Assert.Equal(1, m.QuestionCount)
        ' There are two entries: the known one for D2, plus a new unassigned one made for D1,
        ' which scores 5.
        Assert.Equal(2, m.GradeEntryCount)
        Assert.Equal(5.0, m.FindUnassignedGradeEntry("D1").CalculatedScore)
        ' D2's response lands on the entry already assigned to that device, with one response and
        ' a score of 0 for the answer B.
        Assert.Equal(1, known.ResponseCount)
        Assert.Equal(0.0, known.CalculatedScore)
        Assert.Equal(2, m.ResponderCount)
        ' no seats: no grade is shown or waits for upload
        Assert.Equal(0, m.UpdateableScores)
        Assert.Equal(0, m.ActiveParticipantsCount)
    End Sub

End Class
