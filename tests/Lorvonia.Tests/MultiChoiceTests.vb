' Exercises the multiple-choice question model and its variants: answer ordering and bullets,
' response parsing and scoring, matching, priority ranking, versioned answer orders and XML save
' and load. Most tests build a MultiChoiceQuestion through NewMC, which hands back the plain
' object by ByRef and an accessor over it. A test can then call members through the accessor while
' checking object identity against the plain question. Roundtrip writes through a caller-supplied
' save delegate into a string and reopens it as a reader positioned on the root element, which the
' Load and LoadAnswers calls then consume. Each test builds fresh questions, so no state carries
' between tests.
Imports System.IO
Imports System.Xml

Public Class MultiChoiceTests
    ''' <summary>
    ''' Returns the accessor and assigns the underlying question to q through ByRef, so one call
    ''' yields both. The caller must pass a variable, because an expression would not receive the
    ''' assignment.
    ''' </summary>
    Private Shared Function NewMC(ByRef q As MultiChoiceQuestion) As MultiChoiceQuestion_Accessor
        q = New MultiChoiceQuestion()
        Return MultiChoiceQuestion_Accessor.AttachShadow(q)
    End Function

    ''' <summary>
    ''' Serializes in memory and returns a reader over the same text. The Using block disposes the
    ''' writer before sw is read, which flushes its buffered output; reading sw inside the block
    ''' could give truncated XML.
    ''' </summary>
    Private Shared Function Roundtrip(ByVal save As Action(Of XmlWriter)) As XmlReader
        Dim sw As New StringWriter()
        Using w As XmlWriter = XmlWriter.Create(sw)
            save(w)
        End Using
        Dim r As XmlReader = XmlReader.Create(New StringReader(sw.ToString()))
        ' MoveToContent skips the XML declaration and whitespace, so the reader sits on the root
        ' element when it is handed to the Load methods under test.
        r.MoveToContent()
        Return r
    End Function

    <Fact>
    Public Sub AnswersAreAddedMovedBulletedAndCarryCorrectnessAndPoints()
        Dim q As MultiChoiceQuestion = Nothing
        Dim acc = NewMC(q)
        ' AddAnswer returns the new TTAnswer, whose Question points back at q; the correctness and
        ' points arguments are optional.
        Dim red = acc.AddAnswer("Red")
        Dim blue = acc.AddAnswer("Blue", TTValueType.Correct)
        Dim green = acc.AddAnswer("Green", TTValueType.Incorrect, 2.5)
        ' MoveAnswer(2, 0) takes the answer at index 2 (green) and puts it at index 0, shifting
        ' the rest down: red, blue, green becomes green, red, blue.
        acc.MoveAnswer(2, 0)
        Assert.Equal(New TTAnswer() {green, red, blue}, acc.Answers.ToArray())
        Assert.Same(q, TTAnswer_Accessor.AttachShadow(blue).Question)
        acc.BulletStyle = TTBulletStyle.ALPHA_UPPER
        ' Bullets follow the position after the move. Blue is third, so the upper-case letter
        ' style gives C and the lower-case roman style gives iii for index 2. The zero-based
        ' numeric style gives 0 for green at index 0.
        Assert.Equal("C", acc.GetBullet(blue))
        acc.BulletStyle = TTBulletStyle.ROMAN_LOWER
        Assert.Equal("iii", acc.GetBullet(2))
        acc.BulletStyle = TTBulletStyle.NUMERIC_ZERO
        Assert.Equal("0", acc.GetBullet(green))
        ' HasCorrectAnswer takes a one-based answer number here: 3 is blue (Correct) and 1 is
        ' green (Incorrect).
        Assert.True(acc.HasCorrectAnswer(3))
        Assert.False(acc.HasCorrectAnswer(1))
        Assert.True(TTAnswer_Accessor.AttachShadow(blue).IsCorrect)
        Dim g = TTAnswer_Accessor.AttachShadow(green)
        ' Passing explicit points (2.5) marks the answer as overridden. After UnsetPoints removes
        ' that override, no answer holds hand-set points, so HasAdvancedPoints turns False.
        Assert.True(g.IsOverriden)
        Assert.Equal(2.5, g.Points)
        Assert.True(acc.HasAdvancedPoints)
        g.UnsetPoints()
        Assert.False(acc.HasAdvancedPoints)
        ' Answers can be removed by object or by index. After red goes and then index 0 (green),
        ' only blue remains, and AnswerLookup(1) finds it, so lookup works by one-based position.
        acc.RemoveAnswer(red)
        acc.RemoveAnswer(0)
        Assert.Equal(1, acc.AnswerCount)
        Assert.Same(blue, acc.AnswerLookup(1))
    End Sub

    <Fact>
    Public Sub SingleResponsesAreCheckedStoredAndScored()
        Dim q As MultiChoiceQuestion = Nothing
        Dim acc = NewMC(q)
        acc.AddAnswer("A", TTValueType.Incorrect, 0)
        acc.AddAnswer("B", TTValueType.Correct, 5)
        ' The key "b" is a letter and is stored as the one-based answer number "2". B is the
        ' Correct answer worth 5.
        Dim r As TTResponse = acc.AddResponse("dev1", "b", DateTime.Now)
        Assert.Equal("2", r.Response)
        Assert.Equal(5.0, r.Points)
        Assert.Equal(TTValueType.Correct, r.State)
        ' A second response from the same device replaces the first: ResponseCount stays 1 and
        ' Responses returns the newest response.
        r = acc.AddResponse("dev1", "1", DateTime.Now)
        Assert.Equal(0.0, r.Points)
        Assert.Equal(1, acc.ResponseCount)
        Assert.Same(r, acc.Responses("dev1"))
        ' With FirstResponseOnly set, a further response from dev1 is refused with Nothing and the
        ' stored "1" is kept.
        acc.FirstResponseOnly = True
        Assert.Null(acc.AddResponse("dev1", "2", DateTime.Now))
        Assert.Equal("1", acc.Responses("dev1").Response)
        Assert.Equal(2, acc.HighestResponse)
        Assert.True(acc.IsGraded)
        Assert.Equal(TTQuestionType.SingleResponse, acc.TPQuestionType)
    End Sub

    <Fact>
    Public Sub MultipleResponsesAddUpTheirAnswersPoints()
        Dim q As MultiChoiceQuestion = Nothing
        Dim acc = NewMC(q)
        acc.AddAnswer("A", TTValueType.Correct, 2)
        acc.AddAnswer("B", TTValueType.Incorrect, -1)
        acc.AddAnswer("C", TTValueType.Correct, 3)
        ' A ResponseLimit above 1 makes this a multi-response question. MaxPoints takes the
        ' highest point values the limit allows, here 2 + 3 = 5.
        acc.ResponseLimit = 2
        Assert.Equal(TTQuestionType.MultiResponse, acc.TPQuestionType)
        Assert.Equal(5.0, acc.MaxPoints)
        ' Separators are dropped: "1, 3" is stored as "13". Both chosen answers are Correct, so
        ' the points add to 2 + 3 = 5 and the state is Correct.
        Dim r As TTResponse = acc.AddResponse("d1", "1, 3", DateTime.Now)
        Assert.Equal("13", r.Response)
        Assert.Equal(5.0, r.Points)
        Assert.Equal(TTValueType.Correct, r.State)
        ' Including an Incorrect answer still sums points, 2 + (-1) = 1, but it makes the state
        ' Incorrect.
        r = acc.AddResponse("d2", "12", DateTime.Now)
        Assert.Equal(1.0, r.Points)
        Assert.Equal(TTValueType.Incorrect, r.State)
        ' AddSingleResponse appends one choice to the device's existing response in the order
        ' given, so "3" followed by "1" becomes "31".
        acc.AddSingleResponse("d3", "3", DateTime.Now)
        r = acc.AddSingleResponse("d3", "1", DateTime.Now)
        Assert.Equal("31", r.Response)
        ' Counts per answer across d1 (13), d2 (12) and d3 (31) come out as: answer 1 chosen three
        ' times, answer 2 once, answer 3 twice.
        Dim res As TTResults = acc.GetResults()
        Assert.Equal(New Double() {3, 1, 2}, res.Results.Select(Function(x) x.Count).ToArray())
        ' CorrectValues lists the one-based numbers of the Correct answers, separated by commas.
        ' TotalCorrect counts the fully correct responses, which are d1 and d3.
        Assert.Equal("1,3", res.CorrectValues)
        Assert.Equal(2, res.TotalCorrect)
        ' With all-or-nothing scoring, Score rescores the stored responses from ScoringInfo. A
        ' fully correct response gets Correct (10) and any other gets Incorrect (-1), and
        ' MaxPoints becomes the single Correct value.
        q.ScoringInfo.Correct = 10
        q.ScoringInfo.Incorrect = -1
        acc.AllOrNothingScoring = True
        acc.Score()
        Assert.Equal(10.0, acc.Responses("d1").Points)
        Assert.Equal(-1.0, acc.Responses("d2").Points)
        Assert.Equal(10.0, acc.MaxPoints)
    End Sub

    <Fact>
    Public Sub VerifyResponseKeepsKeysWithinAnswersLimitAndDuplicates()
        Dim q As MultiChoiceQuestion = Nothing
        Dim acc = NewMC(q)
        ' SetAnswers replaces the answers with three plain ones, so the valid keys are 1 to 3 or a
        ' to c in either case.
        acc.SetAnswers(New String() {"a", "b", "c"})
        acc.ResponseLimit = 2
        ' VerifyResponse returns the normalized keys, or "" when it rejects the input. "B a" keeps
        ' entry order as "21", and "1123" drops the repeated 1 and stops at the limit of two,
        ' giving "12". An out-of-range 4, an unknown character or empty input gives "".
        Assert.Equal("21", acc.VerifyResponse("B a"))
        Assert.Equal("12", acc.VerifyResponse("1123"))
        Assert.Equal("", acc.VerifyResponse("4"))
        Assert.Equal("", acc.VerifyResponse("1x"))
        Assert.Equal("", acc.VerifyResponse(""))
        ' Allowing duplicates keeps repeated keys, but the limit still applies: "111" becomes
        ' "11".
        acc.AllowDuplicates = True
        Assert.Equal("11", acc.VerifyResponse("111"))
        ' AddResponse still stores a rejected response, flagged Invalid with zero points, rather
        ' than returning Nothing.
        Dim bad As TTResponse = acc.AddResponse("d", "9", DateTime.Now)
        Assert.True(bad.Invalid)
        Assert.Equal(0.0, bad.Points)
    End Sub

    <Fact>
    Public Sub AnswerLimitsAndBadPositionsAreRefused()
        Dim q As MultiChoiceQuestion = Nothing
        Dim acc = NewMC(q)
        ' Fills the question to MaxAnswers. The answer at index 9 is reachable as AnswerLookup(0)
        ' and by the letter J, and its normalized key is "0".
        For i As Integer = 1 To MultiChoiceQuestion.MaxAnswers
            acc.AddAnswer("a" & i)
        Next
        Assert.Same(acc.Answers(9), acc.AnswerLookup(0))
        Assert.Equal("0", acc.VerifyResponse("J"))
        ' Adding past MaxAnswers throws, and AnswerLookup(11) returns Nothing.
        Assert.ThrowsAny(Of Exception)(Sub() acc.AddAnswer("eleven"))
        Assert.Null(acc.AnswerLookup(11))
        ' Valid returns "" for a usable question and a non-empty message otherwise; a single
        ' answer is not enough.
        Assert.Equal("", acc.Valid)
        acc.SetAnswers(New String() {"only"})
        Assert.NotEqual("", acc.Valid)
    End Sub

    <Fact>
    Public Sub TrueFalseQuestionsHaveTrueAndFalseAnswers()
        Dim q As MultiChoiceQuestion = Nothing
        Dim acc = NewMC(q)
        ' Turning TrueFalse on replaces the answers with True and False and forces ResponseLimit
        ' back to 1, even though 3 was set first. The keys t and F map to 1 and 2, and 3 is out of
        ' range.
        acc.ResponseLimit = 3
        acc.TrueFalse = True
        Assert.Equal(New String() {"True", "False"}, acc.Answers.Select(Function(a) a.Text).ToArray())
        Assert.Equal(1, acc.ResponseLimit)
        Assert.Equal("1", acc.VerifyResponse("t"))
        Assert.Equal("2", acc.VerifyResponse("F"))
        Assert.Equal("", acc.VerifyResponse("3"))
    End Sub

    <Fact>
    Public Sub AnswersAndSettingsSurviveSaveAndLoad()
        Dim q As MultiChoiceQuestion = Nothing
        Dim acc = NewMC(q)
        ' The setup covers each answer field that SaveAnswers should write: HTML, attached files,
        ' custom properties, correctness, and hand-set points on a NoValue answer.
        Dim a = acc.AddAnswer("Plain", TTValueType.Correct)
        a.HTML = "<b>Plain</b>"
        a.AddFile("pic.png")
        a.TTProperty("tag") = "x"
        acc.AddAnswer("Manual", TTValueType.NoValue, 1.5)
        Dim q2 As MultiChoiceQuestion = Nothing
        Dim acc2 = NewMC(q2)
        ' Loading into a fresh question keeps each answer's ID and re-parents the answers to q2
        ' rather than to the question they were saved from.
        acc2.LoadAnswers(Roundtrip(Sub(w) acc.SaveAnswers(w)))
        Assert.Equal(2, acc2.AnswerCount)
        Dim b = acc2.Answers(0)
        Assert.Equal(a.ID, b.ID)
        Assert.Equal("<b>Plain</b>", b.HTML)
        Assert.True(b.IsCorrect)
        Assert.Equal(New String() {"pic.png"}, b.Files.ToArray())
        Assert.Equal("x", b.TTProperty("tag"))
        Assert.Same(q2, b.Question)
        Assert.Equal(TTValueType.NoValue, acc2.Answers(1).ValueType)
        Assert.Equal(1.5, acc2.Answers(1).Points)
        Assert.True(acc2.Answers(1).IsOverriden)
    End Sub

    <Fact>
    Public Sub MatchingPairsAreScoredPerMatch()
        Dim q As New MatchingQuestion()
        Dim acc = MatchingQuestion_Accessor.AttachShadow(q)
        Dim one = q.AddAnswer("one")
        Dim two = q.AddAnswer("two")
        ' SetMatch fills slots 0 and 1. Slot 3 is refused because slot 2 is empty, and an answer
        ' that does not belong to q is refused too.
        Assert.True(acc.SetMatch(0, "I", Nothing, one))
        Assert.True(acc.SetMatch(1, "II", "<i>II</i>", two))
        Assert.False(acc.SetMatch(3, "gap", Nothing, one))
        Assert.False(acc.SetMatch(0, "foreign", Nothing, New TTAnswer()))
        ' Per-match overrides set each match's score, so 2 + 3 gives a MaxPoints of 5.
        acc.Match(0).SetOverride(2)
        acc.Match(1).SetOverride(3)
        Assert.Equal(2, acc.MatchCount)
        Assert.Equal(TTQuestionType.Matching, acc.TPQuestionType)
        ' Match bullets use lower-case letters, so the match at index 1 is b.
        Assert.Equal("b", acc.GetMatchBullet(1))
        Assert.Equal(5.0, acc.MaxPoints)
        ' Each character of a matching response picks the answer for the match in that position.
        ' "12" gets both right for 5 points. "1-" leaves the second match open, earns only the
        ' first match's 2 and is Incorrect. Three characters for two matches make the response
        ' Invalid.
        Dim r As TTResponse = acc.AddResponse("d1", "12", DateTime.Now)
        Assert.Equal(5.0, r.Points)
        Assert.Equal(TTValueType.Correct, r.State)
        r = acc.AddResponse("d2", "1-", DateTime.Now)
        Assert.Equal(2.0, r.Points)
        Assert.Equal(TTValueType.Incorrect, r.State)
        Assert.True(acc.AddResponse("d3", "123", DateTime.Now).Invalid)
        Dim res As TTResults = acc.GetResults()
        ' The counts come out as 2 and 1: the first position was answered 1 by both valid
        ' responses and the second was answered 2 only by d1. The invalid d3 adds nothing.
        Assert.Equal(New Double() {2, 1}, res.Results.Select(Function(x) x.Count).ToArray())
        ' DeleteMatch shifts the later matches up, so two moves to slot 0; an index past the end
        ' returns False.
        Assert.True(acc.DeleteMatch(0))
        Assert.False(acc.DeleteMatch(5))
        Assert.Same(two, acc.Match(0).Answer)
    End Sub

    <Fact>
    Public Sub AnOpenMatchMatchesNoAnswer()
        Dim q As New MatchingQuestion()
        Dim acc = MatchingQuestion_Accessor.AttachShadow(q)
        For i As Integer = 1 To 10
            q.AddAnswer("a" & i)
        Next
        ' Match 0 expects the tenth answer and match 1 expects the first answer.
        acc.SetMatch(0, "x", Nothing, q.AnswerLookup(10))
        acc.SetMatch(1, "y", Nothing, q.AnswerLookup(1))
        ' The dash leaves match 0 open instead of matching the tenth answer, and "1" satisfies
        ' match 1. That gives one good match, and the whole response is Incorrect.
        Dim r As TTResponse = acc.AddResponse("d1", "-1", DateTime.Now)
        Assert.Equal(1, r.GoodMatches)
        Assert.Equal(TTValueType.Incorrect, r.State)
    End Sub

    <Fact>
    Public Sub MatchesSurviveSaveAndLoad()
        Dim q As New MatchingQuestion()
        Dim acc = MatchingQuestion_Accessor.AttachShadow(q)
        q.AddAnswer("one")
        Dim two = q.AddAnswer("two")
        acc.SetMatch(0, "II", "<i>II</i>", two)
        acc.Match(0).AddFile("m.png")
        acc.Match(0).SetOverride(4)
        q.BulletStyle = TTBulletStyle.ALPHA_LOWER
        q.GroupName = "grp"
        Dim q2 As New MatchingQuestion()
        Dim acc2 = MatchingQuestion_Accessor.AttachShadow(q2)
        ' The round trip covers the match's HTML, files and override score, plus question settings
        ' such as bullet style and group name.
        acc2.Load(Roundtrip(Sub(w) acc.Save(w, True)))
        Assert.Equal(TTBulletStyle.ALPHA_LOWER, q2.BulletStyle)
        Assert.Equal("grp", q2.GroupName)
        Dim m = acc2.Match(0)
        ' The loaded match refers to q2's own answer at the same index, not to the object it was
        ' saved from.
        Assert.Same(q2.Answers(1), m.Answer)
        Assert.Equal("<i>II</i>", m.HTML)
        Assert.Equal("<i>II</i>", m.HTMLWithFullImagePaths)
        Assert.Equal(4.0, m.Score)
        Assert.Equal(New String() {"m.png"}, m.Files.ToArray())
    End Sub

    <Fact>
    Public Sub RankingWeightsCountInTheResults()
        Dim q As New PriorityRankingQuestion()
        Dim acc = PriorityRankingQuestion_Accessor.AttachShadow(q)
        For Each s As String In New String() {"x", "y", "z"}
            ' Adds three NoValue answers. Setting ResponseLimit to 3 then gives the default
            ' weights 3, 2, 1, one per rank.
            q.AddAnswer(s, TTValueType.NoValue)
        Next
        acc.ResponseLimit = 3
        Assert.Equal(New Integer() {3, 2, 1}, acc.iaWeights)
        acc.ResponseWeight(0) = 5
        ' A weight above MaxWeight is clamped to MaxWeight.
        acc.ResponseWeight(2) = PriorityRankingQuestion.MaxWeight + 10
        Assert.Equal(PriorityRankingQuestion.MaxWeight, acc.ResponseWeight(2))
        acc.ResponseWeight(2) = 1
        ' Each ranked answer earns the weight of its position, with weights 5, 2, 1. d1 "312"
        ' gives answer 3 five, answer 1 two and answer 2 one; d2 "13" gives answer 1 five and
        ' answer 3 two. The totals are 7, 1 and 7.
        acc.AddResponse("d1", "312", DateTime.Now)
        acc.AddResponse("d2", "13", DateTime.Now)
        Assert.Equal(New Double() {7, 1, 7}, acc.GetResults().Results.Select(Function(x) x.Count).ToArray())
        Assert.Equal(TTQuestionType.PriorityRanking, acc.TPQuestionType)
        Dim q2 As New PriorityRankingQuestion()
        Dim acc2 = PriorityRankingQuestion_Accessor.AttachShadow(q2)
        ' Load restores the limit and the edited weights.
        acc2.Load(Roundtrip(Sub(w) acc.Save(w, True)))
        Assert.Equal(3, acc2.ResponseLimit)
        Assert.Equal(New Integer() {5, 2, 1}, acc2.iaWeights)
    End Sub

    <Fact>
    Public Sub VersionsShowAnswersInTheirOwnOrder()
        Dim q As MultiChoiceQuestion = Nothing
        Dim acc = NewMC(q)
        Dim a = acc.AddAnswer("a", TTValueType.Correct, 4)
        Dim b = acc.AddAnswer("b", TTValueType.Incorrect, 0)
        Dim c = acc.AddAnswer("c", TTValueType.Incorrect, 0)
        Dim vq As New TTVersionedMultiChoiceQuestion(q, Nothing)
        Dim vacc = TTVersionedMultiChoiceQuestion_Accessor.AttachShadow(vq)
        Assert.False(vacc.IsRandomized)
        ' With the map {2, 0, 1}, position i of the version shows base answer map(i), giving the
        ' order c, a, b. So a is second and gets bullet 2, while FindBaseAnswerIndex returns b's
        ' base index 1.
        vacc.MapAnswers(New Integer() {2, 0, 1})
        Assert.True(vacc.IsRandomized)
        Assert.Same(a, vacc.Answers(1))
        Assert.Equal("2", vacc.GetBullet(a))
        Assert.Equal(1, vacc.FindBaseAnswerIndex(b))
        ' HasCorrectAnswer(2) checks the version's second slot, which holds a.
        Assert.True(vacc.HasCorrectAnswer(2))
        ' Responses are entered in version numbering and stored in base numbering, so version "2"
        ' is stored as base "1" (a) and is worth 4. ConvertResponseForVersion goes the other way.
        ' ConvertAnswer maps version 1 and 2 to base 3 and 1, giving "31", and the history keeps
        ' the entered "2".
        Dim r As TTResponse = vacc.AddResponse("d1", "2", DateTime.Now)
        Assert.Equal("1", r.Response)
        Assert.Equal(4.0, r.Points)
        Assert.Equal("2", vacc.ConvertResponseForVersion("1"))
        Assert.Equal("31", vacc.ConvertAnswer("12", False))
        Assert.Equal("2", vacc.ResponseHistoryEntries("d1").Single().Response)
        ' Results follow the version order c, a, b, with a's single response counted in the
        ' middle.
        Dim res As TTResults = vacc.GetResults(Nothing)
        Assert.Equal(New String() {"c", "a", "b"}, res.Results.Select(Function(x) x.Name).ToArray())
        Assert.Equal(New Double() {0, 1, 0}, res.Results.Select(Function(x) x.Count).ToArray())
        Assert.Contains("<td class=""bullet"">1.</td><td class=""answer"">c</td>", vacc.GetQuestionHTML(False))
        ' MoveAnswer on a version edits only its map: moving slot 0 (c) to slot 2 turns {2, 0, 1}
        ' into {0, 1, 2}.
        vacc.MoveAnswer(0, 2)
        Assert.Equal(New Integer() {0, 1, 2}, vacc.AnswerMap)
        ' The saved element carries the base question's GUID as its ID and the map separated by
        ' commas.
        Dim saved As XElement = XElement.Load(Roundtrip(Sub(w) vacc.Save(w)))
        Assert.Equal(q.GUID.ToString(), CStr(saved.Attribute("ID")))
        Assert.Equal("0,1,2", saved.Element("AnswerMap").Value)
    End Sub

    <Fact>
    Public Sub VersionedQuestionsServeTheVersionsQuestionList()
        Dim q As MultiChoiceQuestion = Nothing
        Dim acc = NewMC(q)
        acc.AddAnswer("a")
        Dim b = acc.AddAnswer("b")
        ' Text set through the version lands on q, while the answer order is kept per version.
        Dim vq As TTVersionedQuestion = TTVersionedQuestion.Create(q, New TTVersion())
        Dim asQuestion = ITTQuestion_Impl.AttachShadow(vq)
        asQuestion.Text = "Which?"
        Assert.Equal("Which?", q.Text)
        Assert.True(asQuestion.IsVersion)
        Dim impl = ITTMultiChoiceQuestion_Impl.AttachShadow(vq)
        Assert.Same(q, impl.MultichoiceBase)
        ' Moving b to the front through the version gives b bullet 1 there, while the base still
        ' gives b bullet 2.
        impl.MoveAnswer(1, 0)
        Assert.Equal("1", impl.GetBullet(b))
        Assert.Equal("2", ITTMultiChoiceQuestion_Impl.AttachShadow(q).GetBullet(b))
        ' An answer added to the base afterwards appears at the end of the version's list.
        acc.AddAnswer("c")
        Assert.Equal(3, impl.AnswerCount)
        Assert.Equal("c", impl.Answers(2).Text)
        ' A TTVersionedQuestion built with the parameterless constructor reports IsVersion False.
        Assert.False(New TTVersionedQuestion().IsVersion)
    End Sub

    <Fact>
    Public Sub PointsComeFromTheScoringUnlessSetByHand()
        Dim q As MultiChoiceQuestion = Nothing
        Dim acc = NewMC(q)
        ' Answers without hand-set points take them from ScoringInfo by value type: Correct 10,
        ' Incorrect -2, NoValue 0.
        q.ScoringInfo.Correct = 10
        q.ScoringInfo.Incorrect = -2
        Dim a = TTAnswer_Accessor.AttachShadow(acc.AddAnswer("a", TTValueType.Correct))
        Dim b = TTAnswer_Accessor.AttachShadow(acc.AddAnswer("b", TTValueType.Incorrect))
        Dim c = TTAnswer_Accessor.AttachShadow(acc.AddAnswer("c", TTValueType.NoValue))
        Assert.Equal(New Double() {10, -2, 0}, New Double() {a.Points, b.Points, c.Points})
        Assert.Equal(10.0, acc.MaxPoints)
        ' Two Correct answers under a limit of 2 allow 10 + 10. Giving c 15 by hand raises the
        ' best pair to 10 + 15 = 25. All-or-nothing ignores per-answer points and caps the maximum
        ' at ScoringInfo.Correct, which is 10.
        b.ValueType = TTValueType.Correct
        acc.ResponseLimit = 2
        Assert.Equal(20.0, acc.MaxPoints)
        c.SetPoints(15)
        Assert.Equal(25.0, acc.MaxPoints)
        acc.AllOrNothingScoring = True
        Assert.Equal(10.0, acc.MaxPoints)
    End Sub
End Class
