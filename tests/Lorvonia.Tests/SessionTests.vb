Imports System.IO

Public Class SessionTests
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
        TTSession_Accessor.AttachShadow(copy).LoadQuestionList(s.SaveQuestionList(), Nothing, False)
        Assert.Equal("2 + 2 = ?", copy.Question(0).Text)
    End Sub

    <Fact>
    Public Sub StateFilesAndQuestionFactory()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = NewSession(s)
        s.FileName = Path.Combine(Path.GetTempPath(), "quiz.tpzx")
        Assert.Equal("quiz", s.PlainFileName)
        Assert.Equal(".tpzx", s.Extension)
        Assert.Equal(Path.GetTempPath().TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar, session.WorkingDirectory)
        s.WorkingDirectory = "media"
        Assert.Equal("media" & Path.DirectorySeparatorChar, session.WorkingDirectory)
        Dim added As New List(Of TTQuestion)
        AddHandler session.QuestionAdded, Sub(q) added.Add(q)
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
            Assert.Same(session, q.Parent)
        Next
        Assert.Equal(TTQuestionType.MultiResponse, s.Question(1).TPQuestionType)
        Assert.Equal(TTQuestionType.SingleResponse, s.Question(0).TPQuestionType)
        Assert.Equal(kinds.Count, added.Count)
        Assert.Equal(added, session.Questions)
        Assert.True(s.IsDirty)
        Dim list As ITTQuestionList_Accessor = s
        Assert.Equal(kinds.Count, list.QuestionCount)
        Assert.Equal(1, list.QuestionCount(TTQuestionType.Essay))
        Assert.Same(added(2), list(2))
        Assert.Same(added(3), list(added(3).GUID.ToString()))
        Assert.Null(s.Question(99))
        Assert.True(list.ContainsQuestion(added(0)))
        Assert.Same(session, list.BaseSession)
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
        s.MoveQuestion(0, 2)
        Assert.Equal(New TTQuestion() {b, c, a}, session.Questions)
        Assert.Equal(2, s.IndexOf(a))
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() s.MoveQuestion(0, 3))
        Dim copy As TTQuestion = s.CopyQuestion(a)
        Assert.Equal("first", copy.Text)
        Assert.NotEqual(a.GUID, copy.GUID)
        Dim exact As TTQuestion = s.ExactCopyQuestion(a)
        Assert.Equal(a.GUID, exact.GUID)
        Dim repoll As TTQuestion = s.PollQuestion(b)
        Assert.Equal(1, s.IndexOf(repoll))
        Assert.Same(repoll, s.FindQuestionByRepollID(b.GUID))
        Assert.Same(b, s.FindQuestionByID(b.GUID))
        Dim removed As New List(Of TTQuestion)
        AddHandler session.QuestionRemoved, Sub(q) removed.Add(q)
        s.CurrentQuestion = c
        c.Remove()
        Assert.False(s.ContainsQuestion(c))
        Assert.Null(s.CurrentQuestion)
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
        Dim q As MultiChoiceQuestion = Assert.IsType(Of MultiChoiceQuestion)(s.AddQuestionFromTemplate())
        Assert.Equal(3, q.AnswerCount)
        Assert.Equal(TTQuestionType.MultiResponse, q.TPQuestionType)
        Assert.Equal(30, q.CountdownTime)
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
        s.SetTags("cells; dna", "; ")
        s("bank") = "ch1"
        Dim n As New TTNarrative()
        n.Title = "Intro"
        n.GUID = Guid.NewGuid()
        s.AddNarrative(n)
        Dim mc As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
        mc.Text = "Which?"
        mc.AddAnswer("yes", TTValueType.Correct)
        mc.AddAnswer("no")
        mc.NarrativeGUID = n.GUID
        s.AddQuestion(TTQuestionType.Essay).Text = "Why?"
        Dim data As MemoryStream = s.SaveQuestionList()
        Dim l As TTSession_Accessor = Nothing
        Dim loaded As TTSession = NewSession(l)
        Dim counts As New QuestionTypeCounts()
        Assert.True(l.LoadQuestionList(data, counts, False))
        Assert.Equal(2, l.QuestionCount)
        Assert.Equal(2, counts.AllAccepted)
        Dim q0 As MultiChoiceQuestion = Assert.IsType(Of MultiChoiceQuestion)(l.Question(0))
        Assert.Equal("Which?", q0.Text)
        Assert.Equal(2, q0.AnswerCount)
        Assert.True(q0.Answers(0).IsCorrect)
        Assert.Same(loaded, q0.Parent)
        Assert.Equal("Why?", l.Question(1).Text)
        Assert.Equal("Biology", l.Name)
        Assert.Equal("cells, dna", l.AllTags(Nothing))
        Assert.Equal("ch1", l("bank"))
        Assert.Equal("Intro", l.FindNarrative(n.GUID).Title)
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
        Assert.Null(s.AddVersion("A"))
        Assert.Null(s.AddVersion(""))
        Dim b As TTVersion = s.AddVersion("B")
        Assert.Same(session, a.BaseSession)
        Assert.True(s.ContainsVersion("A"))
        Assert.False(s.RenameVersion(a, "B"))
        Assert.True(s.RenameVersion(a, "C"))
        Assert.Same(a, s.Version("C"))
        Dim d As New TTVersion(session, "X")
        Assert.True(s.ReplaceVersion(b, d, "D"))
        Assert.Same(d, s.Version(1))
        Assert.Null(s.Version("B"))
        Dim q As TTQuestion = s.AddQuestion(TTQuestionType.Essay)
        a.AddQuestion(q)
        Assert.True(s.RemoveVersion(a, True)) ' its question was in no other version
        Assert.False(s.RemoveVersion(a, False))
        Assert.Equal(0, s.QuestionCount)
        Assert.Equal(1, s.VersionCount)
        Assert.Equal(New String() {"+A", "+B", "~C", "~D", "-C"}, events.ToArray())
    End Sub

    <Fact>
    Public Sub SeatsFollowTheLicenceOnly()
        Dim s As TTSession_Accessor = Nothing
        Dim session As TTSession = NewSession(s)
        Assert.Equal(0, s.SeatCount)
        s.ActiveSeatCount = 50 ' read from a file: grants nothing
        Assert.Equal(0, s.SeatCount)
        s.RuntimeSeatCount = 3
        Assert.Equal(3, s.SeatCount)
        s.SetInstructorLicense(New TTParticipant())
        Assert.Equal(3, s.SeatCount) ' no instructor seat was handed out by the licence
        s.MetaData = New TTSessionMetaData()
        Assert.Equal(3, s.SeatCount)
        Dim asked As Integer = 0
        AddHandler session.ApplyInstructorLicense, Sub(x) asked += 1
        s.ReapplyInstructorLicenses()
        Assert.Equal(1, asked)
    End Sub
End Class
