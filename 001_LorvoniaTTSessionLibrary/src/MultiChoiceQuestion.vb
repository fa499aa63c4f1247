Imports System.Xml
Imports System.Text
Imports System.Threading

''' <summary>
''' A question answered by picking answers from a list (single or multiple response, true/false).
''' A response is a string of answer keys: 1..9, 0 for the tenth answer (letters A..J are taken
''' too and stored as digits). ResponseLimit keys a response at most; AllowDuplicates lets a key
''' repeat.
''' </summary>
Public Class MultiChoiceQuestion
    Inherits TTQuestion
    Implements ITTMultiChoiceQuestion

    ''' <summary>The most answers a question holds: one a key of the keypad (1..9, 0).</summary>
    Public Const MaxAnswers As Integer = 10

    Shared Sub New()
        _bulletNormal = New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"}
        _bulletUpperAlpha = New String() {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J"}
        _bulletLowerAlpha = New String() {"a", "b", "c", "d", "e", "f", "g", "h", "i", "j"}
        _bulletUpperRoman = New String() {"I", "II", "III", "IV", "V", "VI", "VII", "VIII", "IX", "X"}
        _bulletLowerRoman = New String() {"i", "ii", "iii", "iv", "v", "vi", "vii", "viii", "ix", "x"}
        _emptyAnswerText = "Click to enter answer text"
    End Sub

    Public Sub New()
        MyBase.New()
        _answers = New List(Of TTAnswer)
        _responseLimit = 1
        _bulletStyle = TTBulletStyle.NUMERIC
        _ResponseLock = New Semaphore(1, 1)
    End Sub

    ''' <summary>A multiple response scores ScoringInfo.Correct only when it picks exactly the correct answers.</summary>
    Public Property AllOrNothingScoring() As Boolean
        Get
            Return _allOrNothingScoring
        End Get
        Set(ByVal value As Boolean)
            _allOrNothingScoring = value
        End Set
    End Property
    Public Property AllowDuplicates() As Boolean
        Get
            Return _allowDuplicates
        End Get
        Set(ByVal value As Boolean)
            _allowDuplicates = value
        End Set
    End Property
    Public ReadOnly Property AnswerCount() As Integer Implements ITTMultiChoiceQuestion.AnswerCount
        Get
            Return _answers.Count
        End Get
    End Property
    Public ReadOnly Property Answers() As System.Collections.Generic.IEnumerable(Of TTAnswer)
        Get
            Return _answers
        End Get
    End Property
    ''' <summary>The answer at the (0-based) position.</summary>
    Public ReadOnly Property Answers(ByVal answerIndex As Integer) As TTAnswer Implements ITTMultiChoiceQuestion.Answers
        Get
            Return _answers(answerIndex)
        End Get
    End Property
    ''' <summary>MultiResponse when more than one answer may be picked, else SingleResponse.</summary>
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Return If(ResponseLimit > 1, TTQuestionType.MultiResponse, TTQuestionType.SingleResponse)
        End Get
    End Property
    Public Property BulletStyle() As TTBulletStyle
        Get
            Return _bulletStyle
        End Get
        Set(ByVal value As TTBulletStyle)
            _bulletStyle = value
            NotifyPropertyChanged("BulletStyle")
        End Set
    End Property
    ''' <summary>The text a new answer without text shows.</summary>
    Public Shared ReadOnly Property EmptyAnswerText() As String
        Get
            Return _emptyAnswerText
        End Get
    End Property
    Public Overrides Property FirstResponseOnly() As Boolean
        Get
            Return MyBase.FirstResponseOnly
        End Get
        Set(ByVal value As Boolean)
            MyBase.FirstResponseOnly = value
            NotifyPropertyChanged("FirstResponseOnly")
        End Set
    End Property
    ''' <summary>The name of the participant-list column a demographic question fills.</summary>
    Public Property GroupName() As String
        Get
            Return _groupName
        End Get
        Set(ByVal value As String)
            _groupName = value
        End Set
    End Property
    ''' <summary>True when some answer's points are set by hand.</summary>
    Public ReadOnly Property HasAdvancedPoints() As Boolean Implements ITTMultiChoiceQuestion.HasAdvancedPoints
        Get
            Return _answers.Any(Function(a) a.IsOverriden)
        End Get
    End Property
    ''' <summary>The highest answer number (1..10) any response has picked; 0 before any.</summary>
    Public ReadOnly Property HighestResponse() As Integer
        Get
            Return _highestResponse
        End Get
    End Property
    ''' <summary>Graded when an answer is correct or carries hand-set points.</summary>
    Public Overrides ReadOnly Property IsGraded() As Boolean Implements ITTMultiChoiceQuestion.IsGraded
        Get
            Return HasCorrectAnswer(0) OrElse HasAdvancedPoints
        End Get
    End Property
    ''' <summary>True when a version of the session shows this question's answers in another order.</summary>
    Public ReadOnly Property IsRandomized() As Boolean Implements ITTMultiChoiceQuestion.IsRandomized
        Get
            For Each v As TTVersion In VersionList
                For Each q As TTVersionedQuestion In v.Questions
                    Dim vq As TTVersionedMultiChoiceQuestion = TryCast(q, TTVersionedMultiChoiceQuestion)
                    If vq IsNot Nothing AndAlso vq.MCBase Is Me AndAlso vq.IsRandomized Then Return True
                Next
            Next
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The most a response can score: ScoringInfo.Correct with all-or-nothing scoring, else the
    ''' best answer's points, or for a multiple response the sum of the ResponseLimit best positive ones.
    ''' </summary>
    Public Overrides ReadOnly Property MaxPoints() As Double
        Get
            If _answers.Count = 0 Then Return 0
            If _allOrNothingScoring AndAlso ResponseLimit > 1 Then Return Math.Max(0, ScoringInfo.Correct)
            Dim best As List(Of Double) = _answers.Select(Function(a) a.Points).Where(Function(p) p > 0).OrderByDescending(Function(p) p).ToList()
            If ResponseLimit <= 1 Then Return If(best.Count = 0, 0, best(0))
            Return best.Take(ResponseLimit).Sum()
        End Get
    End Property
    Public ReadOnly Property MCBase() As MultiChoiceQuestion Implements ITTMultiChoiceQuestion.MultichoiceBase
        Get
            Return Me
        End Get
    End Property
    ''' <summary>How many answers one response may pick (at least 1, at most MaxAnswers).</summary>
    Public Overridable Property ResponseLimit() As Integer
        Get
            Return _responseLimit
        End Get
        Set(ByVal value As Integer)
            _responseLimit = Math.Max(1, Math.Min(MaxAnswers, value))
            NotifyPropertyChanged("ResponseLimit")
        End Set
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Return BaseQuestionType
        End Get
    End Property
    ''' <summary>A true/false question: setting it gives the question the two answers True and False and a single response.</summary>
    Public Property TrueFalse() As Boolean
        Get
            Return _trueFalse
        End Get
        Set(ByVal value As Boolean)
            _trueFalse = value
            If value Then
                If _answers.Count <> 2 Then SetAnswers(New String() {"True", "False"})
                _responseLimit = 1
            End If
            NotifyPropertyChanged("TrueFalse")
        End Set
    End Property
    ''' <summary>Why the question cannot be polled as it stands; "" when it can.</summary>
    Public ReadOnly Property Valid() As String
        Get
            If _answers.Count < 2 Then Return "A multiple-choice question needs at least two answers."
            For i As Integer = 0 To _answers.Count - 1
                If String.IsNullOrEmpty(_answers(i).Text) AndAlso String.IsNullOrEmpty(_answers(i).RawHTML) Then Return "Answer " & GetBullet(i) & " has no text."
            Next
            If ResponseLimit > _answers.Count AndAlso Not _allowDuplicates Then Return "The response limit is higher than the number of answers."
            Return ""
        End Get
    End Property
    Private _allOrNothingScoring As Boolean
    Private _allowDuplicates As Boolean
    Private _answers As System.Collections.Generic.List(Of TTAnswer)
    Private Shared _bulletLowerAlpha As String()
    Private Shared _bulletLowerRoman As String()
    Private Shared _bulletNormal As String()
    Private Shared _bulletUpperAlpha As String()
    Private Shared _bulletUpperRoman As String()
    Private _bulletStyle As TTBulletStyle
    Private Shared _emptyAnswerText As String
    Private _groupName As String
    Private _highestResponse As Integer
    Private _lockThread As Integer
    Private _responseLimit As Integer
    Private _ResponseLock As Semaphore
    Private _trueFalse As Boolean

    Public Function AddAnswer(ByVal answerText As String) As TTAnswer
        Return AddAnswer(answerText, TTValueType.Incorrect)
    End Function
    Public Function AddAnswer(ByVal answerText As String, ByVal valueType As TTValueType) As TTAnswer
        Return AddAnswer(New TTAnswer(Me, answerText, valueType))
    End Function
    Public Function AddAnswer(ByVal sAnswer As String, ByVal valueType As TTValueType, ByVal dPoints As Double) As TTAnswer
        Dim a As TTAnswer = AddAnswer(sAnswer, valueType)
        a.SetPoints(dPoints)
        Return a
    End Function
    ''' <summary>Appends the answer (it becomes this question's); a question holds at most MaxAnswers.</summary>
    Public Function AddAnswer(ByVal sAnswer As TTAnswer) As TTAnswer
        If _answers.Count >= MaxAnswers Then Throw New InvalidOperationException("A question holds at most " & MaxAnswers & " answers.")
        sAnswer.SetQuestion(Me)
        _answers.Add(sAnswer)
        NotifyPropertyChanged("Answers")
        Return sAnswer
    End Function

    ''' <summary>
    ''' Checks the response (VerifyResponse): an unusable one is dealt with as invalid, a usable
    ''' one is stored in its checked form and scored. Responses are taken one at a time.
    ''' </summary>
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        ' bInBlock: a response is being added. A second call on the same thread (a handler of the
        ' session's response event adding a response) already holds the lock and must not wait for it.
        Static bInBlock As Boolean = False
        Dim bOwner As Boolean = Not (bInBlock AndAlso _lockThread = Thread.CurrentThread.ManagedThreadId)
        If bOwner Then
            _ResponseLock.WaitOne()
            _lockThread = Thread.CurrentThread.ManagedThreadId
            bInBlock = True
        End If
        Try
            Dim sChecked As String = VerifyResponse(response)
            If sChecked = "" Then Return DealWithInvalid(deviceID, response, timeStamp)
            Return AddCheckedResponse(deviceID, sChecked, timeStamp)
        Finally
            If bOwner Then
                bInBlock = False
                _lockThread = 0
                _ResponseLock.Release()
            End If
        End Try
    End Function

    ''' <summary>Stores an already checked response and notes the highest answer it picks.</summary>
    Friend Function AddCheckedResponse(ByVal deviceID As String, ByVal sChecked As String, ByVal timeStamp As Date) As TTResponse
        Dim oResponse As TTResponse = MyBase.AddResponse(deviceID, sChecked, timeStamp)
        If oResponse IsNot Nothing Then NoteHighest(sChecked)
        Return oResponse
    End Function

    Private Sub NoteHighest(ByVal sResponse As String)
        For Each c As Char In sResponse
            _highestResponse = Math.Max(_highestResponse, KeyNumber(c))
        Next
    End Sub

    ''' <summary>
    ''' One key press of a multiple response: added to the keys the device has sent so far (a
    ''' single-response question takes it as the whole response).
    ''' </summary>
    Public Function AddSingleResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        Dim existing As TTResponse = Responses(deviceID)
        If ResponseLimit > 1 AndAlso existing IsNot Nothing AndAlso Not existing.Invalid Then
            response = existing.Response & response
        End If
        Return AddResponse(deviceID, response, timeStamp)
    End Function

    ''' <summary>Links the responders to participants; a demographic question also gets its column (GroupName, else its text).</summary>
    Public Overrides Sub AddToParticipantList()
        MyBase.AddToParticipantList()
        If Parent Is Nothing OrElse Not IncludeinParticipantList Then Return
        Dim sHeader As String = If(String.IsNullOrEmpty(_groupName), Text, _groupName)
        If Not String.IsNullOrEmpty(sHeader) AndAlso Not Parent.ParticipantList.HeaderExists(sHeader) Then Parent.ParticipantList.AddHeader(sHeader)
    End Sub

    ''' <summary>The answer for a response key number (1..10; 0 stands for 10); Nothing when there is none.</summary>
    Public Function AnswerLookup(ByVal response As Integer) As TTAnswer
        If response = 0 Then response = 10
        If response < 1 OrElse response > _answers.Count Then Return Nothing
        Return _answers(response - 1)
    End Function

    ''' <summary>Appends a table of the answers, one row a bullet and its HTML, correct ones marked when asked.</summary>
    Public Sub BuildHTMLAnswerTable(ByVal newHtml As System.Text.StringBuilder, ByVal displayAnswers As TTAnswer(), ByVal showCorrectAnswer As Boolean)
        newHtml.Append("<table class=""answers"">")
        For i As Integer = 0 To displayAnswers.Length - 1
            Dim a As TTAnswer = displayAnswers(i)
            Dim bCorrect As Boolean = showCorrectAnswer AndAlso a.IsCorrect
            newHtml.Append(If(bCorrect, "<tr class=""correct"">", "<tr>"))
            newHtml.Append("<td class=""bullet"">").Append(GetBullet(i)).Append(".</td>")
            newHtml.Append("<td class=""answer"">").Append(AnswerHTML(a)).Append("</td></tr>")
        Next
        newHtml.Append("</table>")
    End Sub

    Friend Shared Function AnswerHTML(ByVal a As TTAnswer) As String
        If String.IsNullOrEmpty(a.Text) AndAlso String.IsNullOrEmpty(a.RawHTML) Then Return System.Net.WebUtility.HtmlEncode(_emptyAnswerText)
        Return a.HTMLWithFullImagePaths
    End Function

    Public Sub ClearAnswers()
        _answers.Clear()
        NotifyPropertyChanged("Answers")
    End Sub

    ''' <summary>The question's HTML followed by the answers, in the order given.</summary>
    Public Overridable Function GenerateQuestionHTML(ByVal showCorrectAnswer As Boolean, ByVal displayAnswers As TTAnswer()) As String
        Dim sb As New StringBuilder()
        BuildHTMLQuestion(sb)
        BuildHTMLAnswerTable(sb, displayAnswers, showCorrectAnswer)
        Return sb.ToString()
    End Function

    ''' <summary>The question for the web response page: its HTML and one choice a line, in the order given.</summary>
    Public Overridable Function GenerateResponseWareQuestionHTML(ByVal displayAnswers As TTAnswer(), ByVal showCorrectAnswer As Boolean) As String
        Dim sb As New StringBuilder()
        BuildHTMLQuestion(sb)
        sb.Append("<div class=""choices"">")
        For i As Integer = 0 To displayAnswers.Length - 1
            Dim bCorrect As Boolean = showCorrectAnswer AndAlso displayAnswers(i).IsCorrect
            sb.Append("<div class=""").Append(If(bCorrect, "choice correct", "choice")).Append(""" data-key=""").Append(KeyOf(i)).Append(""">")
            sb.Append(GetBullet(i)).Append(". ").Append(AnswerHTML(displayAnswers(i))).Append("</div>")
        Next
        sb.Append("</div>")
        Return sb.ToString()
    End Function

    ''' <summary>The bullet of the (0-based) position in the question's bullet style.</summary>
    Public Function GetBullet(ByVal bulletIndex As Integer) As String
        If bulletIndex < 0 Then Return ""
        Dim bullets As String() = Nothing
        Select Case _bulletStyle
            Case TTBulletStyle.NUMERIC_ZERO : Return bulletIndex.ToString()
            Case TTBulletStyle.ALPHA_UPPER : bullets = _bulletUpperAlpha
            Case TTBulletStyle.ALPHA_LOWER : bullets = _bulletLowerAlpha
            Case TTBulletStyle.ROMAN_UPPER : bullets = _bulletUpperRoman
            Case TTBulletStyle.ROMAN_LOWER : bullets = _bulletLowerRoman
            Case Else : bullets = _bulletNormal
        End Select
        If bulletIndex >= bullets.Length Then Return (bulletIndex + 1).ToString()
        Return bullets(bulletIndex)
    End Function
    ''' <summary>The answer's bullet; "" for an answer not on this question.</summary>
    Public Function GetBullet(ByVal lookupAnswer As TTAnswer) As String Implements ITTMultiChoiceQuestion.GetBullet
        Return GetBullet(_answers.IndexOf(lookupAnswer))
    End Function

    Public Overrides Function GetQuestionHTML(ByVal showCorrectAnswer As Boolean) As String
        Return GenerateQuestionHTML(showCorrectAnswer, _answers.ToArray())
    End Function
    Public Overrides Function GetResponseWareQuestionHTML(ByVal showCorrectAnswer As Boolean) As String
        Dim html As String = GenerateResponseWareQuestionHTML(_answers.ToArray(), showCorrectAnswer)
        If Parent Is Nothing Then Return html
        Return Parent.ProcessHTMLForResponseWare(html)
    End Function

    Public Overrides Function GetResults() As TTResults
        Return GetResults(Nothing)
    End Function
    ''' <summary>
    ''' One result an answer (key = its response key, bullet, text, value): how many of the given
    ''' participants' valid responses (all when oList is Nothing) picked it.
    ''' </summary>
    Public Overrides Function GetResults(ByVal oList As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Dim results As New TTResults()
        results.Title = Text
        Dim all As List(Of TTResponse) = GetRestrictedResponseSet(oList)
        Dim valid As List(Of TTResponse) = all.Where(Function(r) Not r.Invalid).ToList()
        For i As Integer = 0 To _answers.Count - 1
            Dim a As TTAnswer = _answers(i)
            Dim r As New TTResult(a.Text, valid.Where(Function(x) x.MultiChoiceAnswers.Contains(a)).Count())
            r.Key = KeyOf(i)
            r.Bullet = GetBullet(i)
            r.ValueType = a.ValueType
            results.AddResult(r.Key, r)
        Next
        results.CorrectValues = String.Join(",", Enumerable.Range(0, _answers.Count).Where(Function(i) _answers(i).IsCorrect).Select(Function(i) KeyOf(i)))
        results.Responses = all.Count
        results.Responders = all.Where(Function(r) r.Responder IsNot Nothing).Select(Function(r) r.Responder).Distinct().Count()
        results.Participants = GetParticipantListCount(oList)
        results.TotalCorrect = valid.Where(Function(r) r.State = TTValueType.Correct).Count()
        Return results
    End Function

    ''' <summary>With answerNumber 0: whether any answer is correct; else whether answer answerNumber (1-based) is.</summary>
    Public Function HasCorrectAnswer(Optional ByVal answerNumber As Integer = 0) As Boolean
        If answerNumber = 0 Then Return _answers.Any(Function(a) a.IsCorrect)
        Dim a1 As TTAnswer = AnswerLookup(answerNumber)
        Return a1 IsNot Nothing AndAlso a1.IsCorrect
    End Function

    ''' <summary>
    ''' Scores a response by the answers it picks (and sets its State): a single response gets the
    ''' picked answer's points; a multiple response the sum of its answers' points, or with
    ''' all-or-nothing scoring ScoringInfo.Correct when it picks exactly the correct answers and
    ''' ScoringInfo.Incorrect otherwise.
    ''' </summary>
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        Dim picked As List(Of TTAnswer) = response.MultiChoiceAnswers
        If picked.Count = 0 Then
            response.State = TTValueType.NoValue
            Return 0
        End If
        If ResponseLimit <= 1 Then Return ScoreSingle(response)
        Dim correct As List(Of TTAnswer) = _answers.Where(Function(a) a.IsCorrect).ToList()
        Dim bExact As Boolean = correct.Count = picked.Count AndAlso correct.All(Function(a) picked.Contains(a))
        If correct.Count = 0 AndAlso Not HasAdvancedPoints Then
            response.State = TTValueType.NoValue
        Else
            response.State = If(bExact, TTValueType.Correct, TTValueType.Incorrect)
        End If
        If _allOrNothingScoring Then
            If response.State = TTValueType.NoValue Then Return 0
            Return If(bExact, ScoringInfo.Correct, ScoringInfo.Incorrect)
        End If
        Dim sum As Double = 0
        For Each c As Char In response.Response
            Dim a As TTAnswer = AnswerLookup(KeyNumber(c))
            If a IsNot Nothing Then sum += a.Points
        Next
        Return sum
    End Function

    ''' <summary>The points of the first answer the response picks (and its value as the response's State).</summary>
    Public Function ScoreSingle(ByVal response As TTResponse) As Double
        Dim picked As List(Of TTAnswer) = response.MultiChoiceAnswers
        If picked.Count = 0 Then
            response.State = TTValueType.NoValue
            Return 0
        End If
        response.State = picked(0).ValueType
        Return picked(0).Points
    End Function

    ''' <summary>Reads the question; the answers it held before are dropped.</summary>
    Public Overrides Sub Load(ByVal srData As System.Xml.XmlReader)
        _answers.Clear()
        MyBase.Load(srData)
        NoteHighestResponses()
    End Sub

    ''' <summary>Reads an &lt;Answers&gt; element (reader on it): every &lt;Answer&gt; in it is appended.</summary>
    Public Sub LoadAnswers(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each e As XElement In x.Elements(XMLTags.kAnswer)
            Dim a As New TTAnswer(Me, CStr(e.Element(XMLTags.kAnswerText)), TTValueType.Incorrect)
            If e.Attribute(XMLTags.kGUID) IsNot Nothing Then a.ID = New System.Guid(CStr(e.Attribute(XMLTags.kGUID)))
            If e.Attribute(XMLTags.kValueType) IsNot Nothing Then a.ValueType = CType([Enum].Parse(GetType(TTValueType), CStr(e.Attribute(XMLTags.kValueType)), True), TTValueType)
            If e.Element(XMLTags.kAnswerHTML) IsNot Nothing Then a.HTML = e.Element(XMLTags.kAnswerHTML).Value
            If e.Element(XMLTags.kManualValue) IsNot Nothing Then a.SetPoints(XmlConvert.ToDouble(e.Element(XMLTags.kManualValue).Value))
            If e.Element(XMLTags.kFiles) IsNot Nothing Then
                For Each f As String In LoadFiles(XMLMethods.ElementReader(e.Element(XMLTags.kFiles)))
                    a.AddFile(f)
                Next
            End If
            If e.Element(XMLTags.kMetadata) IsNot Nothing Then
                For Each v As XElement In e.Element(XMLTags.kMetadata).Elements(XMLTags.kValue)
                    a.TTProperty(CStr(v.Attribute(XMLTags.kKey))) = v.Value
                Next
            End If
            AddAnswer(a)
        Next
    End Sub

    ''' <summary>Takes the &lt;Answers&gt; and &lt;MultiChoice&gt; (settings) sections; others go to the base.</summary>
    Public Overrides Function LoadChild(ByVal srData As System.Xml.XmlReader) As Boolean
        srData.MoveToContent()
        If srData.LocalName = XMLTags.kAnswers Then
            LoadAnswers(srData)
            Return True
        End If
        If srData.LocalName = XMLTags.kMultiChoice Then
            Dim x As XElement = XMLMethods.ReadElement(srData)
            For Each e As XElement In x.Elements()
                Select Case e.Name.LocalName
                    Case XMLTags.kResponseLimit : _responseLimit = Math.Max(1, XmlConvert.ToInt32(e.Value))
                    Case XMLTags.kAllowDuplicates : _allowDuplicates = XmlConvert.ToBoolean(e.Value)
                    Case XMLTags.kAllOrNothingScoring : _allOrNothingScoring = XmlConvert.ToBoolean(e.Value)
                    Case XMLTags.kBulletStyle : _bulletStyle = CType([Enum].Parse(GetType(TTBulletStyle), e.Value, True), TTBulletStyle)
                    Case XMLTags.kGroupName : _groupName = e.Value
                    Case XMLTags.kTrueFalse : _trueFalse = XmlConvert.ToBoolean(e.Value)
                End Select
            Next
            Return True
        End If
        Return MyBase.LoadChild(srData)
    End Function

    ''' <summary>Reads a &lt;Files&gt; element: paths given as a Path attribute or as the &lt;File&gt; text.</summary>
    Public Overrides Function LoadFiles(ByVal srdata As System.Xml.XmlReader) As System.Collections.Generic.List(Of String)
        Dim x As XElement = XMLMethods.ReadElement(srdata)
        Return x.Elements(XMLTags.kFile).Select(Function(e) If(CStr(e.Attribute(XMLTags.kPath)), e.Value)).Where(Function(p) Not String.IsNullOrEmpty(p)).ToList()
    End Function

    ''' <summary>Moves the answer at oldIndex to newIndex (0-based).</summary>
    Public Sub MoveAnswer(ByVal oldIndex As Integer, ByVal newIndex As Integer) Implements ITTMultiChoiceQuestion.MoveAnswer
        Dim a As TTAnswer = _answers(oldIndex)
        _answers.RemoveAt(oldIndex)
        _answers.Insert(newIndex, a)
        NotifyPropertyChanged("Answers")
    End Sub

    Public Sub RemoveAnswer(ByVal answerIndex As Integer)
        _answers.RemoveAt(answerIndex)
        NotifyPropertyChanged("Answers")
    End Sub
    Public Sub RemoveAnswer(ByVal lookupAnswer As TTAnswer)
        If _answers.Remove(lookupAnswer) Then NotifyPropertyChanged("Answers")
    End Sub

    ''' <summary>After the base's sections: the &lt;MultiChoice&gt; settings and the &lt;Answers&gt;.</summary>
    Public Overrides Sub SaveChildren(ByRef xWriter As XmlWriter, ByVal bQuestionList As Boolean)
        MyBase.SaveChildren(xWriter, bQuestionList)
        xWriter.WriteStartElement(XMLTags.kMultiChoice)
        xWriter.WriteElementString(XMLTags.kResponseLimit, XmlConvert.ToString(_responseLimit))
        xWriter.WriteElementString(XMLTags.kAllowDuplicates, XmlConvert.ToString(_allowDuplicates))
        xWriter.WriteElementString(XMLTags.kAllOrNothingScoring, XmlConvert.ToString(_allOrNothingScoring))
        xWriter.WriteElementString(XMLTags.kBulletStyle, _bulletStyle.ToString())
        If _groupName IsNot Nothing Then xWriter.WriteElementString(XMLTags.kGroupName, _groupName)
        xWriter.WriteElementString(XMLTags.kTrueFalse, XmlConvert.ToString(_trueFalse))
        xWriter.WriteEndElement()
        SaveAnswers(xWriter)
    End Sub

    ''' <summary>
    ''' &lt;Answers&gt; with one &lt;Answer GUID ValueType&gt; an answer: AnswerText, AnswerHTML,
    ''' ManualValue (hand-set points), Files and Metadata (its properties).
    ''' </summary>
    Public Sub SaveAnswers(ByRef xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kAnswers)
        For Each a As TTAnswer In _answers
            xWriter.WriteStartElement(XMLTags.kAnswer)
            xWriter.WriteAttributeString(XMLTags.kGUID, a.ID.ToString())
            xWriter.WriteAttributeString(XMLTags.kValueType, a.ValueType.ToString())
            xWriter.WriteElementString(XMLTags.kAnswerText, If(a.Text, ""))
            If a.RawHTML IsNot Nothing Then xWriter.WriteElementString(XMLTags.kAnswerHTML, a.RawHTML)
            If a.IsOverriden Then xWriter.WriteElementString(XMLTags.kManualValue, XmlConvert.ToString(a.Points))
            If a.Files.Any() Then SaveFiles(xWriter, a.Files.ToList())
            If a.Properties.Count > 0 Then
                xWriter.WriteStartElement(XMLTags.kMetadata)
                For Each p As KeyValuePair(Of String, String) In a.Properties
                    xWriter.WriteStartElement(XMLTags.kValue)
                    xWriter.WriteAttributeString(XMLTags.kKey, p.Key)
                    xWriter.WriteString(p.Value)
                    xWriter.WriteEndElement()
                Next
                xWriter.WriteEndElement()
            End If
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Scores every response and renotes the highest answer picked.</summary>
    Public Overrides Sub Score()
        MyBase.Score()
        NoteHighestResponses()
    End Sub
    Private Sub NoteHighestResponses()
        _highestResponse = 0
        For Each r As TTResponse In Responses
            If Not r.Invalid AndAlso r.Response IsNot Nothing Then NoteHighest(r.Response)
        Next
    End Sub

    ''' <summary>Replaces the answers with new ones of these texts.</summary>
    Public Sub SetAnswers(ByVal saAnswers As String())
        _answers.Clear()
        For Each s As String In saAnswers
            _answers.Add(New TTAnswer(Me, s, TTValueType.Incorrect))
        Next
        NotifyPropertyChanged("Answers")
    End Sub

    ''' <summary>
    ''' The response in stored form: one digit a picked answer (1..9, 0 for 10; letters A..J and, on
    ''' a true/false question, T and F are taken too; spaces and commas are skipped), repeated keys
    ''' dropped unless AllowDuplicates, at most ResponseLimit keys. "" when the response holds
    ''' another character or a key beyond the answers.
    ''' </summary>
    Public Function VerifyResponse(ByVal response As String) As String
        If String.IsNullOrEmpty(response) Then Return ""
        Dim sb As New StringBuilder()
        For Each c As Char In response.ToUpperInvariant()
            If c = " "c OrElse c = ","c OrElse c = ";"c Then Continue For
            Dim n As Integer
            If _trueFalse AndAlso (c = "T"c OrElse c = "F"c) Then
                n = If(c = "T"c, 1, 2)
            Else
                n = KeyNumber(c)
            End If
            If n < 1 OrElse n > _answers.Count Then Return ""
            Dim key As String = KeyOf(n - 1)
            If Not _allowDuplicates AndAlso sb.ToString().Contains(key) Then Continue For
            If sb.Length < ResponseLimit Then sb.Append(key)
        Next
        Return sb.ToString()
    End Function

    ''' <summary>The answer number (1..10) a key stands for: 1..9, 0 = 10, A..J; 0 for any other character.</summary>
    Friend Shared Function KeyNumber(ByVal c As Char) As Integer
        If c = "0"c Then Return 10
        If c >= "1"c AndAlso c <= "9"c Then Return AscW(c) - AscW("0"c)
        Dim u As Char = Char.ToUpperInvariant(c)
        If u >= "A"c AndAlso u <= "J"c Then Return AscW(u) - AscW("A"c) + 1
        Return 0
    End Function
    ''' <summary>The response key of the (0-based) answer position: "1".."9", "0" for the tenth.</summary>
    Friend Shared Function KeyOf(ByVal index As Integer) As String
        Return If(index = 9, "0", (index + 1).ToString())
    End Function
End Class
