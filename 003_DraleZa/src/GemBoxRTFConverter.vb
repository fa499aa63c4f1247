Imports System.Text.RegularExpressions
Imports Lorvonia.Repository
Imports Lorvonia.TTSessionLibrary
Imports GemBox.Document
Imports GemBox.Document.ComponentInfo
Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports Lorvonia
Imports System.Web.HttpUtility
Imports System.Xml

Public Module GemBoxRTFConverter
    ''' <summary>
    ''' Cleaned RTF that has not yet been written to the destination. AppendToRTF keeps the last
    ''' 1000 characters here so that the next chunk's header seam is cleaned together with them.
    ''' ExportToRTF resets it at the start and AppendRemainderToRTF writes it out at the end.
    ''' </summary>
    Dim remainder As String '// remainder character string used to produce low RAM consumption

    'Create new static dictionary that maps from symbolic text used to codes recognized by microsoft word
    '(notice that the greek letters have to be escaped using \'a
    '(turns out that characters above the value of FF could not be encoded The RichTextBox replaces those
    'characters with  \uXXX? where XXX is the value of the character. That char cannot be used directly
    'in the RTF file as it is not supported by Word. Therefore, we need to map them to symbols recognized by MS Word

    Public symbolDictionary As Dictionary(Of String, String) = New Dictionary(Of String, String) From {
{"u8707", "#"},
{"u8717", "$"},
    {"u913", "A"},
    {"u914", "B"},
    {"u935", "C"},
    {"u916", "D"},
    {"u917", "E"},
    {"u934", "F"},
    {"u915", "G"},
    {"u919", "H"},
    {"u921", "I"},
    {"u977", "J"},
    {"u922", "K"},
    {"u923", "L"},
    {"u924", "M"},
    {"u925", "N"},
    {"u927", "O"},
    {"u928", "P"},
    {"u920", "Q"},
    {"u929", "R"},
    {"u931", "S"},
    {"u932", "T"},
    {"u933", "U"},
    {"u962", "V"},
    {"u937", "W"},
    {"u8727", "*"},
    {"u8722", "-"},
    {"u8773", "@"},
    {"u926", "X"},
    {"u936", "Y"},
    {"u918", "Z"},
    {"u8756", "\\"},
    {"u8869", "^"},
    {"u945", "a"},
    {"u946", "b"},
    {"u967", "c"},
    {"u948", "d"},
    {"u949", "e"},
    {"u981", "f"},
    {"u947", "g"},
    {"u951", "h"},
    {"u953", "i"},
    {"u966", "j"},
    {"u954", "k"},
    {"u955", "l"},
    {"u956", "m"},
    {"u957", "n"},
    {"u959", "o"},
    {"u960", "p"},
    {"u952", "q"},
    {"u961", "r"},
    {"u963", "s"},
    {"u964", "t"},
    {"u965", "u"},
    {"u982", "v"},
    {"u969", "w"},
    {"u958", "x"},
    {"u968", "y"},
    {"u950", "z"},
    {"|", "|"},
    {"u8764", "~"},
    {"u978", "\'a1"},
    {"u8242", "\'a2"},
    {"u8804", "\'a3"},
    {"u8260", "\'a4"},
    {"u8734", "\'a5"},
    {"u402", "\'a6"},
    {"u9827", "\'a7"},
    {"u9830", "\'a8"},
    {"u9829", "\'a9"},
    {"u9824", "\'aa"},
    {"u8596", "\'ab"},
    {"u8592", "\'ac"},
    {"u8593", "\'ad"},
    {"u8594", "\'ae"},
    {"u8595", "\'af"},
    {"u176", "\'b0"},
    {"u177", "\'b1"},
    {"u8243", "\'b2"},
    {"u8805", "\'b3"},
    {"u215", "\'b4"},
    {"u8733", "\'b5"},
    {"u8706", "\'b6"},
    {"u8226", "\'b7"},
    {"u247", "\'b8"},
    {"u8800", "\'b9"},
    {"u8801", "\'ba"},
    {"u8776", "\'bb"},
    {"u8230", "\'bc"},
    {"u10072", "\'bd"},
    {"u8213", "\'be"},
    {"u8629", "\'bf"},
    {"u8501", "\'c0"},
    {"u8465", "\'c1"},
    {"u8476", "\'c2"},
    {"u8472", "\'c3"},
    {"u8855", "\'c4"},
    {"u8853", "\'c5"},
    {"u8709", "\'c6"},
    {"u8745", "\'c7"},
    {"u8746", "\'c8"},
    {"u8835", "\'c9"},
    {"u8839", "\'ca"},
    {"u8836", "\'cb"},
    {"u8834", "\'cc"},
    {"u8838", "\'cd"},
    {"u8712", "\'ce"},
    {"u8713", "\'cf"},
    {"u8736", "\'d0"},
    {"u8711", "\'d1"},
    {"u174", "\'d2"},
    {"u8482", "\'d4"},
    {"u8719", "\'d5"},
    {"u8730", "\'d6"},
    {"u8901", "\'d7"},
    {"u172", "\'d8"},
    {"u8743", "\'d9"},
    {"u8744", "\'da"},
    {"u8660", "\'db"},
    {"u8656", "\'dc"},
    {"u8657", "\'dd"},
    {"u8658", "\'de"},
    {"u8659", "\'df"},
    {"u9674", "\'e0"},
    {"u12296", "\'e1"},
    {"u160", "\'e4"},
    {"u8721", "\'e5"},
    {"u230", "\'e6"},
    {"u231", "\'e7"},
    {"u232", "\'e8"},
    {"u-22766", "\'e9"},
    {"u234", "\'ea"},
    {"u-22762", "\'eb"},
    {"u236", "\'ec"},
    {"u237", "\'ed"},
    {"u238", "\'ee"},
    {"u239", "\'ef"},
    {"u12297", "\'f1"},
    {"u8747", "\'f2"},
    {"u8992", "\'f3"},
    {"u8993", "\'f5"},
    {"u248", "\'f8"},
    {"u249", "\'f9"},
    {"u250", "\'fa"},
    {"u251", "\'fb"},
    {"u253", "\'fd"},
    {"u254", "\'fe"}
}

    'Defines the type of numbers used as input in the list
    Public Enum NumericBaseOne
        ''' <summary>
        ''' Only the numeric values are used: bullletInput turns them, in value order, into the
        ''' labels "1" to "10".
        ''' </summary>
        one = 1
        two = 2
        three = 3
        four = 4
        five = 5
        six = 6
        seven = 7
        eight = 8
        nine = 9
        ten = 10
    End Enum

    ''' <summary>
    ''' Gives the labels "0" to "9" through bullletInput.
    ''' </summary>
    Public Enum NumericBaseZero
        zero = 0
        one = 1
        two = 2
        three = 3
        four = 4
        five = 5
        six = 6
        seven = 7
        eight = 8
        nine = 9
    End Enum

    ''' <summary>
    ''' The member names themselves are the labels "a" to "j", so at most ten answers or matches can
    ''' be labelled per question.
    ''' </summary>
    Public Enum LowercaseAlpha
        a
        b
        c
        d
        e
        f
        g
        h
        i
        j
    End Enum
    ''' <summary>
    ''' The member names are the labels "A" to "J".
    ''' </summary>
    Public Enum UppercaseAlpha
        A
        B
        C
        D
        E
        F
        G
        H
        I
        J
    End Enum

    'Initializes the variable to hold the existing narratives instance
    Dim existingNarratives As New SortedList(Of Guid, String)

    'Exports list of selected questions to Rich Text Format (RTF).
    Private WithEvents exportWorker As BackgroundWorker
#Region "RTF Export Using GemBox"
    ''' <summary>
    ''' Set by StartRTFExport before the worker starts. The DoWork handler reads _questionList on
    ''' the background thread, and ExportToRTF reads _destination directly.
    ''' </summary>
    Private _questionList As TTSession
    Private _destination As String

    ''' <summary>
    ''' Blocks the caller until the export finishes while keeping the UI responsive. The worker runs
    ''' ExportToRTF, and the calling thread waits here.
    ''' </summary>
    Public Sub StartRTFExport(questionlist As TTSession, destination As String)
        _questionList = questionlist
        _destination = destination

        ' exportWorker is declared WithEvents and its handler uses a Handles clause, so assigning
        ' a new worker here attaches exportWorker_DoWork to it before RunWorkerAsync.
        exportWorker = New BackgroundWorker()
        exportWorker.RunWorkerAsync()
        Dim prog As Integer
        RaiseStartProgress(My.Resources.Localization.ExportingToRTF, True, False, prog)
        ' Polls IsBusy every 100 ms and pumps window messages with DoEvents, so progress and
        ' message events raised during the export can still be drawn.
        While exportWorker.IsBusy
            Threading.Thread.Sleep(100)
            Application.DoEvents()
        End While
        RaiseStopProgress(prog)
    End Sub

    ''' <summary>
    ''' Writes the whole document in a fixed order: title, short answer, true/false and multiple
    ''' choice, essay, matching, then numeric response. Each section routine filters the session's
    ''' questions by type and writes nothing, not even its heading, when none match.
    ''' </summary>
    Private Sub ExportToRTF(ByVal questionList As TTSession)
        Dim sessionLabel As String = IO.Path.GetFileNameWithoutExtension(questionList.FileName)
        Dim pathFile = _destination
        ' One temporary HTML path is used for every snippet of this export. A new GUID keeps it
        ' unique, and writteHTMLOnRTFFile overwrites the file each time.
        Dim url = questionList.WorkingDirectory + System.Guid.NewGuid.ToString + ".html"

        ' An exception that escapes a section routine skips the remaining sections and shows the
        ' failure message instead of the success message. Errors for individual questions are
        ' caught inside the routines and never reach this Catch.
        Try

            'Create RTF object
            If File.Exists(pathFile) Then
                ' The destination is rebuilt from scratch because every later write appends to it.
                File.Delete(pathFile)
            End If

            ' Clears any tail left from an earlier export so it is not put in front of this
            ' document's first chunk.
            remainder = vbNullString

            ' add documento title

            writteHTMLOnRTFFile(HTMLHeader("title", sessionLabel), url, pathFile)

            '//All narratives written
            NewSection()

            '// Short Answer
            ShortAnswerToRTF(questionList.Questions.Where(Function(s) s.TPQuestionType = TTQuestionType.ShortAnswer), url, pathFile)

            '//All narratives written
            NewSection()

            ''//MultiChoice
            MultiChoiceToRTF(questionList.Questions.Where(Function(s) s.TPQuestionType = TTQuestionType.SingleResponse Or s.TPQuestionType = TTQuestionType.MultiResponse), url, pathFile)

            '//All narratives written
            NewSection()

            ''//Essay
            EssayToRTF(questionList.Questions.Where(Function(s) s.TPQuestionType = TTQuestionType.Essay), url, pathFile)

            '//All narratives written
            NewSection()
            ''//Matching
            MatchingToRTF(questionList.Questions.Where(Function(s) s.TPQuestionType = TTQuestionType.Matching), url, pathFile)
            '//All narratives written
            NewSection()
            '     //NumericResponse
            NumericResponseToRTF(questionList.Questions.Where(Function(s) s.TPQuestionType = TTQuestionType.Numeric), url, pathFile)

            ' Flushes the held-back tail; without this call, the last chunk of text, up to 1000
            ' characters and including the document's end, would never reach the file.
            AppendRemainderToRTF(pathFile)

            RaiseDisplayMessage(Common.DisplayString(My.Resources.Localization.ExportOKRTF, sessionLabel), MsgBoxStyle.OkOnly, My.Resources.Localization.Export)
        Catch ex As Exception
            RaiseDisplayMessage(Common.DisplayString(My.Resources.Localization.ExportNoOKRTF, sessionLabel), MsgBoxStyle.OkOnly, My.Resources.Localization.Export)
        End Try
    End Sub 'ExportToRTF
    ''' <summary>
    ''' For each question, writes the numbered question text, the matches labelled with lowercase
    ''' letters, the answers numbered from 1, and then one numbered "ANS:" line per match. Only the
    ''' rationale, narrative and standards are left for WriteMetadata.
    ''' </summary>
    Private Sub MatchingToRTF(questions As IEnumerable(Of TTQuestion), url As String, pathFile As String)
        If questions.Count = 0 Then
            Exit Sub
        End If

        writteHTMLOnRTFFile(HTMLHeader("matching"), url, pathFile)
        Dim index As Integer = 1
        For Each quest In questions
            Dim matchingQuest As MatchingQuestion = DirectCast(quest, MatchingQuestion)
            Try
                Dim narrMetadata = ""
                If quest.NarrativeGUID <> Guid.Empty Then
                    ' Writes the narrative body the first time its GUID appears in this section
                    ' and returns the narrative line for the metadata.
                    narrMetadata = addNarrative(quest.QuestionListParent, matchingQuest, url, pathFile)
                End If

                '// Writes question
                HtmlShredder(matchingQuest.HTMLWithFullImagePaths.Insert(PositionInsertCardinal(matchingQuest.HTMLWithFullImagePaths), index & ". "), url, pathFile)

                ' Add answer in HTML
                Dim answerBullets As List(Of String) = bullletInput(TTBulletStyle.ALPHA_LOWER)
                ' Matches use the lowercase labels starting at list index 0; the answer list and
                ' the key lines below each restart numbering at 1.
                Dim index2 As Integer = 0


                For Each element In matchingQuest.Matches
                    ' More than ten matches runs past the ten lowercase labels and throws; the
                    ' Catch below reports this as a failed question.
                    HtmlShredder(element.HTMLWithFullImagePaths.Insert(PositionInsertCardinal(element.HTMLWithFullImagePaths), answerBullets(index2) + ". "), url, pathFile)
                    index2 = index2 + 1
                Next

                index2 = 1

                '//multiple choice answer and plain answer
                For Each element In matchingQuest.Answers
                    HtmlShredder(element.HTMLWithFullImagePaths.Insert(PositionInsertCardinal(element.HTMLWithFullImagePaths), index2 & ". "), url, pathFile)
                    index2 = index2 + 1
                Next

                index2 = 1
                ' Example: if the second match's answer has the same HTML as Answers(2), the
                ' second key line reads "2. ANS: c".
                For Each element In matchingQuest.Matches
                    Dim text As String = "ANS: "
                    Dim bullet As String = ""
                    For i = 0 To matchingQuest.Answers.Count - 1
                        ' Answers are matched by comparing their HTML. If two answers have
                        ' identical HTML, the later one's letter wins; if no answer matches, the
                        ' bullet stays empty.
                        If element.Answer.HTML = matchingQuest.Answers(i).HTML Then
                            bullet = answerBullets(i)
                        End If
                    Next


                    writteHTMLOnRTFFile("<div>" & index2 & ". " & text & bullet & "</div>", url, pathFile)
                    index2 = index2 + 1
                Next
                ' Passes no answer because the key lines are already written, so WriteMetadata
                ' adds only the rationale, narrative and standards.
                WriteMetadata(quest, Nothing, narrMetadata, url, pathFile)


                '//end Narrative

            Catch ex As Exception
                ' The failure is shown and logged, and a numbered placeholder line takes the
                ' question's place in the document. The loop then goes on, so one bad question
                ' does not stop the section.
                RaiseDisplayMessage(Common.DisplayString(My.Resources.Localization.QuestionRTFExportFailure, quest.Text), MsgBoxStyle.OkOnly, Application.ProductName)
                TTLog.LogMessage(TTLog.LogEventType.Throw, ex.Message, TTUI.TTExceptionForm.RecursiveExceptionText(ex, 3))
                writteHTMLOnRTFFile(String.Format("<span>{0}. <strong>{1}</strong></span>", index, My.Resources.Localization.QuestionRTFExportFailed), url, pathFile)
            End Try
            ' Numbering also advances for failed questions, so later numbers still follow question
            ' order.
            index = index + 1
        Next
    End Sub
    ''' <summary>
    ''' Essays have no key, so the localized NoAnswer text is passed as the answer and printed as
    ''' the ANS line.
    ''' </summary>
    Private Sub EssayToRTF(questions As IEnumerable(Of TTQuestion), url As String, pathFile As String)
        If questions.Count = 0 Then
            Exit Sub
        End If
        writteHTMLOnRTFFile(HTMLHeader("essay"), url, pathFile)
        Dim index As Integer = 1

        For Each quest In questions
            Try
                Dim essayQuest As EssayQuestion = DirectCast(quest, EssayQuestion)
                Dim narrMetadata = ""
                If quest.NarrativeGUID <> Guid.Empty Then
                    narrMetadata = addNarrative(quest.QuestionListParent, essayQuest, url, pathFile)
                End If

                'Text
                Dim pos As Integer = PositionInsertCardinal(essayQuest.HTMLWithFullImagePaths)
                ' The number is inserted right after the opening div found by
                ' PositionInsertCardinal, so it lands inside the first block rather than in front
                ' of it.
                HtmlShredder(essayQuest.HTMLWithFullImagePaths.Insert(pos, index & ". "), url, pathFile)


                WriteMetadata(quest, My.Resources.Localization.NoAnswer, narrMetadata, url, pathFile)


                '//end Narrative
            Catch ex As Exception
                RaiseDisplayMessage(Common.DisplayString(My.Resources.Localization.QuestionRTFExportFailure, quest.Text), MsgBoxStyle.OkOnly, Application.ProductName)
                TTLog.LogMessage(TTLog.LogEventType.Throw, ex.Message, TTUI.TTExceptionForm.RecursiveExceptionText(ex, 3))
                writteHTMLOnRTFFile(String.Format("<span>{0}. <strong>{1}</strong></span>", index, My.Resources.Localization.QuestionRTFExportFailed), url, pathFile)
            End Try
            index = index + 1
        Next
    End Sub

    ''' <summary>
    ''' Writes what follows a question's text, in this order: ANS, rationale, then one snippet with
    ''' narrative and standards. Example: answer "T", no rationale, narrative line " NAR: Intro
    ''' &lt;br/&gt;" and standards "PTS: 1&lt;br/&gt;" give "&lt;br/&gt;ANS: T&lt;br/&gt; NAR: Intro
    ''' &lt;br/&gt;PTS: 1&lt;br/&gt;&lt;br/&gt;". A null or empty answer writes no ANS line.
    ''' </summary>
    Sub WriteMetadata(q As TTQuestion, answer As String, narrMetadata As String, url As String, pathFile As String)

        Dim qMetadata As String = String.Empty

        If Not String.IsNullOrEmpty(answer) Then
            ' check if this is not a rationale-as-answer question type where the answer is added to the rationale portion of the xml elsewhere
            If Not String.IsNullOrEmpty(q.HTMLRationale) Then
                ' With a rationale present, the ANS line is written on its own before
                ' addRationaleToRTF, so it sits above the rationale. Without one, it goes into the
                ' final metadata snippet, which lands in the same place.
                writteHTMLOnRTFFile(String.Format("<br/>ANS: {0}", answer), url, pathFile)
            Else
                qMetadata += String.Format("<br/>ANS: {0}", answer)
            End If
        End If
        'rationales
        Try
            ' If the rationale fails, a localized note is written instead, and the narrative and
            ' standards are still written after it.
            addRationaleToRTF(q, url, pathFile)
        Catch ex As Exception
            writteHTMLOnRTFFile(String.Format("<br/><span><strong>{0}</strong></span>", My.Resources.Localization.RTFExport_RationaleFailed), url, pathFile)
        End Try

        'Metadata options
        'standards
        qMetadata += "<br/>" & IIf(narrMetadata <> "", narrMetadata, "") & AddStandardsToRTF(q) & "<br/>"

        '//end Narrative
        writteHTMLOnRTFFile(qMetadata, url, pathFile)

    End Sub


    ''' <summary>
    ''' Makes two passes over the same questions. The first writes only true/false items under their
    ''' own heading; the second writes the remaining items under MULTIPLE CHOICE. Each pass numbers
    ''' from 1.
    ''' </summary>
    Private Sub MultiChoiceToRTF(questions As IEnumerable(Of TTQuestion), url As String, pathFile As String)

        If questions.Count = 0 Then
            Exit Sub
        End If
        ' Headings are written lazily on the first matching question, so a part with no questions
        ' gets no heading.
        Dim firstTime = True
        Dim firstTimeTrueFalse = True

        Dim index As Integer = 1
        For Each quest In questions
            Dim multiQ As MultiChoiceQuestion = DirectCast(quest, MultiChoiceQuestion)
            Dim answerCount = multiQ.AnswerCount
            Dim narrMetadata = ""
            If multiQ.TrueFalse Then

                Try
                    If firstTimeTrueFalse Then
                        firstTimeTrueFalse = False
                        writteHTMLOnRTFFile(HTMLHeader("truefalse"), url, pathFile)

                    End If

                    If quest.NarrativeGUID <> Guid.Empty Then

                        narrMetadata = addNarrative(quest.QuestionListParent, multiQ, url, pathFile)
                    End If

                    HtmlShredder(multiQ.HTMLWithFullImagePaths.Insert(PositionInsertCardinal(multiQ.HTMLWithFullImagePaths), index & ". "), url, pathFile)

                    'get the true false answer
                    Dim answer As String = Nothing

                    ' Only a correct answer whose text is exactly "True" yields "T"; any other
                    ' correct text yields "F". If several answers are marked correct, the last one
                    ' decides; with none, answer stays Nothing and no ANS line is written.
                    For Each ele In multiQ.Answers
                        If ele.IsCorrect Then
                            answer = IIf(ele.Text = "True", "T", "F")
                        End If
                    Next


                    WriteMetadata(quest, answer, narrMetadata, url, pathFile)

                Catch ex As Exception
                    TTUI.TTExceptionForm.DisplayError(ex, Common.DisplayString(My.Resources.Localization.QuestionRTFExportFailure, quest.Text), Nothing)
                    writteHTMLOnRTFFile(String.Format("<span>{0}. <strong>{1}</strong></span>", index, My.Resources.Localization.QuestionRTFExportFailed), url, pathFile)

                End Try

                ' Incremented only for true/false items, so non-true/false questions leave no gaps
                ' in this numbering.
                index = index + 1
            End If
        Next
        ' Numbering restarts at 1 for the multiple-choice part.
        index = 1

        ' Clears the narrative cache, so narratives already written under TRUE/FALSE are written
        ' again under MULTIPLE CHOICE.
        NewSection()
        For Each quest In questions
            Dim multiQ As MultiChoiceQuestion = DirectCast(quest, MultiChoiceQuestion)

            If multiQ.TrueFalse = False Then

                Try
                    Dim correctAnswer As String = ""
                    Dim narrMetadata = ""

                    If firstTime Then
                        firstTime = False
                        writteHTMLOnRTFFile(HTMLHeader("multichoice"), url, pathFile)
                    End If
                    If quest.NarrativeGUID <> Guid.Empty Then

                        narrMetadata = addNarrative(quest.QuestionListParent, multiQ, url, pathFile)
                    End If
                    Console.WriteLine(quest.HTML)
                    HtmlShredder(multiQ.HTMLWithFullImagePaths.Insert(PositionInsertCardinal(multiQ.HTMLWithFullImagePaths), index & ". "), url, pathFile)

                    ' Add answer in HTML
                    Dim answerBullets As List(Of String) = bullletInput(multiQ.BulletStyle)
                    Dim index2 As Integer = 0

                    ' Build answer section
                    For Each ele In multiQ.Answers
                        ' Labels come from the question's own bullet style. An eleventh answer, or
                        ' a style that bullletInput does not handle, throws and is reported as a
                        ' failed question.
                        HtmlShredder(ele.HTMLWithFullImagePaths.Insert(PositionInsertCardinal(ele.HTMLWithFullImagePaths), answerBullets(index2) + ". "), url, pathFile)
                        'correct answer --> bullet

                        If ele.IsCorrect Then
                            ' Collects the labels of every correct answer. Example: with lowercase
                            ' bullets and the second and fourth answers correct, this gives "b,
                            ' d".
                            If correctAnswer = [String].Empty Then
                                correctAnswer = answerBullets(index2)
                            Else
                                correctAnswer = String.Join(", ", correctAnswer, answerBullets(index2))
                            End If
                        End If
                        index2 = index2 + 1
                    Next


                    WriteMetadata(quest, correctAnswer, narrMetadata, url, pathFile)

                Catch ex As Exception
                    RaiseDisplayMessage(Common.DisplayString(My.Resources.Localization.QuestionRTFExportFailure, quest.Text), MsgBoxStyle.OkOnly, Application.ProductName)
                    TTLog.LogMessage(TTLog.LogEventType.Throw, ex.Message, TTUI.TTExceptionForm.RecursiveExceptionText(ex, 3))
                    writteHTMLOnRTFFile(String.Format("<span>{0}. <strong>{1}</strong></span>", index, My.Resources.Localization.QuestionRTFExportFailed), url, pathFile)
                End Try

                index = index + 1


            End If
        Next
    End Sub

    ''' <summary>
    ''' The ANS line lists the question's keywords. Example: keywords "cell" and "Cell" give "ANS:
    ''' cell, Cell"; with no keywords the string stays empty and WriteMetadata writes no ANS line.
    ''' </summary>
    Private Sub ShortAnswerToRTF(questions As IEnumerable(Of TTQuestion), url As String, pathFile As String)
        If questions.Count = 0 Then
            Exit Sub
        End If

        writteHTMLOnRTFFile(HTMLHeader("shortanswer"), url, pathFile)
        Dim index As Integer = 1

        For Each quest In questions
            Try

                Dim shortAnsQ As ShortAnswerQuestion = DirectCast(quest, ShortAnswerQuestion)
                Dim narrMetadata = ""

                If quest.NarrativeGUID <> Guid.Empty Then
                    narrMetadata = addNarrative(quest.QuestionListParent, shortAnsQ, url, pathFile)
                End If

                '//regular question
                'text
                Dim pos As Integer = PositionInsertCardinal(shortAnsQ.HTMLWithFullImagePaths)
                HtmlShredder(shortAnsQ.HTMLWithFullImagePaths.Insert(pos, index & ". "), url, pathFile)


                'add answer
                Dim possibleAnswers As String = ""
                For Each it As String In shortAnsQ.Keywords
                    If possibleAnswers = "" Then
                        possibleAnswers = it
                    Else
                        possibleAnswers = possibleAnswers & ", " & it
                    End If
                Next

                WriteMetadata(quest, possibleAnswers, narrMetadata, url, pathFile)


            Catch ex As Exception
                RaiseDisplayMessage(Common.DisplayString(My.Resources.Localization.QuestionRTFExportFailure, quest.Text), MsgBoxStyle.OkOnly, Application.ProductName)
                TTLog.LogMessage(TTLog.LogEventType.Throw, ex.Message, TTUI.TTExceptionForm.RecursiveExceptionText(ex, 3))
                writteHTMLOnRTFFile(String.Format("<span>{0}. <strong>{1}</strong></span>", index, My.Resources.Localization.QuestionRTFExportFailed), url, pathFile)
            End Try
            index = index + 1
        Next

    End Sub

    ''' <summary>
    ''' Prints the numbered question text, then uses AcceptableValue as the ANS text.
    ''' </summary>
    Private Sub NumericResponseToRTF(questions As IEnumerable(Of TTQuestion), url As String, pathFile As String)
        If questions.Count = 0 Then
            Exit Sub
        End If

        writteHTMLOnRTFFile(HTMLHeader("numericresponse"), url, pathFile)
        Dim index As Integer = 1

        For Each quest In questions
            Try

                Dim numericQ As NumericResponseQuestion = DirectCast(quest, NumericResponseQuestion)
                Dim narrMetadata = ""
                If quest.NarrativeGUID <> Guid.Empty Then
                    narrMetadata = addNarrative(quest.QuestionListParent, numericQ, url, pathFile)
                End If
                'Text
                Dim pos As Integer = PositionInsertCardinal(numericQ.HTMLWithFullImagePaths)
                HtmlShredder(numericQ.HTMLWithFullImagePaths.Insert(pos, index & ". "), url, pathFile)

                Dim answer As String = numericQ.AcceptableValue

                WriteMetadata(quest, answer, narrMetadata, url, pathFile)


                '//end Narrative
            Catch ex As Exception
                RaiseDisplayMessage(Common.DisplayString(My.Resources.Localization.QuestionRTFExportFailure, quest.Text), MsgBoxStyle.OkOnly, Application.ProductName)
                TTLog.LogMessage(TTLog.LogEventType.Throw, ex.Message, TTUI.TTExceptionForm.RecursiveExceptionText(ex, 3))
                writteHTMLOnRTFFile(String.Format("<span>{0}. <strong>{1}</strong></span>", index, My.Resources.Localization.QuestionRTFExportFailed), url, pathFile)
            End Try
            index = index + 1
        Next
    End Sub
    ''' <summary>
    ''' Returns a bold heading div for each known section key. "title" wraps the given title, and an
    ''' unknown key returns an empty string, which writes an empty snippet.
    ''' </summary>
    Private Function HTMLHeader(header As String, Optional title As String = "") As String
        Select Case header
            Case "title"
                Return String.Format("<div><strong>{0}</strong></div>", title)

            Case "shortanswer"
                Return "<div><strong>SHORT ANSWER</strong></div>"

            Case "truefalse"
                Return "<div><strong>TRUE/FALSE</strong></div>"

            Case "multichoice"
                Return "<div><strong>MULTIPLE CHOICE</strong></div>"

            Case "essay"
                Return "<div><strong>ESSAY</strong></div>"

            Case "matching"
                Return "<div><strong>MATCHING</strong></div>"

            Case "numericresponse"
                Return "<div><strong>NUMERIC RESPONSE</strong></div>"

            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Cleans the held-back tail together with the new RTF, keeps the last 1000 characters as the
    ''' new tail, and appends the rest. Example: 2500 cleaned characters write the first 1500 and
    ''' keep 1000. With 600 characters, Math.Max gives 0, nothing is written, and all 600 are kept.
    ''' </summary>
    Private Sub AppendToRTF(ByRef output As String, pathFile As String)
        output = CleanRTFString(remainder & output)
        remainder = output.Substring(Math.Max(0, output.Length - 1000))
        File.AppendAllText(pathFile, output.Substring(0, Math.Max(0, output.Length - 1000)), Encoding.ASCII)
    End Sub

    ''' <summary>
    ''' Cleans and writes whatever tail is left; it must run after the last AppendToRTF.
    ''' </summary>
    Private Sub AppendRemainderToRTF(pathFile As String)
        remainder = CleanRTFString(remainder)
        File.AppendAllText(pathFile, remainder, Encoding.ASCII)
    End Sub

    ''' <summary>
    ''' Converts one HTML snippet into a complete RTF document and passes it to AppendToRTF. The
    ''' snippet is written to the temporary file at url, loaded by GemBox as HTML from its
    ''' extension, and saved as RTF into memory.
    ''' </summary>
    Private Sub writteHTMLOnRTFFile(HTMLSnippet As String, url As String, pathFile As String)
        Dim fs As FileStream = Nothing
        Dim memStream As MemoryStream = Nothing
        Try
            'write narrative in the RTFfile followed by the htmldiv content
            If File.Exists(url) Then
                ' StreamWriter with just a path overwrites the file, so both branches leave only
                ' this snippet in it.
                Using sw As StreamWriter = New StreamWriter(url)
                    sw.Flush()
                    sw.WriteLine(HTMLSnippet)
                    sw.Close()
                End Using
            Else
                Using sw As StreamWriter = New StreamWriter(url)
                    sw.WriteLine(HTMLSnippet)
                    sw.Close()
                End Using
            End If
            'convert to rtf
            memStream = New MemoryStream
            ' The free-mode license and the limit handler are set again on every conversion. Once
            ' GemBox's free limit is reached, Load or Save throws, and the current snippet fails.
            SetLicense("FREE-LIMITED-KEY")
            AddHandler FreeLimitReached, Sub(sender, e) e.FreeLimitReachedAction = FreeLimitReachedAction.ThrowException
            'prepare the setup for saving the rtf file

            Dim document As DocumentModel = DocumentModel.Load(url)
            ' Starts from GemBox's default RTF options and asks it to also export pictures in
            ' metafile form.
            Dim rtfOptions As RtfSaveOptions = SaveOptions.RtfDefault
            rtfOptions.ExportPictureWithMetafile = True
            document.Save(memStream, rtfOptions)

            'append the memory stream to the RTF file
            Dim results As String = Encoding.ASCII.GetString(memStream.ToArray())
            ' The bytes are read as ASCII, the same encoding AppendToRTF uses to write the file.
            AppendToRTF(results, pathFile)



        Catch ex As Exception
            ' Rethrown so that the calling routine's Catch marks the question or export as failed.
            Throw ex
        Finally
            If memStream IsNot Nothing Then
                memStream.Close()
            End If
            If Not fs Is Nothing Then
                fs.Close()
            End If


        End Try

    End Sub
    ''' <summary>
    ''' Starting a new section forgets which narratives were written, so the next section writes
    ''' each narrative body again.
    ''' </summary>
    Private Sub NewSection()
        existingNarratives.Clear()
    End Sub

    'Add the narrative to the rationale and to the description
    Private Function addNarrative(questionListParent As ITTQuestionList, quest As TTQuestion, url As String, pathFile As String) As String
        'dim to store the narrative of the parent question list instance
        'add nar guids to check if has been added
        If existingNarratives.ContainsKey(quest.NarrativeGUID) Then
            ' Later questions with the same narrative in this section get only the cached
            ' narrative line for their metadata; the narrative body is not written again.
            Return existingNarratives(quest.NarrativeGUID)

        Else
            ' If no narrative in the parent list has this GUID, FirstOrDefault returns Nothing and
            ' reading its title throws; the calling routine reports that as a failed question.
            Dim narrative As TTNarrative = questionListParent.Narratives.Where(Function(s) s.GUID = quest.NarrativeGUID).FirstOrDefault
            Dim narrTitle As String = narrative.title

            Dim narrContent As String = narrative.HTMLNarrativeWithFullImagePaths(WorkingQuestionListPath)
            Dim narrHTML = String.Format("<div> {0} </div>", narrContent)

            'writte that string to the rtf file
            writteHTMLOnRTFFile(String.Format("<div>NARRBEGIN:{0}</div>", narrTitle), url, pathFile)

            'write the html content of the Narr
            HtmlShredder(narrHTML, url, pathFile) 'full snippet or the shredded one

            'finishing with narend tag
            writteHTMLOnRTFFile(" <div>NARREND</div>", url, pathFile)

            ' The cached line is empty for an untitled narrative, so such a narrative adds nothing
            ' to the metadata line.
            existingNarratives.Add(narrative.GUID, IIf(narrTitle <> "", " NAR: " & narrTitle & " <br/>", ""))
            Return existingNarratives(narrative.GUID)

        End If
    End Function
    ''' <summary>
    ''' Returns the length of the first div opening tag, which equals the offset just after it only
    ''' when the HTML starts with that tag. Example: for "&lt;div class="x"&gt;Hi" the result is 15,
    ''' and inserting "1. " there gives "&lt;div class="x"&gt;1. Hi". With no div, it returns 0 and
    ''' the number goes in front.
    ''' </summary>
    Private Function PositionInsertCardinal(hTMLWithFullImagePaths As String) As Integer
        Dim pattern As String = "<div\ ?[^>]*>"
        Dim rgx As New Regex(pattern, RegexOptions.IgnoreCase)
        Dim results As MatchCollection = rgx.Matches(hTMLWithFullImagePaths)

        If results.Count > 0 Then
            Return results(0).Length
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Gives ten labels in order for each handled bullet style: "1"–"10", "0"–"9", "A"–"J" or
    ''' "a"–"j". For any other style, input stays Nothing and building the list throws, which
    ''' callers report as a failed question.
    ''' </summary>
    Private Function bullletInput(bulletStyle As TTBulletStyle) As List(Of String)
        Dim input As String() = Nothing
        Select Case bulletStyle
            Case TTBulletStyle.NUMERIC
                input = [Enum].GetValues(GetType(NumericBaseOne)).Cast(Of Integer)().Select(Function(v) v.ToString()).ToArray()
            Case TTBulletStyle.NUMERIC_ZERO
                input = [Enum].GetValues(GetType(NumericBaseZero)).Cast(Of Integer)().Select(Function(v) v.ToString()).ToArray()
            Case TTBulletStyle.ALPHA_UPPER
                input = [Enum].GetNames(GetType(UppercaseAlpha))
            Case TTBulletStyle.ALPHA_LOWER
                input = [Enum].GetNames(GetType(LowercaseAlpha))
        End Select
        Return New List(Of String)(input)

    End Function

    Private Function CleanRTFString(value As String) As String
        Dim input As String = Nothing
        Try

            ' Patterns that need to be removed
            ' multipe occurencians of the same font
            '{\f1\fcharset0 Times New Roman;}}}{\rtf1\ansi\deff0\deflang0\deflangfe0{\fonttbl{\f0\fcharset0 Times New Roman;}{\f1\fcharset0 Times New Roman;}{\f2\fcharset0 Times New Roman;}{\f1\fcharset0 Times New Roman;}'
            Dim pattern0 = "}{\\rtf1\\ansi\\deff0\\deflang0\\deflangfe0{\\fonttbl{\\f0\\fcharset0 [^;]*;}}?({\\f1\\fcharset0[^;]*;}})?"

            ' Pattern1 removes a color table with a single entry whose components are all one
            ' digit. Pattern3 below removes color tables with any number of entries and
            ' components.
            Dim pattern1 As String = "{\\colortbl;\\red\d\\green\d\\blue\d;}"
            ' Removes two adjacent font entries followed by the closing brace of a font table.
            Dim pattern2 As String = "\{\\f\d\\fcharset\d [^\}]*}\{\\f\d\\fcharset\d [^\}]*\}\}"
            Dim pattern3 As String = "{\\colortbl;(\\red\d+\\green\d+\\blue\d+;)+}"
            ' Removes a seam where a closing brace, with an optional space, meets the next chunk's
            ' header that has an empty font table.
            Dim pattern4 As String = "\}\ ?\{\\rtf1\\ansi\\deff0\\deflang0\\deflangfe0\{\\fonttbl\}"
            ' Pattern6 and pattern7 are used with String.Replace, not Regex, so they match
            ' literally. The replacement widens 120-twip page margins to 720 twips.
            Dim pattern6 As String = "\margl120\margr120\margt120\margb120"
            Dim pattern7 As String = "\margl720\margr720\margt720\margb720"

            ' Above five million characters, a full collection is forced between passes so the
            ' previous intermediate string can be reclaimed before the next copy is made.
            If value.Length > 5000000 Then
                GC.Collect()
            End If


            ' Removes the seam where one chunk's closing brace meets the next chunk's "{\rtf1 ...
            ' {\fonttbl{\f0 ...}}" header, plus an optional \f1 font entry, merging the chunks
            ' into one document body. VB strings have no escapes, so "\\" is the regex escape for
            ' one literal backslash. Braces that do not form a quantifier are matched literally by
            ' .NET.
            input = Regex.Replace(value, pattern0, "")
            'remove redundant line

            If input.Length > 5000000 Then
                GC.Collect()
            End If
            input = Regex.Replace(input, pattern1, "")
            If input.Length > 5000000 Then
                GC.Collect()
            End If
            input = Regex.Replace(input, pattern2, "")
            If input.Length > 5000000 Then
                GC.Collect()
            End If
            input = Regex.Replace(input, pattern3, "")
            If input.Length > 5000000 Then
                GC.Collect()
            End If

            input = Regex.Replace(input, pattern4, "")

            If input.Length > 5000000 Then
                GC.Collect()
            End If
            input = input.Replace(pattern6, pattern7)


            input = symbolProcessor(input)
        Catch ex As Exception
            TTUI.TTExceptionForm.DisplayError(ex, My.Resources.Localization.CleaningRTFError, My.Resources.Localization.ExportFailed)
            ' On any error, the user gets a message and Nothing is returned instead of the cleaned
            ' text.
            input = Nothing
        End Try

        Return input
    End Function

    ''' <summary>
    ''' Applies the same seam, font-table, color-table and symbol cleanup to a whole file in place,
    ''' but leaves the margins unchanged. The writer is opened only after every pass succeeds, so a
    ''' failure leaves the file as it was.
    ''' </summary>
    Private Sub cleanRTF(path As String)
        Dim writer As StreamWriter = Nothing
        Try

            ' Patterns that need to be removed
            ' multipe occurencians of the same font
            '{\f1\fcharset0 Times New Roman;}}}{\rtf1\ansi\deff0\deflang0\deflangfe0{\fonttbl{\f0\fcharset0 Times New Roman;}{\f1\fcharset0 Times New Roman;}{\f2\fcharset0 Times New Roman;}{\f1\fcharset0 Times New Roman;}'
            Dim value = System.IO.File.ReadAllText(path)
            Dim pattern0 = "}{\\rtf1\\ansi\\deff0\\deflang0\\deflangfe0{\\fonttbl{\\f0\\fcharset0 [^;]*;}}?({\\f1\\fcharset0[^;]*;}})?"

            Dim pattern1 As String = "{\\colortbl;\\red\d\\green\d\\blue\d;}"
            Dim pattern2 As String = "\{\\f\d\\fcharset\d [^\}]*}\{\\f\d\\fcharset\d [^\}]*\}\}"
            Dim pattern3 As String = "{\\colortbl;(\\red\d+\\green\d+\\blue\d+;)+}"
            Dim pattern4 As String = "\}\ ?\{\\rtf1\\ansi\\deff0\\deflang0\\deflangfe0\{\\fonttbl\}"


            If value.Length > 5000000 Then
                GC.Collect()
            End If


            Dim input = Regex.Replace(value, pattern0, "")
            'remove redundant line

            If input.Length > 5000000 Then
                GC.Collect()
            End If
            input = Regex.Replace(input, pattern1, "")
            If input.Length > 5000000 Then
                GC.Collect()
            End If
            input = Regex.Replace(input, pattern2, "")
            If input.Length > 5000000 Then
                GC.Collect()
            End If
            input = Regex.Replace(input, pattern3, "")
            If input.Length > 5000000 Then
                GC.Collect()
            End If

            input = Regex.Replace(input, pattern4, "")

            If input.Length > 5000000 Then
                GC.Collect()
            End If


            input = symbolProcessor(input)
            writer = New StreamWriter(path)
            writer.Write(input)

        Catch ex As Exception
            TTUI.TTExceptionForm.DisplayError(ex, My.Resources.Localization.CleaningRTFError, My.Resources.Localization.ExportFailed)

        Finally
            If writer IsNot Nothing Then
                writer.Close()
            End If
        End Try
    End Sub


    '1.  check if a dictionary entry exists and if so, insert it change output variable
    'there is a dictionary entry for each symbol
    '2.  Remove the following pattern plainf2\'b9 and replace that with {\\f2 insert \lbrace afterwards / plain\\ltrch\\f1\\fs24\\ltrch0\\fs28\\cf1\\ulnone\\ulc1 
    Private Function symbolProcessor(output As String) As String

        'searchPattern for the title line

        Dim titleOrignal As String = "{\rtf1\ansi\deff0\deflang0\deflangfe0{\fonttbl{\f0\fcharset0 Times New Roman;}}"
        ' The replacement header declares f0 and f1 as Times New Roman and f2 as the Symbol font
        ' with charset 2; the symbol rewrites below switch runs to f2. Only an exact match of the
        ' original header is replaced.
        Dim titleReplacement As String = "{\rtf1\ansi \deff0{\fonttbl{\f0\froman\fcharset0\fprq2 Times New Roman;}{\f1\froman\fcharset0\fprq2 Times New Roman;}{\f2\froman\fcharset2\fprq2 Symbol;}}"

        output = output.Replace(titleOrignal, titleReplacement)
        ''----------- Now we need to find any ocurrences of symbolDictionary substrings and replace them wit the symbol

        Dim plainTextBefore As String = ""
        Dim replacement As String = ""
        For Each symb In symbolDictionary

            plainTextBefore = String.Format("plain\ltrch\f0\fs24\ltrch\f1\fs22\cf1\ulnone\ulc1 \{0}?", symb.Key)
            replacement = "f2\fs22\cf1{" & symb.Value & "}"

            output = output.Replace(plainTextBefore, replacement)
        Next
        Return output

    End Function
    ''' <summary>
    ''' Returns the points line followed by every standard group in the fixed order below. A
    ''' question with no standards returns an empty string, so its points are not printed either.
    ''' </summary>
    Private Function AddStandardsToRTF(question As TTQuestion) As String
        If question.Standards.Count = 0 Then
            Return ""
        End If


        Dim sourceOrder As New List(Of String) From {
            "difficulty",
            "reference",
            "learningobjective",
            "nationalstandard",
            "statestandard",
            "localstandard",
            "topic",
            "keywords",
            "miscellaneous",
            "notes",
            "otherstandards"}

        Dim result As String = String.Empty

        ' A points line is added only for non-zero MaxPoints.
        If question.MaxPoints <> 0 Then
            result += String.Format("PTS: {0}<br/>", question.MaxPoints)
        End If

        For Each s In sourceOrder
            result += addStandardBySource(s, question)
        Next
        Return result

    End Function
    ''' <summary>
    ''' Builds one line for a single source. The first standard gives " LBL: text " and each later
    ''' one appends " | text". Example: topics "Cells" and "DNA" give " TOP: Cells  |
    ''' DNA&lt;br/&gt;".
    ''' </summary>
    Function addStandardBySource(source As String, q As TTQuestion) As String

        Dim qMetadata As String = String.Empty

        If q.Standards.Where(Function(s) s.Source = source).Count = 0 Then
            Return qMetadata
        End If

        For Each standard As TTStandard In q.Standards.Where(Function(s) s.Source = source)

            ' State standards are kept only for the user's configured state.
            If standard.Source = "statestandard" AndAlso standard.State <> Common.g_oSettings.UserState Then Continue For
            Dim sourceLabel As String = ""
            Dim standText As String

            Select Case source
                Case "learningobjective"
                    sourceLabel = "OBJ"
                Case "miscellaneous"
                    sourceLabel = "MSC"
                Case Else
                    ' Other sources take their first three letters in upper case, for example
                    ' "difficulty" becomes "DIF" and "reference" becomes "REF".
                    sourceLabel = standard.Source.Substring(0, 3).ToUpper()
            End Select
            standText = IIf(source = "statestandard", standard.State & ": " & standard.Text, standard.Text)

            ' The label's presence anywhere in the text built so far decides whether this standard
            ' starts the line or is appended after a bar.
            If Not (qMetadata.Contains(sourceLabel)) Then
                qMetadata += String.Format(" {0}: {1} ", sourceLabel, standText)
            Else
                qMetadata += String.Format(" | {0}", standText)
            End If
        Next

        ' The line break is added only if something was written, so a source whose standards were
        ' all filtered out contributes nothing.
        Return IIf(qMetadata = String.Empty, qMetadata, qMetadata & "<br/>")

    End Function

    '''<summary>
    '''Adds the rationale to the rtf
    '''</summary>
    Public Sub addRationaleToRTF(question As TTQuestion, url As String, pathFile As String)
        ' Writes the rationale through HtmlShredder, followed by a line break, only when
        ' HTMLRationale is neither Nothing nor empty.
        If question.HTMLRationale IsNot Nothing And question.HTMLRationale <> "" Then
            HtmlShredder(question.HTMLRationaleWithFullImagePaths & "<br/>", url, pathFile)

        End If
    End Sub
    ''' <summary>
    ''' Returns the rationale HTML with full image paths, or an empty string when there is no
    ''' rationale.
    ''' </summary>
    Public Function rationaleAsAnswer(question As TTQuestion, url As String, pathFile As String) As String


        If question.HTMLRationale IsNot Nothing And question.HTMLRationale <> "" Then
            Return question.HTMLRationaleWithFullImagePaths
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Splits large HTML into several smaller snippets before conversion. HTML with at least ten
    ''' attributed table cells is split into one table per row. HTML with at least twenty uppercase
    ''' paragraphs is split into one snippet per paragraph. Anything else is converted whole.
    ''' </summary>
    Public Sub HtmlShredder(html As String, url As String, pathFile As String)

        If html.Contains("<TABLE") Or html.Contains("<table") Then

            ' The greedy ".*" makes one match run from the first table tag to the last closing
            ' table tag, so the whole table region is handled as one block.
            Dim pattern As String = "<(table|TABLE)[^>].*[^<]<\/(TABLE|table)>"

            Dim rgx As New Regex(pattern, RegexOptions.IgnoreCase)
            Dim flatHtml As String = html.Replace(vbCr, "").Replace(vbLf, "")
            Dim results As MatchCollection = rgx.Matches(flatHtml)

            If results.Count > 0 Then
                ' The table text runs from the table's start to the end of the HTML, so the cell
                ' and row counts also include anything after the table.
                Dim htmlTable As String = flatHtml.Substring(results(0).Index, flatHtml.Length - results(0).Index)

                ' A cell tag counts only if something follows "td" inside it, such as attributes;
                ' a bare "<td>" is not counted.
                Dim regexTD As String = "<(td|TD)[^>]+>"
                Dim rgxTD As New Regex(regexTD, RegexOptions.IgnoreCase)
                Dim resultsTD As MatchCollection = rgxTD.Matches(htmlTable)

                If resultsTD.Count < 10 Then
                    writteHTMLOnRTFFile(html, url, pathFile)
                    Exit Sub
                End If

                ' The HTML before the table is closed with "</div>" so it converts as a block of
                ' its own.
                writteHTMLOnRTFFile(String.Concat(flatHtml.Substring(0, results(0).Index), "</div>"), url, pathFile)

                ' Each row becomes its own small table, so the rows are converted one at a time.
                ' Only row tags without attributes match.
                Dim regexRow As String = "<TR>(.*?)<\/TR>"
                Dim rgxrow As New Regex(regexRow, RegexOptions.IgnoreCase)
                Dim rowResults As MatchCollection = rgxrow.Matches(htmlTable)

                For j = 0 To rowResults.Count - 1
                    writteHTMLOnRTFFile(String.Concat("<TABLE>", rowResults.Item(j).Value, "</TABLE>"), url, pathFile)
                Next

                'write any html which remained after the table
                Dim index As Integer = results(results.Count - 1).Index + results(results.Count - 1).Length
                ' Example: with 500 flattened characters and a table match at 100 of length 350,
                ' the trailing text starts at 450 and is 50 characters long.
                Dim count As Integer = flatHtml.Length - results(results.Count - 1).Index - results(results.Count - 1).Length

                ' When at most one character follows the table, nothing more is written.
                If index >= flatHtml.Length - 1 Then
                    Exit Sub
                End If

                Dim trailingHtml As String = flatHtml.Substring(index, count)
                ' The trailing text is given a leading "<div>" so it converts as a block.
                writteHTMLOnRTFFile(String.Concat("<div>", trailingHtml), url, pathFile)

            Else ' everything else in not a table

                writteHTMLOnRTFFile(html, url, pathFile)

            End If


        ElseIf html.Contains("<P") Then

            'Every htmlnarrative is a wrapped within <P> </P> tags that happens even if there is no text but only images
            Dim regexP As String = "<\s*P[^>]*>(.*?)<\s*\/P>"
            ' This regex is case-sensitive, so only uppercase P tags are split out. The branch
            ' itself is entered only when "<P" appears and there is no table.
            Dim rgxP As New Regex(regexP)

            Dim cleanHtml As String = html.Replace(vbCr, "").Replace(vbLf, "")

            Dim resultsP As MatchCollection = rgxP.Matches(cleanHtml)

            ' Fewer than twenty paragraphs are converted as a whole; splitting starts only at
            ' twenty.
            If resultsP.Count < 20 Then
                writteHTMLOnRTFFile(html, url, pathFile)
                Exit Sub
            End If

            ' Text before the first paragraph is written first and closed with "</div>".
            If resultsP(0).Index > 0 Then
                writteHTMLOnRTFFile(String.Concat(cleanHtml.Substring(0, resultsP(0).Index), "</div>"), url, pathFile)
            End If

            ' Each paragraph, including its P tags, becomes its own snippet.
            For Each element In resultsP
                writteHTMLOnRTFFile(element.value, url, pathFile)
            Next

            'write any html which remained after the paragraphs
            Dim index As Integer = resultsP(resultsP.Count - 1).Index + resultsP(resultsP.Count - 1).Length
            Dim count As Integer = cleanHtml.Length - resultsP(resultsP.Count - 1).Index - resultsP(resultsP.Count - 1).Length

            ' Any text after the last paragraph is written with a leading "<div>"; nothing is
            ' written when the last paragraph ends the HTML.
            If index < cleanHtml.Length Then
                Dim trailingHtml As String = cleanHtml.Substring(index, count)
                writteHTMLOnRTFFile(String.Concat("<div>", trailingHtml), url, pathFile)

            End If

        Else
            writteHTMLOnRTFFile(html, url, pathFile)
        End If

    End Sub

    'Exports a Report object as a rich text document.
    Public Sub ExportToPDF(report As String, filename As String)

        Try
            ' An existing file is removed first, so the output file holds only this report.
            If System.IO.File.Exists(filename) Then
                File.Delete(filename)
            End If

            Dim memStream = New MemoryStream()
            'convert to rtf
            SetLicense("FREE-LIMITED-KEY")
            AddHandler FreeLimitReached, Sub(sender, e) e.FreeLimitReachedAction = FreeLimitReachedAction.ThrowException
            'prepare the setup for saving the rtf file

            Dim docText = DocumentModel.Load(New System.IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(report)))
            ' Same RTF options as writteHTMLOnRTFFile, but the bytes are written directly without
            ' the chunk cleanup.
            Dim rtfOptions As RtfSaveOptions = SaveOptions.RtfDefault
            rtfOptions.ExportPictureWithMetafile = True
            docText.Save(memStream, rtfOptions)

            Dim writeStream As FileStream
            'append the memory stream to the RTF file
            If File.Exists(filename) Then
                writeStream = New FileStream(filename, FileMode.Append) ' Open the existng file
                memStream.WriteTo(writeStream)
            Else
                writeStream = New FileStream(filename, FileMode.Create, FileAccess.Write)
                memStream.WriteTo(writeStream)
            End If
            writeStream.Close()
        Catch ex As Exception
            ' Any failure shows the export-failed message with the placeholder name "Unknown" and
            ' is not rethrown.
            MessageBox.Show(Common.DisplayString(My.Resources.Localization.ExportNoOKRTF, "Unknown"), My.Resources.Localization.Export)
        End Try

    End Sub
#End Region

#Region "rtf2xml"
    ''' <summary>
    ''' Runs on the worker thread; it takes the session that StartRTFExport stored, and ExportToRTF
    ''' reads the destination from _destination.
    ''' </summary>
    Private Sub exportWorker_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles exportWorker.DoWork


        ExportToRTF(_questionList)
    End Sub
#End Region

End Module
