' Scores a free-text question by keywords. AddKeyword, SetKeywords and LoadKeywords all go through
' the same trimming and duplicate check, and CountMatches tests each keyword as a whole word or
' phrase. InternalScore uses that count to mark one response. GetResults groups the stored
' responses by text through the shared TextResults and marks each distinct text with the same
' test. The case-sensitivity flag is read by the duplicate check, the matching and the grouping
' alike, so changing it changes how existing keywords and responses are judged. LoadChild and
' SaveChildren read and write one ShortAnswer element that holds the two flags and a Keywords
' list.
Imports System.Xml
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' A question answered with free text. A response is correct when it holds at least one keyword
''' as a whole word (or phrase); case counts only when IsCaseSensitive.
''' </summary>
Public Class ShortAnswerQuestion
    Inherits TTQuestion
    ''' <summary>
    ''' Read by FindKeyword, CountMatches and TextResults. Setting it does not re-check keywords
    ''' that were already added.
    ''' </summary>
    Private _caseSensitive As Boolean
    ''' <summary>
    ''' Only stored here and carried through LoadChild and SaveChildren. Nothing in this class reads
    ''' it when scoring.
    ''' </summary>
    Private _wordCloud As Boolean
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.ShortAnswer
        End Get
    End Property
    Public Property IsCaseSensitive() As Boolean
        Get
            Return _caseSensitive
        End Get
        Set(ByVal value As Boolean)
            _caseSensitive = value
        End Set
    End Property
    ''' <summary>Graded only when there are keywords to match.</summary>
    Public Overrides ReadOnly Property IsGraded() As Boolean
        Get
            ' With no keywords the question is ungraded, so MaxPoints is 0 and InternalScore marks
            ' each response NoValue.
            Return _keywords.Count > 0
        End Get
    End Property
    ''' <summary>Results are shown as a word cloud.</summary>
    Public Property IsWordCloud() As Boolean
        Get
            Return _wordCloud
        End Get
        Set(ByVal value As Boolean)
            _wordCloud = value
        End Set
    End Property
    Public ReadOnly Property KeywordCount() As Integer
        Get
            Return _keywords.Count
        End Get
    End Property
    Public ReadOnly Property Keywords() As IEnumerable(Of String)
        Get
            ' Returns the live list, so a caller holding it sees later adds, removals and clears.
            Return _keywords
        End Get
    End Property
    Public ReadOnly Property Keywords(ByVal index As Integer) As String
        Get
            Return _keywords(index)
        End Get
    End Property
    Public Overrides ReadOnly Property MaxPoints() As Double
        Get
            ' Takes the larger of the two scores so that a negative Incorrect cannot lower the
            ' maximum. For example, Correct 2 and Incorrect -1 give 2.
            Return If(IsGraded, Math.Max(ScoringInfo.Correct, ScoringInfo.Incorrect), 0.0)
        End Get
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.ShortAnswer
        End Get
    End Property
    Private _keywords As New List(Of String)
    ''' <summary>Adds a keyword; blank ones and ones already there are left out.</summary>
    Public Sub AddKeyword(ByVal keyword As String)
        If String.IsNullOrWhiteSpace(keyword) Then Return
        ' Keywords are stored trimmed, so " Paris " and "Paris" count as one keyword.
        keyword = keyword.Trim()
        ' Duplicates are judged with the current case setting: when case-insensitive, "paris"
        ' after "Paris" is dropped; when case-sensitive, both are kept.
        If FindKeyword(keyword) < 0 Then _keywords.Add(keyword)
    End Sub
    Private Function FindKeyword(ByVal keyword As String) As Integer
        Dim cmp As StringComparison = If(_caseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        Return _keywords.FindIndex(Function(k) String.Equals(k, keyword, cmp))
    End Function
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As DateTime) As TTResponse
        ' A Nothing response is stored as "" and every response is trimmed, so TextResults later
        ' groups "Paris " with "Paris".
        Return MyBase.AddResponse(deviceID, If(response, "").Trim(), timeStamp)
    End Function
    Public Sub ClearKeywords()
        _keywords.Clear()
    End Sub
    ''' <summary>How many keywords occur in the text.</summary>
    Friend Function CountMatches(ByVal text As String) As Integer
        If String.IsNullOrEmpty(text) Then Return 0
        Dim opts As RegexOptions = If(_caseSensitive, RegexOptions.None, RegexOptions.IgnoreCase Or RegexOptions.CultureInvariant)
        Return _keywords.Where(Function(k) Regex.IsMatch(text, "(?<!\w)" & Regex.Escape(k) & "(?!\w)", opts)).Count()
    End Function
    ''' <summary>The number of responses in these results that match a keyword.</summary>
    Public Function GetMatchCount(ByVal results As TTResults) As Integer
        Dim n As Double = 0
        ' Counts responses, not distinct texts. With keyword "Paris", rows "Paris" (3) and "Rome"
        ' (2) give 3.
        For Each r As TTResult In results.Results
            If CountMatches(r.Name) > 0 Then n += r.Count
        Next
        Return CInt(n)
    End Function
    Public Overrides Function GetResults() As TTResults
        Return GetResults(Nothing)
    End Function
    Public Overrides Function GetResults(ByVal participants As ICollection(Of TTParticipant)) As TTResults
        ' Each distinct text is marked with the same whole-word test that InternalScore uses.
        Dim results As TTResults = TextResults(Me, participants, _caseSensitive, Function(s) CountMatches(s) > 0)
        ' Reports the keywords in the order they were added, for example "Paris, Lyon".
        results.CorrectValues = String.Join(", ", _keywords)
        Return results
    End Function
    ''' <summary>
    ''' Results of a free-text question: one result per distinct response text with its count.
    ''' isCorrect decides each text's value type (Nothing: not graded).
    ''' </summary>
    Friend Shared Function TextResults(ByVal q As TTQuestion, ByVal participants As ICollection(Of TTParticipant), ByVal caseSensitive As Boolean, ByVal isCorrect As Func(Of String, Boolean)) As TTResults
        Dim responses As List(Of TTResponse) = q.GetRestrictedResponseSet(participants)
        ' The comparer follows the case setting. When case-insensitive, "Paris" and "PARIS" share
        ' one result, and its Name and Key are the spelling seen first.
        Dim byText As New Dictionary(Of String, TTResult)(If(caseSensitive, StringComparer.Ordinal, StringComparer.OrdinalIgnoreCase))
        Dim results As New TTResults()
        results.IsCaseSensitive = caseSensitive
        Dim correct As Integer = 0
        For Each resp As TTResponse In responses
            Dim text As String = If(resp.Response, "")
            Dim r As TTResult = Nothing
            If Not byText.TryGetValue(text, r) Then
                r = New TTResult()
                r.Name = text
                r.Key = text
                ' The value is decided once, when a text is first seen, and every later response
                ' with that text reuses it.
                r.ValueType = If(isCorrect Is Nothing, TTValueType.NoValue, If(isCorrect(text), TTValueType.Correct, TTValueType.Incorrect))
                byText.Add(text, r)
                results.AddResult(text, r)
            End If
            r.Count += 1
            ' Counts responses rather than distinct texts, so three identical correct answers add
            ' 3.
            If r.ValueType = TTValueType.Correct Then correct += 1
        Next
        results.Responses = responses.Count
        ' Both totals are set to the number of responses in the restricted set.
        results.Responders = responses.Count
        results.Participants = q.GetParticipantListCount(participants)
        results.TotalCorrect = correct
        Return results
    End Function
    ''' <summary>Correct (ScoringInfo.Correct) when a keyword matches, else ScoringInfo.Incorrect.</summary>
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        ' GoodMatches is set even when the question is ungraded. For example, keyword "Paris" with
        ' response "paris, France" in case-insensitive mode gives 1.
        response.GoodMatches = CountMatches(response.Response)
        If Not IsGraded Then
            response.State = TTValueType.NoValue
            Return 0.0
        End If
        response.State = If(response.GoodMatches > 0, TTValueType.Correct, TTValueType.Incorrect)
        Return If(response.GoodMatches > 0, ScoringInfo.Correct, ScoringInfo.Incorrect)
    End Function
    Public Overrides Function LoadChild(ByVal reader As XmlReader) As Boolean
        ' Elements other than ShortAnswer are left to the base class.
        If reader.LocalName <> XMLTags.kShortAnswer Then Return MyBase.LoadChild(reader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        ' A missing attribute reads as "false". The flag must be loaded before the keywords so
        ' that LoadKeywords judges duplicates with the loaded setting.
        _caseSensitive = XmlConvert.ToBoolean(If(CStr(x.Attribute(XMLTags.kCaseSensitive)), "false"))
        _wordCloud = XmlConvert.ToBoolean(If(CStr(x.Attribute(XMLTags.kWordCloud)), "false"))
        Dim kw As XElement = x.Element(XMLTags.kKeywords)
        ' Cleared before reading so that loading replaces the list. A missing Keywords element
        ' leaves the question with no keywords, and so ungraded.
        _keywords.Clear()
        If kw IsNot Nothing Then
            Dim r As XmlReader = XMLMethods.ElementReader(kw)
            LoadKeywords(r)
        End If
        Return True
    End Function
    ''' <summary>Reads a Keywords element (reader on its start tag) into the keyword list.</summary>
    Public Sub LoadKeywords(ByVal reader As XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        ' Each keyword goes through AddKeyword, so blank and duplicate entries in the XML are
        ' dropped. The list is not cleared first, so these keywords are appended.
        For Each k As XElement In x.Elements(XMLTags.kKeyword)
            AddKeyword(k.Value)
        Next
    End Sub
    Public Sub RemoveKeyword(ByVal index As Integer)
        ' The index must lie between 0 and KeywordCount - 1, or List.RemoveAt throws
        ' ArgumentOutOfRangeException.
        _keywords.RemoveAt(index)
    End Sub
    Public Overrides Sub SaveChildren(ByRef xWriter As XmlWriter, ByVal bQuestionList As Boolean)
        ' Base content is written first, then the ShortAnswer element in the layout that LoadChild
        ' reads.
        MyBase.SaveChildren(xWriter, bQuestionList)
        xWriter.WriteStartElement(XMLTags.kShortAnswer)
        xWriter.WriteAttributeString(XMLTags.kCaseSensitive, XmlConvert.ToString(_caseSensitive))
        xWriter.WriteAttributeString(XMLTags.kWordCloud, XmlConvert.ToString(_wordCloud))
        xWriter.WriteStartElement(XMLTags.kKeywords)
        For Each k As String In _keywords
            xWriter.WriteElementString(XMLTags.kKeyword, k)
        Next
        ' The first end tag closes Keywords and the second closes ShortAnswer.
        xWriter.WriteEndElement()
        xWriter.WriteEndElement()
    End Sub
    Public Sub SetKeywords(ByVal keywords As String())
        _keywords.Clear()
        ' Passing Nothing leaves the question with no keywords.
        If keywords Is Nothing Then Return
        For Each k As String In keywords
            AddKeyword(k)
        Next
    End Sub
End Class
