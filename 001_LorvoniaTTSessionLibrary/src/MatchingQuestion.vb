Imports System.Xml
Imports System.Text
Imports System.Threading

''' <summary>
''' A question whose matches (items a, b, c..) are each paired with one of its answers. A response
''' holds one answer key a match, in the matches' order ("-" or a space for a match left open).
''' </summary>
Public Class MatchingQuestion
    Inherits MultiChoiceQuestion

    Shared Sub New()
        _emptyMatchText = "Click to enter match text"
    End Sub

    Public Sub New()
        MyBase.New()
        _matches = New List(Of MatchingQuestion.MatchAnswer)
        oResponseLock = New Semaphore(1, 1)
    End Sub

    ''' <summary>The text a new match without text shows.</summary>
    Public ReadOnly Property EmptyMatchText() As String
        Get
            Return _emptyMatchText
        End Get
    End Property
    ''' <summary>Graded when some match is paired with an answer.</summary>
    Public Overrides ReadOnly Property IsGraded() As Boolean
        Get
            Return _matches.Any(Function(m) m.Answer IsNot Nothing)
        End Get
    End Property
    Public ReadOnly Property Match(ByVal matchIndex As Integer) As MatchingQuestion.MatchAnswer
        Get
            Return _matches(matchIndex)
        End Get
    End Property
    Public ReadOnly Property MatchCount() As Integer
        Get
            Return _matches.Count
        End Get
    End Property
    Public ReadOnly Property Matches() As System.Collections.Generic.IEnumerable(Of MatchingQuestion.MatchAnswer)
        Get
            Return _matches
        End Get
    End Property
    ''' <summary>The sum of the paired matches' scores.</summary>
    Public Overrides ReadOnly Property MaxPoints() As Double
        Get
            Return _matches.Where(Function(m) m.Answer IsNot Nothing AndAlso m.Score > 0).Sum(Function(m) m.Score)
        End Get
    End Property
    ''' <summary>One key a match: the number of matches once there are any.</summary>
    Public Overrides Property ResponseLimit() As Integer
        Get
            If _matches.Count > 0 Then Return _matches.Count
            Return MyBase.ResponseLimit
        End Get
        Set(ByVal value As Integer)
            MyBase.ResponseLimit = value
        End Set
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.Matching
        End Get
    End Property
    Private Shared _emptyMatchText As String
    Private _lockThread As Integer
    Private _matches As System.Collections.Generic.List(Of MatchingQuestion.MatchAnswer)

    ''' <summary>
    ''' Checks the response (one answer key a match, "-" or a space for an open match; no more keys
    ''' than matches): a usable one is stored and scored, another dealt with as invalid.
    ''' </summary>
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        ' bInBlock: a response is being added; a second call on the same thread already holds the lock.
        Static bInBlock As Boolean = False
        Dim bOwner As Boolean = Not (bInBlock AndAlso _lockThread = Thread.CurrentThread.ManagedThreadId)
        If bOwner Then
            oResponseLock.WaitOne()
            _lockThread = Thread.CurrentThread.ManagedThreadId
            bInBlock = True
        End If
        Try
            Dim sChecked As String = VerifyMatchResponse(response)
            If sChecked = "" Then Return DealWithInvalid(deviceID, response, timeStamp)
            Return AddCheckedResponse(deviceID, sChecked, timeStamp)
        Finally
            If bOwner Then
                bInBlock = False
                _lockThread = 0
                oResponseLock.Release()
            End If
        End Try
    End Function

    Private Function VerifyMatchResponse(ByVal response As String) As String
        If String.IsNullOrEmpty(response) OrElse response.Length > _matches.Count Then Return ""
        Dim sb As New StringBuilder()
        For Each c As Char In response.ToUpperInvariant()
            If c = "-"c OrElse c = " "c Then
                sb.Append("-")
                Continue For
            End If
            Dim n As Integer = KeyNumber(c)
            If n < 1 OrElse n > AnswerCount Then Return ""
            sb.Append(KeyOf(n - 1))
        Next
        If sb.ToString().Trim("-"c) = "" Then Return ""
        Return sb.ToString()
    End Function

    ''' <summary>Appends a table of the matches (bullet, HTML and, when asked, the bullet of the paired answer).</summary>
    Public Sub BuildHTMLMatching(ByVal htmlOutput As System.Text.StringBuilder, ByVal showCorrectAnswer As Boolean)
        htmlOutput.Append("<table class=""matches"">")
        For i As Integer = 0 To _matches.Count - 1
            Dim m As MatchAnswer = _matches(i)
            htmlOutput.Append("<tr><td class=""bullet"">").Append(GetMatchBullet(i)).Append(".</td>")
            Dim html As String = m.HTMLWithFullImagePaths
            If String.IsNullOrEmpty(html) Then html = System.Net.WebUtility.HtmlEncode(_emptyMatchText)
            htmlOutput.Append("<td class=""match"">").Append(html).Append("</td>")
            If showCorrectAnswer Then htmlOutput.Append("<td class=""correct"">").Append(If(m.Answer Is Nothing, "", GetBullet(m.Answer))).Append("</td>")
            htmlOutput.Append("</tr>")
        Next
        htmlOutput.Append("</table>")
    End Sub

    Public Sub ClearMatches()
        _matches.Clear()
        NotifyPropertyChanged("Matches")
    End Sub

    Public Function DeleteMatch(ByVal matchIndex As Integer) As Boolean
        If matchIndex < 0 OrElse matchIndex >= _matches.Count Then Return False
        _matches.RemoveAt(matchIndex)
        NotifyPropertyChanged("Matches")
        Return True
    End Function

    ''' <summary>The question, the matches, then the answers to pair them with.</summary>
    Public Overrides Function GenerateQuestionHTML(ByVal showCorrectAnswer As Boolean, ByVal displayAnswers As TTAnswer()) As String
        Dim sb As New StringBuilder()
        BuildHTMLQuestion(sb)
        BuildHTMLMatching(sb, showCorrectAnswer)
        BuildHTMLAnswerTable(sb, displayAnswers, False)
        Return sb.ToString()
    End Function

    ''' <summary>The web response page: the question, then one line a match with a choice of the answers.</summary>
    Public Overrides Function GenerateResponseWareQuestionHTML(ByVal displayAnswers As TTAnswer(), ByVal showCorrectAnswer As Boolean) As String
        Dim sb As New StringBuilder()
        BuildHTMLQuestion(sb)
        For i As Integer = 0 To _matches.Count - 1
            sb.Append("<div class=""match"">").Append(GetMatchBullet(i)).Append(". ").Append(_matches(i).HTMLWithFullImagePaths)
            sb.Append("<select name=""match").Append(i).Append(""">")
            For j As Integer = 0 To displayAnswers.Length - 1
                Dim bSelected As Boolean = showCorrectAnswer AndAlso displayAnswers(j) Is _matches(i).Answer
                sb.Append("<option value=""").Append(KeyOf(j)).Append("""").Append(If(bSelected, " selected", "")).Append(">")
                sb.Append(GetBullet(j)).Append(". ").Append(System.Net.WebUtility.HtmlEncode(If(displayAnswers(j).Text, ""))).Append("</option>")
            Next
            sb.Append("</select></div>")
        Next
        Return sb.ToString()
    End Function

    ''' <summary>A match's bullet: a, b, c...</summary>
    Public Function GetMatchBullet(ByVal matchIndex As Integer) As String
        If matchIndex < 0 Then Return ""
        If matchIndex < 26 Then Return ChrW(AscW("a"c) + matchIndex).ToString()
        Return (matchIndex + 1).ToString()
    End Function

    Public Overrides Function GetQuestionHTML(ByVal showCorrectAnswer As Boolean) As String
        Return GenerateQuestionHTML(showCorrectAnswer, Answers.ToArray())
    End Function

    Public Overrides Function GetResults() As TTResults
        Return GetResults(Nothing)
    End Function
    ''' <summary>One result a match (key = its bullet): how many valid responses paired it with its answer.</summary>
    Public Overrides Function GetResults(ByVal oList As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Dim results As New TTResults()
        results.Title = Text
        Dim all As List(Of TTResponse) = GetRestrictedResponseSet(oList)
        Dim valid As List(Of TTResponse) = all.Where(Function(r) Not r.Invalid AndAlso r.Response IsNot Nothing).ToList()
        For i As Integer = 0 To _matches.Count - 1
            Dim idx As Integer = i
            Dim r As New TTResult(_matches(i).Text, valid.Where(Function(x) IsMatched(x.Response, idx)).Count())
            r.Key = GetMatchBullet(i)
            r.Bullet = GetMatchBullet(i)
            r.SecondaryName = If(_matches(i).Answer Is Nothing, "", _matches(i).Answer.Text)
            r.ValueType = If(_matches(i).Answer Is Nothing, TTValueType.NoValue, TTValueType.Correct)
            results.AddResult(r.Key, r)
        Next
        results.Responses = all.Count
        results.Responders = all.Where(Function(r) r.Responder IsNot Nothing).Select(Function(r) r.Responder).Distinct().Count()
        results.Participants = GetParticipantListCount(oList)
        results.TotalCorrect = valid.Where(Function(r) r.State = TTValueType.Correct).Count()
        Return results
    End Function

    ''' <summary>Whether the response pairs match matchIndex with that match's answer.</summary>
    Private Function IsMatched(ByVal sResponse As String, ByVal matchIndex As Integer) As Boolean
        Dim m As MatchAnswer = _matches(matchIndex)
        If m.Answer Is Nothing OrElse matchIndex >= sResponse.Length OrElse sResponse(matchIndex) = "-"c Then Return False
        Return AnswerLookup(KeyNumber(sResponse(matchIndex))) Is m.Answer
    End Function

    ''' <summary>
    ''' Each rightly paired match scores its Score, each wrongly paired one ScoringInfo.Incorrect
    ''' (open matches nothing). The response is Correct when every match is rightly paired.
    ''' </summary>
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        Dim s As String = If(response.Response, "")
        Dim total As Double = 0
        Dim good As Integer = 0
        Dim graded As Integer = 0
        For i As Integer = 0 To _matches.Count - 1
            If _matches(i).Answer Is Nothing Then Continue For
            graded += 1
            If IsMatched(s, i) Then
                good += 1
                total += _matches(i).Score
            ElseIf i < s.Length AndAlso s(i) <> "-"c Then
                total += ScoringInfo.Incorrect
            End If
        Next
        response.GoodMatches = good
        response.State = If(graded = 0, TTValueType.NoValue, If(good = graded, TTValueType.Correct, TTValueType.Incorrect))
        Return total
    End Function

    ''' <summary>Reads the question; the matches it held before are dropped.</summary>
    Public Overrides Sub Load(ByVal srData As System.Xml.XmlReader)
        _matches.Clear()
        MyBase.Load(srData)
    End Sub

    ''' <summary>Takes the &lt;Matches&gt; section; others go to the base.</summary>
    Public Overrides Function LoadChild(ByVal srData As System.Xml.XmlReader) As Boolean
        srData.MoveToContent()
        If srData.LocalName = XMLTags.kMatches Then
            LoadMatches(srData)
            Return True
        End If
        Return MyBase.LoadChild(srData)
    End Function

    ''' <summary>
    ''' Reads a &lt;Matches&gt; element (reader on it). A match's Answer attribute is the 1-based
    ''' number of its answer, so the answers are paired once they are read as well.
    ''' </summary>
    Public Sub LoadMatches(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each e As XElement In x.Elements(XMLTags.kMatch)
            Dim m As New MatchAnswer(Me)
            m.Text = CStr(e.Element(XMLTags.kMatchText))
            If e.Element(XMLTags.kMatchHTML) IsNot Nothing Then m.HTML = e.Element(XMLTags.kMatchHTML).Value
            If e.Attribute(XMLTags.kAnswer) IsNot Nothing Then m.AnswerNumber = XmlConvert.ToInt32(CStr(e.Attribute(XMLTags.kAnswer)))
            If e.Element(XMLTags.kManualValue) IsNot Nothing Then m.SetOverride(XmlConvert.ToDouble(e.Element(XMLTags.kManualValue).Value))
            If e.Element(XMLTags.kFiles) IsNot Nothing Then
                For Each f As String In LoadFiles(XMLMethods.ElementReader(e.Element(XMLTags.kFiles)))
                    m.AddFile(f)
                Next
            End If
            _matches.Add(m)
        Next
    End Sub

    ''' <summary>A lock for the responses, taken by AddResponse.</summary>
    Public oResponseLock As System.Threading.Semaphore

    ''' <summary>After the base's sections (answers included): the &lt;Matches&gt;.</summary>
    Public Overrides Sub SaveChildren(ByRef xWriter As XmlWriter, ByVal bQuestionList As Boolean)
        MyBase.SaveChildren(xWriter, bQuestionList)
        SaveMatches(xWriter)
    End Sub

    ''' <summary>&lt;Matches&gt; with one &lt;Match Answer="n"&gt; a match: MatchText, MatchHTML, ManualValue, Files.</summary>
    Public Sub SaveMatches(ByRef xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kMatches)
        For Each m As MatchAnswer In _matches
            xWriter.WriteStartElement(XMLTags.kMatch)
            If m.Answer IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kAnswer, XmlConvert.ToString(Answers.ToList().IndexOf(m.Answer) + 1))
            xWriter.WriteElementString(XMLTags.kMatchText, If(m.Text, ""))
            If m.RawHTML IsNot Nothing Then xWriter.WriteElementString(XMLTags.kMatchHTML, m.RawHTML)
            If m.IsOverriden Then xWriter.WriteElementString(XMLTags.kManualValue, XmlConvert.ToString(m.Score))
            If m.Files.Any() Then SaveFiles(xWriter, m.Files.ToList())
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Sets the match at matchIndex (matchIndex = MatchCount appends a new one) to the text, HTML
    ''' and answer (one of this question's, or Nothing). False when the index or answer does not fit.
    ''' </summary>
    Public Function SetMatch(ByVal matchIndex As Integer, ByVal sText As String, ByVal sHTML As String, ByVal oAnswer As TTAnswer) As Boolean
        If matchIndex < 0 OrElse matchIndex > _matches.Count Then Return False
        If oAnswer IsNot Nothing AndAlso Not Answers.Contains(oAnswer) Then Return False
        If matchIndex = _matches.Count Then
            If _matches.Count >= MaxAnswers Then Return False
            _matches.Add(New MatchAnswer(Me))
        End If
        Dim m As MatchAnswer = _matches(matchIndex)
        m.Text = sText
        m.HTML = sHTML
        m.Answer = oAnswer
        NotifyPropertyChanged("Matches")
        Return True
    End Function

    ''' <summary>One match: its text and HTML, the answer it pairs with, and its score (by hand or the question's).</summary>
    Public Class MatchAnswer
        Public Sub New()
            _files = New List(Of String)
        End Sub
        Friend Sub New(ByVal parent As TTQuestion)
            Me.New()
            _parent = parent
        End Sub

        Public Property Answer() As TTAnswer
            Get
                If _answer Is Nothing AndAlso _answerNumber > 0 Then
                    Dim q As MultiChoiceQuestion = TryCast(_parent, MultiChoiceQuestion)
                    If q IsNot Nothing Then _answer = q.AnswerLookup(_answerNumber)
                End If
                Return _answer
            End Get
            Set(ByVal value As TTAnswer)
                _answer = value
                _answerNumber = 0
            End Set
        End Property
        ''' <summary>The 1-based answer number read from a file, resolved to the answer on first use.</summary>
        Friend WriteOnly Property AnswerNumber() As Integer
            Set(ByVal value As Integer)
                _answer = Nothing
                _answerNumber = value
            End Set
        End Property
        Public ReadOnly Property Files() As System.Collections.Generic.IEnumerable(Of String)
            Get
                Return _files
            End Get
        End Property
        ''' <summary>The match's HTML; a match that only has plain text gives it HTML-encoded.</summary>
        Public Property HTML() As String
            Get
                If String.IsNullOrEmpty(_html) Then Return System.Net.WebUtility.HtmlEncode(If(_text, ""))
                Return _html
            End Get
            Set(ByVal value As String)
                _html = value
            End Set
        End Property
        Friend ReadOnly Property RawHTML() As String
            Get
                Return _html
            End Get
        End Property
        ''' <summary>HTML with relative image sources made full with the session's working directory.</summary>
        Public ReadOnly Property HTMLWithFullImagePaths() As String
            Get
                If _parent Is Nothing OrElse _parent.Parent Is Nothing OrElse String.IsNullOrEmpty(_parent.Parent.WorkingDirectory) Then Return HTML
                Return Common.ConvertImagePathsToFull(HTML, _parent.Parent.WorkingDirectory, False)
            End Get
        End Property
        Public ReadOnly Property IsOverriden() As Boolean
            Get
                Return _isOverridden
            End Get
        End Property
        ''' <summary>What a right pairing scores: the hand-set score, else the question's ScoringInfo.Correct.</summary>
        Public ReadOnly Property Score() As Double
            Get
                If _isOverridden Then Return _advScore
                If _parent Is Nothing Then Return 0
                Return _parent.ScoringInfo.Correct
            End Get
        End Property
        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal value As String)
                _text = value
            End Set
        End Property
        Private _advScore As Double
        Private _answer As TTAnswer
        Private _answerNumber As Integer
        Private _files As System.Collections.Generic.List(Of String)
        Private _html As String
        Private _isOverridden As Boolean
        Private _parent As TTQuestion
        Private _text As String
        Public Sub AddFile(ByVal sFile As String)
            If Not _files.Contains(sFile) Then _files.Add(sFile)
        End Sub
        Public Sub DeleteFile(ByVal sFile As String)
            _files.Remove(sFile)
        End Sub
        ''' <summary>Sets the match's score by hand.</summary>
        Public Sub SetOverride(ByVal dScore As Double)
            _advScore = dScore
            _isOverridden = True
        End Sub
        Public Sub UnsetOverride()
            _advScore = 0
            _isOverridden = False
        End Sub
    End Class
End Class
