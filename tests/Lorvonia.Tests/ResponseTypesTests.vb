' Exercises the concrete question types with xUnit facts: short-answer keyword matching, numeric
' values and ranges, essays, unknown types, moment-to-moment periods and tags, hot spot regions
' and images, response history, hand-set points and wagers. RoundTrip saves a question with its
' responses and loads it into a new instance of the requested type, so most facts end by checking
' that settings persist. Responses are scored as they are added, against the settings in force at
' that moment. After changing keywords, answers or regions, the facts call Score to re-evaluate.
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Xml

Public Class ResponseTypesTests
    ''' <summary>
    ''' Local-kind base time; M2M periods and response order are measured as offsets from it.
    ''' </summary>
    Private Shared ReadOnly T0 As New DateTime(2026, 1, 1, 9, 0, 0)

    ''' <summary>Saves a question through its accessor and loads the XML into a fresh question.</summary>
    Private Shared Function RoundTrip(Of Q As {TTQuestion, New})(ByVal a As TTQuestion_Accessor) As Q
        ' Save is called with False so responses are written too; MoveToContent then puts the
        ' reader on the Question element before Load.
        Dim sb As New StringBuilder()
        Dim w As XmlWriter = XmlWriter.Create(sb)
        a.Save(w, False)
        w.Flush()
        Dim copy As New Q()
        Dim r As XmlReader = XmlReader.Create(New StringReader(sb.ToString()))
        r.MoveToContent()
        copy.Load(r)
        Return copy
    End Function

    <Fact>
    Public Sub ShortAnswerMatchesKeywordsAsWholeWords()
        Dim q As New ShortAnswerQuestion()
        Dim a As ShortAnswerQuestion_Accessor = ShortAnswerQuestion_Accessor.AttachShadow(q)
        a.ScoringInfo.Correct = 10
        a.ScoringInfo.Incorrect = 1
        ' SetKeywords trims entries and drops blanks and case-insensitive duplicates: Paris, "
        ' paris " and the empty string collapse to Paris, leaving Paris and Lyon in input order.
        a.SetKeywords(New String() {"Paris", " paris ", "", "Lyon"})
        Assert.Equal(New String() {"Paris", "Lyon"}, a.Keywords.ToArray())
        ' By default keywords match whole words, ignoring case: this answer contains paris and
        ' Lyon, so GoodMatches is 2 and it earns Correct 10. Parisian contains Paris only inside a
        ' longer word, so it earns Incorrect 1.
        Dim good As TTResponse = a.AddResponse("d1", "I think paris or Lyon", T0)
        Assert.Equal(2, good.GoodMatches)
        Assert.Equal(TTValueType.Correct, good.State)
        Assert.Equal(10.0, good.Points)
        Dim bad As TTResponse = a.AddResponse("d2", "Parisian", T0)
        Assert.Equal(TTValueType.Incorrect, bad.State)
        Assert.Equal(1.0, bad.Points)
        a.AddResponse("d3", "PARIS", T0)
        Dim res As TTResults = a.GetResults()
        Assert.Equal(3, res.Responses)
        ' GetMatchCount counts the matching responses in the results: d1 and PARIS from d3, but
        ' not d2.
        Assert.Equal(2, a.GetMatchCount(res))
        ' case sensitive: "PARIS" and "paris" no longer match
        a.IsCaseSensitive = True
        ' After the switch to case-sensitive matching, Score re-evaluates: PARIS now fails and d1
        ' keeps only its Lyon match.
        a.Score()
        Assert.Equal(TTValueType.Incorrect, a.Responses("d3").State)
        Assert.Equal(1, a.Responses("d1").GoodMatches)
        ' RemoveKeyword takes an index, so removing 1 drops Lyon before Nice is appended.
        a.RemoveKeyword(1)
        a.AddKeyword("Nice")
        Dim copy As ShortAnswerQuestion = RoundTrip(Of ShortAnswerQuestion)(a)
        Assert.Equal(New String() {"Paris", "Nice"}, copy.Keywords.ToArray())
        Assert.True(copy.IsCaseSensitive)
        a.ClearKeywords()
        ' With no keywords the question is ungraded and MaxPoints is 0.
        Assert.False(a.IsGraded)
        Assert.Equal(0.0, a.MaxPoints)
    End Sub

    <Fact>
    Public Sub NumericResponsesAgainstAcceptableValueAndRange()
        Dim q As New NumericResponseQuestion()
        Dim a As NumericResponseQuestion_Accessor = NumericResponseQuestion_Accessor.AttachShadow(q)
        a.ScoringInfo.Correct = 5
        ' A single answer selects CorrectOnly with that value as the acceptable one.
        a.SetAnswers(New String() {"3.5"})
        Assert.Equal(NumericResponseValueType.CorrectOnly, a.NumericValueType)
        ' A comma is read as a decimal point: 3,5 parses to 3.5, is shown back as 3.5 and matches
        ' the acceptable value.
        Dim r As TTResponse = a.AddResponse("d1", "3,5", T0)
        Dim n As NumericResponse_Accessor = NumericResponse_Accessor.AttachShadow(r)
        Assert.Equal(3.5, n._response)
        Assert.Equal("3.5", n.Response)
        Assert.Equal(TTValueType.Correct, r.State)
        Assert.Equal(5.0, r.Points)
        ' Text that does not parse is kept as typed and flagged Invalid, and GetKeywordValue gives
        ' NaN for it.
        Dim junk As TTResponse = a.AddResponse("d2", "many", T0)
        Assert.True(junk.Invalid)
        Assert.Equal("many", junk.Response)
        Assert.True(Double.IsNaN(a.GetKeywordValue(junk)))
        a.AddResponse("d3", "10", T0)
        a.AddResponse("d4", "12", T0)
        ' range only: 10 and 12 are inside 9..12, 3.5 is not
        a.SetAnswers(New String() {"12", "9"})
        Assert.Equal(NumericResponseValueType.RangeOnly, a.NumericValueType)
        Assert.Equal(9.0, a.MinimumValue)
        a.Score()
        Assert.Equal(TTValueType.Incorrect, a.Responses("d1").State)
        Dim res As TTResults = a.GetResults()
        Assert.Equal(2, a.GetMatchCount(res))
        Assert.Equal(10.0, res.Median)
        Assert.Equal(25.5 / 3, res.Mean, 6)
        ' CorrectAndRange accepts either the range or the exact value. 13 is outside both, while
        ' 3.5, 10 and 12 now match, which gives 3.
        a.NumericValueType = NumericResponseValueType.CorrectAndRange
        a.AcceptableValue = 3.5
        Assert.Equal(TTValueType.Incorrect, a.AddResponse("d5", "13", T0).State)
        Assert.Equal(3, a.GetMatchCount(a.GetResults()))
        Dim copy As NumericResponseQuestion = RoundTrip(Of NumericResponseQuestion)(a)
        Assert.Equal(NumericResponseValueType.CorrectAndRange, copy.NumericValueType)
        Assert.Equal(12.0, copy.MaximumValue)
        Assert.Equal(3.5, copy.AcceptableValue)
        ' Mode None scores nothing and leaves the question ungraded.
        a.NumericValueType = NumericResponseValueType.None
        a.Score()
        Assert.Equal(0.0, a.Responses("d3").Points)
        Assert.False(a.IsGraded)
    End Sub

    <Fact>
    Public Sub EssaysEarnTheirValueWhenAnswered()
        Dim q As New EssayQuestion()
        Dim a As EssayQuestion_Accessor = EssayQuestion_Accessor.AttachShadow(q)
        ' An essay earns CorrectValue when its text is not blank, and the stored text is trimmed.
        ' Whitespace-only input is Incorrect with 0 points but still counts as a response.
        a.CorrectValue = 4
        Assert.Equal(4.0, a.AddResponse("d1", "  A long essay. ", T0).Points)
        Assert.Equal("A long essay.", a.Responses("d1").Response)
        Dim blank As TTResponse = a.AddResponse("d2", "   ", T0)
        Assert.Equal(0.0, blank.Points)
        Assert.Equal(TTValueType.Incorrect, blank.State)
        Assert.Equal(2, a.GetResults().Responses)
        Assert.Equal(4.0, RoundTrip(Of EssayQuestion)(a).CorrectValue)
    End Sub

    <Fact>
    Public Sub UnknownQuestionsKeepTheirTypeAndScoreNothing()
        ' Poll3D is not a known type, so the question reports Unknown but keeps the node name. It
        ' scores responses as NoValue with 0 points and writes Poll3D back as its QuestionType.
        Dim xml As String = "<Question QuestionType=""Poll3D"" GUID=""" & Guid.NewGuid().ToString() & """><QuestionText>Q</QuestionText></Question>"
        Dim q As New UnknownQuestion()
        Dim a As UnknownQuestion_Accessor = UnknownQuestion_Accessor.AttachShadow(q)
        Dim r As XmlReader = XmlReader.Create(New StringReader(xml))
        r.MoveToContent()
        a.Load(r)
        Assert.Equal("Poll3D", a._nodeName)
        Assert.Equal(TTQuestionType.Unknown, a.TPQuestionType)
        Dim resp As TTResponse = a.AddResponse("d1", "x", T0)
        Assert.Equal(0.0, resp.Points)
        Assert.Equal(TTValueType.NoValue, resp.State)
        Assert.Equal(TTValueType.NoValue, a.GetResults().Results(0).ValueType)
        Dim sb As New StringBuilder()
        Dim w As XmlWriter = XmlWriter.Create(sb)
        a.Save(w, False)
        w.Flush()
        Assert.Equal("Poll3D", XElement.Parse(sb.ToString()).Attribute("QuestionType").Value)
    End Sub

    <Fact>
    Public Sub M2MAveragesEachPeriodAndKeepsItsChanges()
        Dim q As New M2MQuestion()
        Dim a As M2MQuestion_Accessor = M2MQuestion_Accessor.AttachShadow(q)
        ' A PeriodLength of 1000 puts offsets of 0, 1.2 and 2.5 seconds into periods 0, 1 and 2,
        ' so HighestPeriod is 2.
        a.PeriodLength = 1000
        a.AddResponse("d1", "5", T0)
        a.AddResponse("d2", "3", T0.AddSeconds(1.2))
        a.AddResponse("d1", "7", T0.AddSeconds(2.5))
        ' The unparsable value from d2 is flagged Invalid but still enters its history, which then
        ' holds two entries.
        Assert.True(a.AddResponse("d2", "x", T0.AddSeconds(2.6)).Invalid)
        Assert.Equal(2, a.HighestPeriod)
        a.CalcResults()
        ' Each period averages the values held by the devices at that point: period 0 has d1 at 5
        ' and d2 at 0, giving 2.5; period 1 has 5 and 3, giving 4; period 2 has 7 and 3, giving 5.
        Assert.Equal(New Double() {2.5, 4, 5}, a.GetM2MResults().ToArray())
        Assert.Equal(New String() {"0:5", "2:7"}, a.M2MResponses("d1").AnswerChanges)
        Assert.Equal(2, a.ResponseHistory("d2").ResponseHistory.Count())
        ' Adding an existing tag name again moves the tag: Start goes from period 0 to 1, so no
        ' tag remains at 0, and removing Climax leaves one tag.
        a.AddTag("Start", 0)
        a.AddTag("Climax", 2)
        a.AddTag("Start", 1)
        Assert.Equal("Start", a.FindTag(1).Name)
        Assert.Null(a.FindTag(0))
        a.RemoveTag("Climax")
        Assert.Single(a.Tags)
        Dim copy As M2MQuestion = RoundTrip(Of M2MQuestion)(a)
        Assert.Equal(New Double() {2.5, 4, 5}, copy.GetM2MResults().ToArray())
        Assert.Equal(1, copy.FindTag("Start").Period)
        Assert.Equal(TTQuestionType.M2M, copy.TPQuestionType)
        ' a legacy question keeps its old data as text
        a.IsLegacy = True
        a.LegacyData = "1,2,3"
        Dim legacy As M2MQuestion = RoundTrip(Of M2MQuestion)(a)
        Assert.Equal(TTQuestionType.M2MLegacy, legacy.TPQuestionType)
        Assert.Equal("1,2,3", legacy.LegacyData)
    End Sub

    <Fact>
    Public Sub M2MResponseChainHoldsAndFadesValues()
        Dim r As New M2MResponse()
        Dim a As M2MResponse_Accessor = M2MResponse_Accessor.AttachShadow(r)
        ' The readings below show 4 taking effect at period 2 and 8 at period 5. The later 9 at
        ' period 5 replaces 8 instead of adding a third change, and each change links to the one
        ' before it. With dFade 0.5, the 4 read two periods later gives 1, which is consistent
        ' with 4 * 0.5 * 0.5.
        a.AddChange(4, 2)
        a.AddChange(8, 5)
        a.AddChange(9, 5)
        Assert.Equal(2, a.Changes.Count)
        Assert.Same(a.Changes(0), a.Changes(1).PrevChange)
        Assert.Equal(0.0, a.ValueAtPeriod(1))
        Assert.Equal(4.0, a.ValueAtPeriod(4))
        Assert.Equal(9.0, a.ValueAtPeriod(7))
        Assert.Equal(4.0, a.ValueAtPeriod(3))
        a.dFade = 0.5
        Assert.Equal(1.0, a.ValueAtPeriod(4))
    End Sub

    <Fact>
    Public Sub HotSpotScoresPointsInsideARegion()
        Dim q As New HotSpotQuestion()
        q.ScoringInfo.Correct = 3
        Dim g As New HotSpotGroup()
        ' The arguments act as two corners: the second rectangle spans 90..100 on each axis, so
        ' 95.5,92 falls inside it, while 60,30 lies past the first rectangle's right edge at 50.
        g.Shapes.Add(New HotSpotRectangle(10, 10, 50, 40))
        g.Shapes.Add(New HotSpotRectangle(100, 100, 90, 90))
        Dim inside As TTResponse = q.AddResponse("d1", "20.5,30", T0)
        ' In this point text the comma is a decimal point and the semicolon separates the
        ' coordinates, giving 95.5,92, which is stored back in comma form.
        Dim comma As TTResponse = q.AddResponse("d2", "95,5; 92", T0)
        Dim outside As TTResponse = q.AddResponse("d3", "60,30", T0)
        ' While no regions exist the responses carry NoValue; calling Score after Areas is filled
        ' evaluates them.
        Assert.Equal(TTValueType.NoValue, inside.State)
        ' as the editor does: regions in, then score
        q.Areas.Clear()
        q.Areas.Add(g)
        q.Score()
        Assert.Equal(3.0, inside.Points)
        Assert.Equal(3.0, comma.Points)
        Assert.Equal(TTValueType.Incorrect, outside.State)
        Dim h As HotSpotResponse_Accessor = HotSpotResponse_Accessor.AttachShadow(comma)
        Assert.Equal(95.5F, h.X)
        Assert.Same(g, h.Group)
        Assert.Equal("95.5,92", h.StoredResponse)
        Assert.Equal(92.0F, h.PointResponse.Y)
        ' Point text that does not parse marks the response Invalid and is reported as typed.
        h.SetPointResponse("left")
        Assert.True(h.Invalid)
        Assert.Equal("left", h.ReportResponse)
        Dim res As TTResults = q.GetResults()
        Assert.Equal(1.0, res.Result(0).Count)
        Assert.Equal(1, res.Result(1).PointResponses.Count)
    End Sub

    <Fact>
    Public Sub HotSpotKeepsImageAndRegionsInTheSessionFile()
        ' The question, its compressed image, one region and a response all go through the
        ' session's Save and Load together. The copy is scored only after loading, so a Correct
        ' state shows the region survived.
        Dim s As TTSession_Accessor = TTSession_Accessor.AttachShadow(New TTSession())
        Dim q As HotSpotQuestion = CType(s.AddQuestion(TTQuestionType.HotSpot), HotSpotQuestion)
        Using bmp As New Bitmap(40, 30)
            bmp.SetPixel(3, 4, Color.Red)
            q.SaveHotSpotImage(HotSpotQuestion.CompressImage(bmp))
        End Using
        Dim g As New HotSpotGroup()
        g.Shapes.Add(New HotSpotRectangle(1, 2, 3, 4))
        q.Areas.Add(g)
        q.AddResponse("d1", "2,3", T0)
        Dim loaded As New TTSession()
        Assert.True(TTSession_Accessor.AttachShadow(loaded).Load(s.Save(), Nothing))
        Dim copy As HotSpotQuestion = CType(loaded.Questions.Single(), HotSpotQuestion)
        copy.Score()
        Assert.Equal(TTValueType.Correct, copy.Responses("d1").State)
        Using img As Image = copy.LoadHotSpotImage()
            Assert.Equal(40, img.Width)
            Assert.Equal(Color.Red.ToArgb(), CType(img, Bitmap).GetPixel(3, 4).ToArgb())
        End Using
        ' Edges are inclusive: the rectangle 1,2,3,4 contains 3,4 but not 3.1,4.
        Assert.True(copy.Areas(0).ContainsPoint(New PointF(3, 4)))
        Assert.False(copy.Areas(0).ContainsPoint(New PointF(3.1F, 4)))
        ' Saving Nothing clears the image, so LoadHotSpotImage then returns Nothing.
        q.SaveHotSpotImage(Nothing)
        Assert.Null(q.LoadHotSpotImage())
        ' a picture too big as PNG comes back as JPEG
        Using noise As New Bitmap(800, 800)
            ' The fixed seed 1 gives the same noise on every run.
            Dim rnd As New Random(1)
            For y As Integer = 0 To 799
                For x As Integer = 0 To 799
                    noise.SetPixel(x, y, Color.FromArgb(rnd.Next(256), rnd.Next(256), rnd.Next(256)))
                Next
            Next
            Assert.True(HotSpotQuestion.CompressImage(noise).RawFormat.Equals(Imaging.ImageFormat.Jpeg))
        End Using
    End Sub

    <Fact>
    Public Sub ResponsesKeepHandSetPointsOrderAndHistory()
        Dim q As New EssayQuestion()
        q.CorrectValue = 2
        Dim r As TTResponse = q.AddResponse("d1", "first", T0)
        q.AddResponse("d1", "second", T0.AddMinutes(1))
        Dim later As TTResponse = q.Responses("d1")
        Dim a As TTResponse_Accessor = TTResponse_Accessor.AttachShadow(later)
        ' Hand-set points are flagged and survive Score; UnsetPoints(2) replaces them with 2.
        a.SetPoints(7)
        q.Score()
        Assert.Equal(7.0, a.Points)
        Assert.True(a._manualPoints)
        a.UnsetPoints(2)
        Assert.Equal(2.0, a.Points)
        ' Responses compare by time, with the later one greater, and any response is greater than
        ' Nothing.
        Assert.True(a.CompareTo(r) > 0)
        Assert.True(a.CompareTo(Nothing) > 0)
        Dim h As ResponseHistory_Accessor = ResponseHistory_Accessor.AttachShadow(q.ResponseHistory("d1"))
        Assert.Equal("second", h.Last.Response)
        Assert.Equal(2, h.ResponseHistory.Count())
        Assert.Equal("d1", h.DeviceID)
        ' A history with no entries has Nothing as Last.
        Assert.Null(ResponseHistory_Accessor.AttachShadow(New ResponseHistory("x")).Last)
        ' a multi-choice response names its answers by key
        Dim mq As New MultiChoiceQuestion()
        mq.AddAnswer("Red")
        mq.AddAnswer("Blue")
        Dim pick As New TTResponse()
        pick.Question = mq
        Dim p As TTResponse_Accessor = TTResponse_Accessor.AttachShadow(pick)
        ' The raw text is kept unchanged, but the indexer reads 2x1 as answer keys, giving answer
        ' 2 (Blue) and then answer 1 (Red), optionally with bullets or as bullets only.
        p.Response = " 2x1 "
        Assert.Equal(" 2x1 ", p.RawResponse)
        Assert.Equal(New String() {"Blue", "Red"}, p(False))
        Assert.Equal(New String() {mq.GetBullet(1) & " Blue", mq.GetBullet(0) & " Red"}, p(False, includeBullets:=True))
        Assert.Equal(mq.GetBullet(1), p(False, bulletsOnly:=True)(0))
    End Sub

    <Fact>
    Public Sub OriginalWagerWinsOrLosesTheStake()
        ' The wager is attached through SetWager, and stakes are set per device. Scoring then
        ' gives the correct answer its stake (6) and the wrong answer minus its stake (-4), which
        ' is also recorded in _points.
        Dim q As ShortAnswerQuestion = CType(TTSession_Accessor.AttachShadow(New TTSession()).AddQuestion(TTQuestionType.ShortAnswer), ShortAnswerQuestion)
        q.SetKeywords(New String() {"yes"})
        Dim w As New OriginalWager()
        Dim a As OriginalWager_Accessor = OriginalWager_Accessor.AttachShadow(w)
        a.Text = "Stake up to 10"
        TTQuestion_Accessor.AttachShadow(q).SetWager(w)
        a.Wager("d1") = 6
        a.Wager("d2") = 4
        Dim r1 As TTResponse = q.AddResponse("d1", "yes", T0)
        Dim r2 As TTResponse = q.AddResponse("d2", "no", T0)
        Assert.Equal(6.0, r1.Points)
        Assert.Equal(-4.0, r2.Points)
        Assert.Equal(-4.0, a._points("d2"))
        ' Saved before DeleteWager, so the loaded copy still holds d1's stake of 6 and the text.
        Dim sb As New StringBuilder()
        Using xw As XmlWriter = XmlWriter.Create(sb)
            a.Save(xw)
        End Using
        a.DeleteWager("d1")
        Assert.Equal(0.0, a.Wager("d1"))
        Dim r As XmlReader = XmlReader.Create(New StringReader(sb.ToString()))
        Dim loaded As TTWager = TTWager_Accessor.LoadWager(r)
        Assert.IsType(Of OriginalWager)(loaded)
        Assert.Equal(6.0, loaded.Wager("d1"))
        Assert.Equal("Stake up to 10", loaded.Text)
    End Sub

    <Fact>
    Public Sub LoadedWagerScoresWithTheLoadedAnswers()
        Dim q As New MultiChoiceQuestion()
        q.AddAnswer("A", TTValueType.Correct)
        q.AddAnswer("B")
        Dim w As New OriginalWager()
        ' A stake of 4 on the correct answer A (key 1) earns 4. The round trip must restore both
        ' the answers and the wager for the reloaded response to score the same.
        q.Wager = w
        OriginalWager_Accessor.AttachShadow(w).Wager("d1") = 4
        Assert.Equal(4.0, q.AddResponse("d1", "1", T0).Points)
        Dim back As MultiChoiceQuestion = RoundTrip(Of MultiChoiceQuestion)(TTQuestion_Accessor.AttachShadow(q))
        Assert.Equal(4.0, back.Responses("d1").Points)
        Assert.Equal(TTValueType.Correct, back.Responses("d1").State)
    End Sub

    <Fact>
    Public Sub UnknownWagerIsWrittenBackAsReadAndTakesNoStakes()
        ' LoadWager turns an element it does not recognize into a wager that keeps the name,
        ' scores 0, refuses stakes with NotSupportedException and writes the same XML back
        ' verbatim.
        Dim xml As String = "<DoubleOrNothing Text=""t""><Odds>3</Odds></DoubleOrNothing>"
        Dim w As TTWager = TTWager_Accessor.LoadWager(XmlReader.Create(New StringReader(xml)))
        Dim a As TTWager_Accessor = TTWager_Accessor.AttachShadow(w)
        Assert.Equal("DoubleOrNothing", a.Name)
        Assert.Equal(0.0, a.Score(New TTResponse()))
        Assert.Throws(Of NotSupportedException)(Sub() a.Wager("d1") = 2)
        Dim sb As New StringBuilder()
        Using xw As XmlWriter = XmlWriter.Create(sb, New XmlWriterSettings With {.OmitXmlDeclaration = True})
            a.Save(xw)
        End Using
        Assert.Equal(xml, sb.ToString())
    End Sub
End Class
