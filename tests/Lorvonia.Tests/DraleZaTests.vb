' Runs the RTF export and the hot-spot editor end to end on sessions built in code.
' WriteSampleSession saves a narrative and one question of each exported type to a temp file,
' which the first export test reads back through Program.LoadSession as the command line would.
' The export tests check the RTF either raw or after a regex strips control words and braces. The
' editor tests drive the form by clicking its buttons after Show.
Imports System.IO
Imports System.Text.RegularExpressions
Imports DraleZa

Public Class DraleZaTests
    ''' <summary>A session file holding one question of each exported type, saved with TTSession.</summary>
    Friend Shared Function WriteSampleSession(ByVal dir As String) As String
        Dim s As New TTSession()
        Dim narrative As New TTNarrative() With {.Title = "Story", .HTML = "<p>Once upon a time</p>"}
        s.AddNarrative(narrative)
        Dim sa As ShortAnswerQuestion = CType(s.AddQuestion(TTQuestionType.ShortAnswer), ShortAnswerQuestion)
        sa.Text = "Capital of France?" : sa.HTML = "<p>Capital of France?</p>" : sa.AddKeyword("Paris")
        ' The link to the narrative is what the NARRBEGIN:Story check in the export test looks
        ' for.
        sa.NarrativeGUID = narrative.GUID
        Dim mc As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
        mc.Text = "Two plus two?" : mc.HTML = "<p>Two plus two?</p>"
        mc.AddAnswer("3", TTValueType.Incorrect) : mc.AddAnswer("4", TTValueType.Correct)
        Dim es As EssayQuestion = CType(s.AddQuestion(TTQuestionType.Essay), EssayQuestion)
        es.Text = "Describe rain." : es.HTML = "<p>Describe rain.</p>"
        Dim ma As MatchingQuestion = CType(s.AddQuestion(TTQuestionType.Matching), MatchingQuestion)
        ma.Text = "Match the pairs." : ma.HTML = "<p>Match the pairs.</p>"
        Dim red As TTAnswer = ma.AddAnswer("Red") : Dim blue As TTAnswer = ma.AddAnswer("Blue")
        ' Match 0 pairs Sky with Blue, the second answer, and match 1 pairs Blood with Red, the
        ' first, so the key is expected as 1. ANS: b followed by 2. ANS: a.
        ma.SetMatch(0, "Sky", "Sky", blue) : ma.SetMatch(1, "Blood", "Blood", red)
        Dim nr As NumericResponseQuestion = CType(s.AddQuestion(TTQuestionType.Numeric), NumericResponseQuestion)
        nr.Text = "Pi to two places?" : nr.HTML = "<p>Pi to two places?</p>" : nr.AcceptableValue = 3.14
        Dim file As String = Path.Combine(dir, "quiz.xml")
        IO.File.WriteAllBytes(file, s.Save().ToArray())
        Return file
    End Function

    <Fact>
    Public Sub ExportWritesEachSectionNumberedWithItsAnswerKey()
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        Dim session As TTSession = Program.LoadSession(WriteSampleSession(dir))
        Dim messages As New List(Of String)
        ' The delegate is kept in a variable so the same one can be removed after the export;
        ' otherwise it would stay on the module's shared event for later tests.
        Dim handler As Lorvonia.Repository.Messages.DisplayMessageEventHandler = Sub(m, style, title) messages.Add(m)
        AddHandler Lorvonia.Repository.Messages.DisplayMessage, handler
        Dim rtfFile As String = Path.Combine(dir, "quiz.rtf")
        GemBoxRTFConverter.StartRTFExport(session, rtfFile)
        RemoveHandler Lorvonia.Repository.Messages.DisplayMessage, handler
        Dim rtf As String = File.ReadAllText(rtfFile)
        Assert.StartsWith("{\rtf1", rtf)
        For Each header As String In {"SHORT ANSWER", "MULTIPLE CHOICE", "ESSAY", "MATCHING", "NUMERIC RESPONSE"}
            Assert.Contains(header, rtf)
        Next
        Assert.Contains("Capital of France?", rtf)
        Assert.Contains("ANS: Paris", rtf)
        Assert.Contains("ANS: 3.14", rtf)
        ' Line breaks become spaces first so .* can span from one key line to the next, and [^a-z]
        ' stops the letter from being the start of a longer word.
        Assert.Matches("1\. ANS: b[^a-z].*2\. ANS: a[^a-z]", rtf.Replace(vbCr, "").Replace(vbLf, " "))
        ' The regex removes a backslash with letters or digits and an optional space, plus any
        ' brace, leaving plain text in which the matching question must be item 1.
        Assert.Matches("1\.\s+Match the pairs", Regex.Replace(rtf, "\\[a-z0-9]+ ?|[{}]", ""))
        Assert.Contains("NARRBEGIN:Story", rtf)
        Assert.Contains(messages, Function(m) m.Contains("quiz"))
    End Sub

    <Fact>
    Public Sub ExportRulesBulletsNarrativeOnceAndFailedQuestionStillNumbered()
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        ' The session is built in memory, so FileName and WorkingDirectory are set here as
        ' LoadSession would set them.
        Dim s As New TTSession() With {.FileName = Path.Combine(dir, "rules.xml"), .WorkingDirectory = dir & Path.DirectorySeparatorChar}
        Dim story As New TTNarrative() With {.Title = "Story", .HTML = "<p>Told once</p>"}
        s.AddNarrative(story)
        For Each style As TTBulletStyle In {TTBulletStyle.NUMERIC_ZERO, TTBulletStyle.ALPHA_UPPER, TTBulletStyle.ROMAN_UPPER, TTBulletStyle.NUMERIC}
            Dim q As MultiChoiceQuestion = CType(s.AddQuestion(TTQuestionType.SingleResponse), MultiChoiceQuestion)
            q.Text = "Q " & style.ToString() : q.HTML = "<p>Q " & style.ToString() & "</p>" : q.BulletStyle = style
            q.NarrativeGUID = story.GUID
            ' The correct answer is second each time, so its key reads 1 under NUMERIC_ZERO, B
            ' under ALPHA_UPPER and 2 under NUMERIC.
            q.AddAnswer("wrong", TTValueType.Incorrect) : q.AddAnswer("right", TTValueType.Correct)
        Next
        Dim es As EssayQuestion = CType(s.AddQuestion(TTQuestionType.Essay), EssayQuestion)
        es.Text = "Long essay"
        es.HTML = "<div>Lead" & vbCrLf & String.Concat(Enumerable.Range(1, 20).Select(Function(i) "<P>Line " & i & "</P>" & vbCrLf)) & "Tail</div>"
        Dim rtfFile As String = Path.Combine(dir, "rules.rtf")
        GemBoxRTFConverter.StartRTFExport(s, rtfFile)
        Dim plain As String = Regex.Replace(File.ReadAllText(rtfFile), "\\[a-z0-9]+ ?|[{}]", "")
        Assert.Single(Regex.Matches(plain, "NARRBEGIN:Story"))
        Assert.Contains("ANS: 1", plain)
        Assert.Contains("B. right", plain)
        Assert.Contains("ANS: B", plain)
        ' The ROMAN_UPPER question is expected to fail but keep its number 3, so the NUMERIC one
        ' after it is still 4.
        Assert.Contains("3. This question could not be exported.", plain)
        Assert.Matches("4\.\s+Q NUMERIC\s", plain)
        Assert.Contains("ANS: 2", plain)
        Assert.Single(Regex.Matches(plain, "Line 20\b"))
        Assert.Matches(New Regex("1\.\s+Lead.*Line 1\b.*Line 20\s+Tail", RegexOptions.Singleline), plain)
    End Sub
End Class

Public Class HotSpotEditorTests
    <Fact>
    Public Sub SaveWritesImageAndRegionsBackAndScores()
        Dim q As New HotSpotQuestion()
        ' The image is 200 by 100, so the response at 100,50 below is its centre.
        q.SaveHotSpotImage(New Drawing.Bitmap(200, 100))
        q.AddResponse("101", "100,50", Date.Now)
        Using editor As New frmHotSpotEditor(q, False)
            editor.Show()
            editor.btnAddSpot.PerformClick()
            Assert.Equal(1, editor.hotSpotCanvas.Areas.Shapes.Count)
            Assert.True(editor.hotSpotCanvas.HandleKeyDown(editor, Windows.Forms.Keys.Right, True, False, False))
            ' Save must close the editor with OK, the result Program.Main waits for before it
            ' writes the session.
            editor.btnSave.PerformClick()
            Assert.Equal(Windows.Forms.DialogResult.OK, editor.DialogResult)
        End Using
        Assert.Single(q.Areas)
        Assert.Single(q.Areas(0).Shapes)
        Assert.Equal(200, q.LoadHotSpotImage().Width)
        ' The response was given before the spot existed, yet it scores after Save, so Save also
        ' scores earlier responses.
        Assert.True(q.Responses("101").Points > 0)
    End Sub

    <Fact>
    Public Sub ClearedRegionsLeaveTheQuestionWithoutAreas()
        Dim q As New HotSpotQuestion()
        ' The True argument hides the change-image button, as the first assert shows.
        Using editor As New frmHotSpotEditor(q, True)
            editor.Show()
            Assert.False(editor.btnChangeImage.Visible)
            editor.btnAddSpot.PerformClick()
            editor.btnClearSpots.PerformClick()
            Assert.Equal(0, editor.hotSpotCanvas.Areas.Shapes.Count)
            editor.btnSave.PerformClick()
        End Using
        ' Clearing every spot before Save leaves no area at all, not one empty area.
        Assert.Empty(q.Areas)
    End Sub
End Class
