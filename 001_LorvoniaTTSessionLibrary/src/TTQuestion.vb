' Models one session question: its plain and HTML texts with rationale, display and timing
' settings, attached files, metadata, standards, and the responses devices send, keyed by device
' ID or by an anonymous key. A response enters through AddResponse, AddAnonymousResponse or
' DealWithInvalid, lands in the sorted response list (and, for named devices, in the per-device
' history), and is then priced by Score, which asks the attached wager or the overridable
' InternalScore. The result builders read that list back through GetRestrictedResponseSet, which
' orders by time and cuts to the parent session's seat count before values are tallied, responders
' ranked or team points averaged. Save writes one Question element and Load reads it back, keeping
' attributes and children it does not recognise so they are written out again; the wager is
' attached only after every child has been read. Members that touch the session check for a
' missing parent and fall back to local behaviour.
Imports System.Xml
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' The base of every question type. Keeps the question's texts, settings, attached files,
''' standards and responses (keyed by device ID), scores them and saves/loads the common part of
''' the question's XML. Subclasses add their answers through SaveChildren/LoadChild and score
''' through InternalScore.
''' </summary>
Public Class TTQuestion
    Implements ITTQuestion
    Implements System.ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' A fresh identifier for each new instance; Load and ExactCopyQuestion overwrite it with the
    ''' saved one, and Key falls back to its text when no explicit key is set.
    ''' </summary>
    Private _guid As System.Guid = System.Guid.NewGuid()
    ''' <summary>
    ''' Optional explicit key; while it is empty, Key answers with the GUID's text and Save omits
    ''' the Key attribute, so a round trip keeps it unset.
    ''' </summary>
    Private _key As String
    ''' <summary>
    ''' The owning session; Nothing before the question is attached and after Remove. Many members
    ''' test it and fall back to local behaviour: their own responders, a bare html/body wrapper, no
    ''' seat limit and no events to the session.
    ''' </summary>
    Private _parent As TTSession
    ''' <summary>
    ''' Written to XML only when it differs from Guid.Empty, and LoadProperties sets it only when
    ''' the element is present.
    ''' </summary>
    Private _repollGUID As System.Guid
    Private _sourceID As String
    ''' <summary>
    ''' Switched on by ApplyTemplate when the session template has a positive countdown; otherwise
    ''' it changes only through CountdownTimer or LoadProperties.
    ''' </summary>
    Private _countdownTimer As Boolean
    Private _includeInParticipantList As Boolean
    ''' <summary>
    ''' Never Nothing: the Standards setter swaps a Nothing value for an empty list, and
    ''' LoadStandards clears and refills this same list instance.
    ''' </summary>
    Private _standards As New List(Of TTStandard)
    ''' <summary>
    ''' When set, Score takes points from the wager instead of InternalScore; it is assigned through
    ''' SetWager so the wager is linked back to this question and existing responses are rescored.
    ''' </summary>
    Private _wager As TTWager

    ''' <summary>
    ''' Creates every collection up front so the other members can use them without null checks; the
    ''' scoring info is built around this question. The text fields stay Nothing, so Save writes no
    ''' text element until one is set.
    ''' </summary>
    Public Sub New()
        _files = New List(Of String)
        _filesRationale = New List(Of String)
        _properties = New SortedList(Of String, String)
        _responses = New SortedList(Of String, TTResponse)
        _responseHistory = New SortedList(Of String, ResponseHistory)
        _scoringInfo = New TTScoringInfo(Me)
        _responseGrid = TTResponseGrid.NONE
        categoryList = New List(Of String)
        UnknownAttributes = New Dictionary(Of String, String)
        UnknownChildren = New Dictionary(Of String, XmlNode)
        IsValid = True
    End Sub

#Region "Texts and HTML"
    ''' <summary>
    ''' Setting Text raises the change events but leaves _html untouched, so a question that already
    ''' stores HTML keeps showing that HTML.
    ''' </summary>
    Public Property Text() As String Implements ITTQuestion.Text
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
            NotifyPropertyChanged("Text")
        End Set
    End Property
    Public Property TextRationale() As String
        Get
            Return _textRationale
        End Get
        Set(ByVal value As String)
            _textRationale = value
            NotifyPropertyChanged("TextRationale")
        End Set
    End Property
    ''' <summary>The question's HTML; a question that only has plain text gives it as one paragraph.</summary>
    Public Property HTML() As String Implements ITTQuestion.HTML
        Get
            ' Falls back to the encoded plain text only while no HTML is stored; for example, with
            ' _html Nothing and _text "a<b" the getter gives "<p>a&lt;b</p>".
            Return HtmlOrText(_html, _text)
        End Get
        Set(ByVal value As String)
            _html = value
            NotifyPropertyChanged("HTML")
        End Set
    End Property
    Public Property HTMLRationale() As String Implements ITTQuestion.HTMLRationale
        Get
            Return HtmlOrText(_htmlRationale, _textRationale)
        End Get
        Set(ByVal value As String)
            _htmlRationale = value
            NotifyPropertyChanged("HTMLRationale")
        End Set
    End Property
    ''' <summary>
    ''' Goes through the HTML getter, so a text-only question also gets its paragraph wrapper before
    ''' image paths are expanded.
    ''' </summary>
    Public ReadOnly Property HTMLWithFullImagePaths() As String Implements ITTQuestion.HTMLWithFullImagePaths
        Get
            Return MakeImagePathsFull(HTML)
        End Get
    End Property
    Public ReadOnly Property HTMLRationaleWithFullImagePaths() As String Implements ITTQuestion.HTMLRationaleWithFullImagePaths
        Get
            Return MakeImagePathsFull(HTMLRationale)
        End Get
    End Property
    ''' <summary>The placeholder text that ApplyTemplate puts into a question without text.</summary>
    Public ReadOnly Property EmptyQuestionText() As String
        Get
            Return _emptyQuestionText
        End Get
    End Property

    ''' <summary>
    ''' Returns html unchanged, even when it is Nothing or empty, whenever there is no plain text
    ''' either. Only empty HTML combined with non-empty text builds a paragraph, and that text is
    ''' HTML-encoded so markup characters in it are shown literally.
    ''' </summary>
    Private Shared Function HtmlOrText(ByVal html As String, ByVal plain As String) As String
        If String.IsNullOrEmpty(html) AndAlso Not String.IsNullOrEmpty(plain) Then
            Return "<p>" & System.Net.WebUtility.HtmlEncode(plain) & "</p>"
        End If
        Return html
    End Function

    ''' <summary>
    ''' Puts the parent session's WorkingDirectory before every relative image source. Sources
    ''' that are rooted or carry a scheme (http:, data:, file:, C:) are left as they are.
    ''' </summary>
    Private Function MakeImagePathsFull(ByVal html As String) As String
        ' Nothing is rewritten without HTML, without a session, or when the session has no working
        ' directory; the input comes back as it is.
        If String.IsNullOrEmpty(html) OrElse _parent Is Nothing Then Return html
        Dim dir As String = _parent.WorkingDirectory
        If String.IsNullOrEmpty(dir) Then Return html
        ' Group 1 is the img tag up to "src=", group 2 the opening quote and group 3 the value;
        ' the backreference \2 makes the closing quote match the opening one. The lazy [^>]*?
        ' keeps the match inside one tag, and IgnoreCase accepts IMG and SRC written in any case.
        Return Regex.Replace(html, "(<img\b[^>]*?\bsrc\s*=\s*)([""'])(.*?)\2",
            Function(m As Match)
                Dim src As String = m.Groups(3).Value
                If src = "" OrElse src.Contains(":") OrElse src.StartsWith("/") OrElse src.StartsWith("\") Then Return m.Value
                ' The directory is prepended as it is, with no separator added: a WorkingDirectory
                ' of "C:\work\" and the source "img/a.png" give "C:\work\img/a.png", inside the
                ' same quote character.
                Return m.Groups(1).Value & m.Groups(2).Value & dir & src & m.Groups(2).Value
            End Function, RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Fills an empty question with the placeholder text and takes the countdown of the parent
    ''' session's question-list template.
    ''' </summary>
    Public Sub ApplyTemplate()
        ' A missing template, or a template countdown of zero or less, leaves the current
        ' countdown settings alone; a positive one sets both the time and the timer flag.
        Dim template As TTQuestionListTemplate = If(_parent Is Nothing, Nothing, _parent.Template)
        If template IsNot Nothing AndAlso template.CountdownTimer > 0 Then
            _countdownTime = template.CountdownTimer
            _countdownTimer = True
        End If
        ' Text is filled before HTML so that, when both were empty, the HTML built next is the
        ' encoded placeholder paragraph; existing text or HTML is never replaced.
        If String.IsNullOrEmpty(_text) Then _text = _emptyQuestionText
        If String.IsNullOrEmpty(_html) Then _html = "<p>" & System.Net.WebUtility.HtmlEncode(_text) & "</p>"
        ' Only Text is announced, although _html and the countdown may also have changed in this
        ' call.
        NotifyPropertyChanged("Text")
    End Sub

    Public Sub BuildHTMLQuestion(ByVal htmlText As StringBuilder)
        ' Uses the expanded-path HTML, so image sources resolve against the session working
        ' directory when this fragment is shown locally.
        htmlText.Append("<div class=""question"">").Append(HTMLWithFullImagePaths).Append("</div>")
    End Sub
    ''' <summary>
    ''' The base ignores showCorrectAnswer and gives just the question div; overrides can use the
    ''' flag to mark answers.
    ''' </summary>
    Public Overridable Function GetQuestionHTML(ByVal showCorrectAnswer As Boolean) As String Implements ITTQuestion.GetQuestionHTML
        Dim sb As New StringBuilder()
        BuildHTMLQuestion(sb)
        Return sb.ToString()
    End Function
    ''' <summary>A whole HTML page: the session's page start and end around the question.</summary>
    Public Function GetPresentationHTML(ByVal showCorrectAnswer As Boolean) As String Implements ITTQuestion.GetPresentationHTML
        Dim sb As New StringBuilder()
        ' Without a session a minimal html/body wrapper stands in for the session's page start and
        ' end, so the result is still a complete page.
        If _parent IsNot Nothing Then _parent.BuildHTMLStart(sb) Else sb.Append("<html><body>")
        sb.Append(GetQuestionHTML(showCorrectAnswer))
        If _parent IsNot Nothing Then _parent.BuildHTMLEnd(sb) Else sb.Append("</body></html>")
        Return sb.ToString()
    End Function
    ''' <summary>The question for remote devices: relative image paths, processed by the session.</summary>
    Public Overridable Function GetResponseWareQuestionHTML(ByVal showCorrectAnswer As Boolean) As String Implements ITTQuestion.GetResponseWareQuestionHTML
        ' Uses HTML rather than HTMLWithFullImagePaths, so image sources stay relative before the
        ' session processes them for remote devices.
        If _parent Is Nothing Then Return HTML
        Return _parent.ProcessHTMLForResponseWare(HTML)
    End Function
#End Region

#Region "Identity, parent and settings"
    Public ReadOnly Property Base() As TTQuestion Implements ITTQuestion.Base
        Get
            Return Me
        End Get
    End Property
    ''' <summary>
    ''' Unknown for the base class; Save writes this name as the QuestionType attribute, which Load
    ''' reads past without using.
    ''' </summary>
    Public Overridable ReadOnly Property TPQuestionType() As TTQuestionType Implements ITTQuestion.TPQuestionType
        Get
            Return TTQuestionType.Unknown
        End Get
    End Property
    ''' <summary>
    ''' Defaults to TPQuestionType; being overridable on its own lets a subclass report a different
    ''' base type from its saved type.
    ''' </summary>
    Public Overridable ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Return TPQuestionType
        End Get
    End Property
    Public Property GUID() As System.Guid
        Get
            Return _guid
        End Get
        Set(ByVal value As System.Guid)
            _guid = value
        End Set
    End Property
    ''' <summary>The key the question lists find it by; the GUID's text unless set.</summary>
    Public Property Key() As String Implements ITTQuestion.Key
        Get
            If String.IsNullOrEmpty(_key) Then Return _guid.ToString()
            Return _key
        End Get
        Set(ByVal value As String)
            _key = value
        End Set
    End Property
    Public Property RepollGUID() As System.Guid
        Get
            Return _repollGUID
        End Get
        Set(ByVal value As System.Guid)
            _repollGUID = value
        End Set
    End Property
    Public Property NarrativeGUID() As System.Guid Implements ITTQuestion.NarrativeGUID
        Get
            Return _narrativeGUID
        End Get
        Set(ByVal value As System.Guid)
            _narrativeGUID = value
            NotifyPropertyChanged("NarrativeGUID")
        End Set
    End Property
    Public Property SourceID() As String
        Get
            Return _sourceID
        End Get
        Set(ByVal value As String)
            _sourceID = value
        End Set
    End Property
    Public Property Parent() As TTSession
        Get
            Return _parent
        End Get
        Set(ByVal value As TTSession)
            _parent = value
        End Set
    End Property
    ''' <summary>
    ''' Exposes the same session object through the interface typed as a question list.
    ''' </summary>
    Public ReadOnly Property QuestionListParent() As ITTQuestionList Implements ITTQuestion.Parent
        Get
            Return _parent
        End Get
    End Property
    Public ReadOnly Property IsVersion() As Boolean Implements ITTQuestion.IsVersion
        Get
            Dim list As ITTQuestionList = QuestionListParent
            ' True only when the parent list reports the Version list type; without a parent it is
            ' False.
            Return list IsNot Nothing AndAlso list.QuestionListType = ITTQuestionList.TTQuestionListType.Version
        End Get
    End Property
    ''' <summary>Position in the parent session, -1 without one.</summary>
    Public ReadOnly Property Index() As Integer
        Get
            ' Asks the session on each call, so the value follows any reordering of the session's
            ' questions.
            If _parent Is Nothing Then Return -1
            Return _parent.IndexOf(Me)
        End Get
    End Property
    ''' <summary>The parent session's versions that hold this question.</summary>
    Public ReadOnly Property VersionList() As List(Of TTVersion)
        Get
            If _parent Is Nothing Then Return New List(Of TTVersion)
            ' A new list built on each call by scanning every version of the session; changing the
            ' returned list changes nothing in the session.
            Return _parent.Versions.Where(Function(v) v.ContainsQuestion(Me)).ToList()
        End Get
    End Property
    Public Property Group() As TTQuestionGroup
        Get
            Return _group
        End Get
        Set(ByVal value As TTQuestionGroup)
            _group = value
        End Set
    End Property
    Public Property Asked() As Boolean
        Get
            Return _asked
        End Get
        Set(ByVal value As Boolean)
            _asked = value
        End Set
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Return _isReadOnly
        End Get
        Set(ByVal value As Boolean)
            _isReadOnly = value
            NotifyPropertyChanged("IsReadOnly")
        End Set
    End Property
    Public Property CountdownTime() As Integer
        Get
            Return _countdownTime
        End Get
        Set(ByVal value As Integer)
            ' Negative values are stored as 0. LoadProperties and ApplyTemplate assign the field
            ' directly, so they do not pass through this clamp.
            _countdownTime = Math.Max(0, value)
        End Set
    End Property
    Public Property CountdownTimer() As Boolean
        Get
            Return _countdownTimer
        End Get
        Set(ByVal value As Boolean)
            _countdownTimer = value
        End Set
    End Property
    Public Property StartTime() As DateTime
        Get
            Return _startTime
        End Get
        Set(ByVal value As DateTime)
            _startTime = value
        End Set
    End Property
    Public Property EndTime() As DateTime
        Get
            Return _endTime
        End Get
        Set(ByVal value As DateTime)
            _endTime = value
        End Set
    End Property
    ''' <summary>
    ''' Overridable, and AddResponse and AddAnonymousResponse read it through the property, so a
    ''' subclass's answer decides whether repeated responses are refused.
    ''' </summary>
    Public Overridable Property FirstResponseOnly() As Boolean
        Get
            Return _firstResponseOnly
        End Get
        Set(ByVal value As Boolean)
            _firstResponseOnly = value
        End Set
    End Property
    Public Property ShowResults() As Boolean
        Get
            Return _showResults
        End Get
        Set(ByVal value As Boolean)
            _showResults = value
        End Set
    End Property
    Public Property ResponseGrid() As TTQuestion.TTResponseGrid
        Get
            Return _responseGrid
        End Get
        Set(ByVal value As TTQuestion.TTResponseGrid)
            _responseGrid = value
        End Set
    End Property
    Public Property UseCorrectAnswerIndicator() As Boolean
        Get
            Return _useCorrectAnswerIndicator
        End Get
        Set(ByVal value As Boolean)
            _useCorrectAnswerIndicator = value
        End Set
    End Property
    Public Property Picture() As Boolean
        Get
            Return _picture
        End Get
        Set(ByVal value As Boolean)
            _picture = value
        End Set
    End Property
    ''' <summary>
    ''' The same _picture field as Picture; both names read and write one flag.
    ''' </summary>
    Public Property IsPictureQuestion() As Boolean Implements ITTQuestion.IsPictureQuestion
        Get
            Return _picture
        End Get
        Set(ByVal value As Boolean)
            _picture = value
        End Set
    End Property
    ''' <summary>A picture question whose slide image is attached as a file.</summary>
    Public ReadOnly Property HasScreenshot() As Boolean
        Get
            ' Counts only the question's own files, not the rationale files.
            Return _picture AndAlso _files.Count > 0
        End Get
    End Property
    ''' <summary>
    ''' Stored in _demographicAssignment and saved under the demographic tag.
    ''' </summary>
    Public Property GroupAssignment() As Boolean
        Get
            Return _demographicAssignment
        End Get
        Set(ByVal value As Boolean)
            _demographicAssignment = value
        End Set
    End Property
    Public Property Team() As Boolean
        Get
            Return _team
        End Get
        Set(ByVal value As Boolean)
            _team = value
        End Set
    End Property
    Public Property IncludeinParticipantList() As Boolean
        Get
            Return _includeInParticipantList
        End Get
        Set(ByVal value As Boolean)
            _includeInParticipantList = value
        End Set
    End Property
    ''' <summary>
    ''' Reading a missing key gives Nothing; assigning Nothing deletes the key, so stored values are
    ''' never Nothing. Keys stay sorted, which is the order SaveMetadata writes them in.
    ''' </summary>
    Public Property TTProperty(ByVal propertyKey As String) As String
        Get
            Dim value As String = Nothing
            _properties.TryGetValue(propertyKey, value)
            Return value
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then _properties.Remove(propertyKey) Else _properties(propertyKey) = value
        End Set
    End Property
    Public Property Standards() As List(Of TTStandard)
        Get
            Return _standards
        End Get
        Set(ByVal value As List(Of TTStandard))
            ' A Nothing list is replaced by an empty one; any other list is kept by reference, so
            ' later changes to it show here.
            _standards = If(value, New List(Of TTStandard))
        End Set
    End Property
    Public ReadOnly Property HasStandard(ByVal oStandard As TTStandard) As Boolean
        Get
            ' Relies on List.Contains, so the match follows TTStandard's equality.
            Return _standards.Contains(oStandard)
        End Get
    End Property
    Public ReadOnly Property ScoringInfo() As TTScoringInfo Implements ITTQuestion.ScoringInfo
        Get
            Return _scoringInfo
        End Get
    End Property

    ''' <summary>Raises PropertyChanged and TTPropertyChanged for the named property; changed Answers of a question of the session also tell the session.</summary>
    Public Sub NotifyPropertyChanged(ByVal info As String)
        ' Both events fire for every name. Only the "Answers" name also goes to the session, and
        ' only while the session still holds this question, so a question whose Parent is set but
        ' that is not in the session's list stays silent there.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(info))
        RaiseEvent TTPropertyChanged(info)
        If info = "Answers" AndAlso _parent IsNot Nothing AndAlso _parent.ContainsQuestion(Me) Then _parent.RaiseQuestionChanged(Me)
    End Sub
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Event TTPropertyChanged(ByVal name As String)

    ''' <summary>Takes the question out of use: drops its responses and tells the session.</summary>
    Public Sub Remove() Implements ITTQuestion.Remove
        ' Responses and history are emptied first, so the question carries none when
        ' RaiseQuestionRemoved runs; the parent link is dropped only after that call, while it is
        ' still needed.
        ClearResponses()
        _group = Nothing
        If _parent IsNot Nothing Then _parent.RaiseQuestionRemoved(Me)
        _parent = Nothing
    End Sub

    ''' <summary>Makes this question an exact copy of oSource (GUID and responses included).</summary>
    Public Sub ExactCopyQuestion(ByVal oSource As TTQuestion)
        ' Serialises the source with bQuestionList False, so its responses and response history
        ' are part of the copy; the writer is flushed and closed before the text is read back.
        Dim sb As New StringBuilder()
        Dim w As XmlWriter = XmlWriter.Create(sb)
        oSource.Save(w, False)
        w.Flush()
        w.Close()
        ' The current parent is kept when there is one; the source's session is borrowed only when
        ' this question has none, and LoadResponses then resolves responders through it.
        If _parent Is Nothing Then _parent = oSource.Parent
        ' Lists and dictionaries are emptied because Load adds to or merges into them rather than
        ' replacing them; the text fields and wager are reset because Load sets them only when
        ' their elements are present.
        ClearResponses()
        _files.Clear()
        _filesRationale.Clear()
        _properties.Clear()
        _standards.Clear()
        UnknownAttributes.Clear()
        UnknownChildren.Clear()
        _text = Nothing : _html = Nothing : _textRationale = Nothing : _htmlRationale = Nothing
        _wager = Nothing
        ' MoveToContent puts the reader on the Question element, which Load expects to be
        ' positioned on.
        Using r As XmlReader = XmlReader.Create(New StringReader(sb.ToString()))
            r.MoveToContent()
            Load(r)
        End Using
    End Sub
#End Region

#Region "Files"
    ''' <summary>
    ''' Hands out the live list typed as IEnumerable; AddFile and DeleteFile are the members that
    ''' keep its entries non-empty and unique.
    ''' </summary>
    Public ReadOnly Property Files() As IEnumerable(Of String)
        Get
            Return _files
        End Get
    End Property
    Public ReadOnly Property FilesRational() As IEnumerable(Of String)
        Get
            Return _filesRationale
        End Get
    End Property
    Public Sub AddFile(ByVal sFile As String)
        ' Empty names and duplicates are ignored without notice; the comparison is ordinal and
        ' case-sensitive, so "A.png" and "a.png" are both kept.
        If Not String.IsNullOrEmpty(sFile) AndAlso Not _files.Contains(sFile) Then _files.Add(sFile)
    End Sub
    Public Sub AddRationaleFile(ByVal sFile As String)
        If Not String.IsNullOrEmpty(sFile) AndAlso Not _filesRationale.Contains(sFile) Then _filesRationale.Add(sFile)
    End Sub
    Public Sub DeleteFile(ByVal sFile As String)
        ' A name that is not in the list is ignored.
        _files.Remove(sFile)
    End Sub
    Public Sub DeleteRationaleFile(ByVal sFile As String)
        _filesRationale.Remove(sFile)
    End Sub
    Public Sub ClearFiles()
        _files.Clear()
        _filesRationale.Clear()
    End Sub
#End Region

#Region "Responses"
    ''' <summary>
    ''' Counts every stored entry, including invalid responses and anonymous ones.
    ''' </summary>
    Public ReadOnly Property ResponseCount() As Integer Implements ITTQuestion.ResponseCount
        Get
            Return _responses.Count
        End Get
    End Property
    Public ReadOnly Property Responses() As IEnumerable(Of TTResponse) Implements ITTQuestion.Responses
        Get
            Return _responses.Values
        End Get
    End Property
    Public ReadOnly Property Responses(ByVal responseIndex As Integer) As TTResponse Implements ITTQuestion.Responses
        Get
            ' Indexes the values in the sorted list's key order, not arrival order; an index
            ' outside 0 to Count-1 throws.
            Return _responses.Values(responseIndex)
        End Get
    End Property
    Public ReadOnly Property Responses(ByVal deviceID As String) As TTResponse Implements ITTQuestion.Responses
        Get
            Dim r As TTResponse = Nothing
            ' A Nothing device ID gives Nothing instead of reaching TryGetValue, which would throw
            ' on a null key.
            If deviceID IsNot Nothing Then _responses.TryGetValue(deviceID, r)
            Return r
        End Get
    End Property
    Public ReadOnly Property ResponseHistory(ByVal sDeviceID As String) As ResponseHistory
        Get
            Dim h As ResponseHistory = Nothing
            If sDeviceID IsNot Nothing Then _responseHistory.TryGetValue(sDeviceID, h)
            Return h
        End Get
    End Property
    Public ReadOnly Property ResponseHistoryEntries(ByVal sDeviceID As String) As IEnumerable(Of ResponseEntry) Implements ITTQuestion.ResponseHistoryEntries
        Get
            Dim h As ResponseHistory = ResponseHistory(sDeviceID)
            ' An unknown device gives a new empty list, never Nothing.
            If h Is Nothing Then Return New List(Of ResponseEntry)
            Return h.ResponseHistory
        End Get
    End Property

    ''' <summary>A new response object of the kind this question keeps; subclasses give their own.</summary>
    Public Overridable Function GetNewResponseObject() As TTResponse
        Return New TTResponse()
    End Function

    ''' <summary>
    ''' Every new or loaded response starts in the NoValue state with no responder; callers attach
    ''' the responder, and LoadResponses replaces the state with the saved ValueType.
    ''' </summary>
    Private Function NewResponse(ByVal response As String, ByVal timeStamp As DateTime) As TTResponse
        Dim r As TTResponse = GetNewResponseObject()
        r.Question = Me
        r.Response = response
        r.Time = timeStamp
        r.State = TTValueType.NoValue
        Return r
    End Function

    ''' <summary>
    ''' Stores the device's response (a repeated device replaces its earlier response unless
    ''' FirstResponseOnly), records it in the device's history and scores it. A read-only question,
    ''' and a session that takes no new devices, refuse it (Nothing); an anonymous question stores
    ''' it without the device.
    ''' </summary>
    Public Overridable Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As DateTime) As TTResponse Implements ITTQuestion.AddResponse
        ' An empty device ID is refused before anything else, and so is every response while the
        ' question is read-only, anonymous questions included.
        If _isReadOnly OrElse String.IsNullOrEmpty(deviceID) Then Return Nothing
        ' Anonymous questions take a separate path that writes no history and attaches no
        ' responder.
        If _anonymous Then Return AddAnonymousResponse(deviceID, response, timeStamp)
        ' With FirstResponseOnly a second response from a device is refused. Otherwise the
        ' assignment below replaces the earlier one while the history keeps both: device "A"
        ' sending "1" then "2" leaves Responses("A") at "2" and two history entries.
        If FirstResponseOnly AndAlso _responses.ContainsKey(deviceID) Then Return Nothing
        Dim responder As TTResponder = AddResponder(deviceID)
        ' Nothing here means no responder could be had for the device, and the response is refused
        ' before anything is stored.
        If responder Is Nothing Then Return Nothing
        Dim r As TTResponse = NewResponse(response, timeStamp)
        r.Responder = responder
        ' Stored under the device ID, so each device holds at most one current response.
        _responses(deviceID) = r
        AddResponseEntry(deviceID, response, timeStamp)
        ' The question is marked asked and the response scored before the session hears of it, so
        ' listeners of RaiseResponseReceived see the points already set.
        _asked = True
        Score(r)
        If _parent IsNot Nothing Then _parent.RaiseResponseReceived(r)
        NotifyPropertyChanged("Responses")
        Return r
    End Function

    ''' <summary>Stores a response under the responder's anonymous ID (or a new anonymous key), not the device.</summary>
    Public Function AddAnonymousResponse(ByVal sDeviceID As String, ByVal sResponse As String, ByVal dTime As DateTime) As TTResponse
        If _isReadOnly Then Return Nothing
        ' AddResponder still runs, so the device is registered with the session, but only its
        ' AnonymousID, or a generated key, is used; the responder is not attached to the response
        ' and no history is written.
        Dim key As String = AnonymousKey(AddResponder(sDeviceID))
        If FirstResponseOnly AndAlso _responses.ContainsKey(key) Then Return Nothing
        Dim r As TTResponse = NewResponse(sResponse, dTime)
        _responses(key) = r
        _asked = True
        Score(r)
        If _parent IsNot Nothing Then _parent.RaiseResponseReceived(r)
        NotifyPropertyChanged("Responses")
        Return r
    End Function

    ''' <summary>
    ''' A responder with an AnonymousID always maps to that key, so FirstResponseOnly and
    ''' replacement work per responder. Otherwise the count starts at Count+1 and walks up past used
    ''' keys: with "Anonymous1" and "Anonymous3" stored (Count 2) it tries Anonymous3, then returns
    ''' "Anonymous4".
    ''' </summary>
    Private Function AnonymousKey(ByVal responder As TTResponder) As String
        If responder IsNot Nothing AndAlso Not String.IsNullOrEmpty(responder.AnonymousID) Then Return responder.AnonymousID
        Dim n As Integer = _responses.Count + 1
        While _responses.ContainsKey("Anonymous" & n)
            n += 1
        End While
        Return "Anonymous" & n
    End Function

    ''' <summary>
    ''' An invalid response: refused (Nothing) when the session does not allow invalid responses,
    ''' else stored marked Invalid and worth no points.
    ''' </summary>
    Public Function DealWithInvalid(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As DateTime) As TTResponse
        ' Unlike AddResponse it does not consult FirstResponseOnly or Anonymous, writes no
        ' history, leaves the asked flag alone and raises no events; an earlier response from the
        ' same device is replaced.
        If _isReadOnly OrElse String.IsNullOrEmpty(deviceID) Then Return Nothing
        If _parent IsNot Nothing AndAlso Not _parent.AllowInvalidResponses Then Return Nothing
        Dim r As TTResponse = NewResponse(response, timeStamp)
        r.Invalid = True
        r.State = TTValueType.NoValue
        r.Responder = AddResponder(deviceID)
        _responses(deviceID) = r
        ' Score returns early for invalid responses, so the zero points are set here directly and
        ' stay through later rescoring.
        r.SetScore(0)
        Return r
    End Function

    ''' <summary>
    ''' The responder for the device: the parent session's (added there if new; Nothing when the
    ''' session takes no new devices), or without a session one of the question's own.
    ''' </summary>
    Public Function AddResponder(ByVal sDeviceID As String) As TTResponder
        ' A responder the session already knows is reused; If evaluates the session's AddResponder
        ' only when that lookup gives Nothing.
        If String.IsNullOrEmpty(sDeviceID) Then Return Nothing
        If _parent IsNot Nothing Then
            Dim known As TTResponder = _parent.Responder(sDeviceID)
            Return If(known, _parent.AddResponder(sDeviceID))
        End If
        ' Without a session the responder of an earlier response from the same device is reused,
        ' so repeated responses share one object; otherwise a new responder is built, held only by
        ' the response that takes it.
        Dim earlier As TTResponse = Responses(sDeviceID)
        If earlier IsNot Nothing AndAlso earlier.Responder IsNot Nothing Then Return earlier.Responder
        Dim responder As New TTResponder()
        responder.DeviceID = sDeviceID
        Return responder
    End Function

    Public Sub AddResponseEntry(ByVal sDeviceID As String, ByVal sResponse As String, ByVal dTime As DateTime)
        If String.IsNullOrEmpty(sDeviceID) Then Return
        Dim h As ResponseHistory = Nothing
        ' Creates the device's history on first use; entries are appended in call order, which is
        ' also how LoadResponseHistory restores them.
        If Not _responseHistory.TryGetValue(sDeviceID, h) Then
            h = New ResponseHistory(sDeviceID)
            _responseHistory.Add(sDeviceID, h)
        End If
        h.AddResponseEntry(sResponse, dTime)
    End Sub

    ''' <summary>Removes the device's response (its history stays); False when it had none.</summary>
    Public Function RemoveResponse(ByVal deviceID As String) As Boolean
        ' Nothing and unknown devices both give False without raising a change event.
        If deviceID Is Nothing OrElse Not _responses.Remove(deviceID) Then Return False
        NotifyPropertyChanged("Responses")
        Return True
    End Function

    Public Sub ClearResponses()
        _responses.Clear()
        _responseHistory.Clear()
        ' The question counts as unscored again until Score or Load runs; the asked flag is kept.
        _scored = False
        NotifyPropertyChanged("Responses")
    End Sub

    Public Property Anonymous() As Boolean
        Get
            Return _anonymous
        End Get
        Set(ByVal value As Boolean)
            ' Turning the flag on re-keys existing responses at once; turning it off only clears
            ' the flag, so responses already re-keyed stay under their anonymous keys.
            If value Then MakeAnonymous() Else _anonymous = False
        End Set
    End Property

    ''' <summary>Detaches every response from its device: re-keys them anonymously and drops the histories.</summary>
    Public Sub MakeAnonymous()
        _anonymous = True
        ' The values are copied before the list is cleared because every key changes. Each key is
        ' computed before its responder is cleared, so responders with an AnonymousID keep that
        ' key; three responses without one become Anonymous1, Anonymous2 and Anonymous3 as the
        ' list refills.
        Dim old As List(Of TTResponse) = _responses.Values.ToList()
        _responses.Clear()
        For Each r As TTResponse In old
            _responses.Add(AnonymousKey(r.Responder), r)
            r.Responder = Nothing
        Next
        _responseHistory.Clear()
        NotifyPropertyChanged("Anonymous")
    End Sub

    Public Property Wager() As TTWager
        Get
            Return _wager
        End Get
        Set(ByVal value As TTWager)
            SetWager(value)
        End Set
    End Property
    ''' <summary>Attaches the wager (it then scores the responses) and rescores.</summary>
    Public Sub SetWager(ByVal oWager As TTWager)
        ' The wager is stored before SetQuestion so it is already in place if the wager looks back
        ' at the question. Passing Nothing with stored responses rescores them through
        ' InternalScore; without responses nothing is rescored.
        _wager = oWager
        If oWager IsNot Nothing Then oWager.SetQuestion(Me)
        If _responses.Count > 0 Then Score()
    End Sub

    ''' <summary>Links every responder of this question to a participant in the session's list.</summary>
    Public Overridable Sub AddToParticipantList()
        If _parent Is Nothing Then Return
        For Each r As TTResponse In _responses.Values
            ' Only responders not yet linked to a participant are added; anonymous responses carry
            ' no responder and are skipped.
            If r.Responder IsNot Nothing AndAlso r.Responder.Participant Is Nothing Then
                _parent.ParticipantList.AddParticipant(r.Responder, False)
            End If
        Next
    End Sub
#End Region

#Region "Scoring"
    Public Overridable ReadOnly Property MaxPoints() As Double
        Get
            ' A negative correct value counts as zero, so IsGraded is False whenever the correct
            ' value is 0 or less; a correct value of -1 gives MaxPoints 0.
            Return Math.Max(0, _scoringInfo.Correct)
        End Get
    End Property
    Public Overridable ReadOnly Property IsGraded() As Boolean
        Get
            Return MaxPoints > 0
        End Get
    End Property

    ''' <summary>Scores every response.</summary>
    Public Overridable Sub Score() Implements ITTQuestion.Score
        For Each r As TTResponse In _responses.Values
            Score(r)
        Next
        ' Marked scored even when there are no responses to score.
        _scored = True
    End Sub

    ''' <summary>Sets the response's points: from the wager when one is attached, else InternalScore.</summary>
    Public Sub Score(ByVal oResponse As TTResponse) Implements ITTQuestion.Score
        ' A Nothing response is ignored, and invalid responses keep the zero that DealWithInvalid
        ' gave them.
        If oResponse Is Nothing OrElse oResponse.Invalid Then Return
        ' An attached wager takes over completely: InternalScore is not consulted while one is
        ' set.
        Dim points As Double = If(_wager IsNot Nothing, _wager.Score(oResponse), InternalScore(oResponse))
        oResponse.SetScore(points)
    End Sub

    ''' <summary>
    ''' The response's points by its value type: ScoringInfo.Correct for a correct response,
    ''' ScoringInfo.Incorrect for an incorrect one, none without value. Subclasses decide
    ''' correctness from their answers.
    ''' </summary>
    Public Overridable Function InternalScore(ByVal response As TTResponse) As Double
        ' The base reads the state already stored on the response: with Correct 10 and Incorrect
        ' -5 a Correct response earns 10, an Incorrect one -5 and a NoValue one 0.
        Select Case response.State
            Case TTValueType.Correct : Return _scoringInfo.Correct
            Case TTValueType.Incorrect : Return _scoringInfo.Incorrect
            Case Else : Return 0
        End Select
    End Function

    Public Function TotalCorrect() As Integer Implements ITTQuestion.TotalCorrect
        ' Counts every stored response, with no seat-count cut, leaving out invalid ones.
        Return _responses.Values.Where(Function(r) Not r.Invalid AndAlso r.State = TTValueType.Correct).Count()
    End Function

    ''' <summary>Correct responses as a percentage (0..100) of all responses; 0 without responses.</summary>
    Public Function PercentCorrect() As Double Implements ITTQuestion.PercentCorrect
        If _responses.Count = 0 Then Return 0
        ' Multiplying by 100.0 first forces floating-point division, and the denominator includes
        ' invalid responses: 3 correct out of 4 stored gives 75, and 1 of 3 gives 33.33 rather
        ' than 0.
        Return TotalCorrect() * 100.0 / _responses.Count
    End Function
#End Region

#Region "Results"
    ''' <summary>
    ''' How many responses lie beyond the session's seat count (0 without a session or when the
    ''' session ignores result restrictions).
    ''' </summary>
    Public ReadOnly Property ExceedsSeatCount(ByVal ignoreMarketType As Boolean) As Integer
        Get
            If _parent Is Nothing Then Return 0
            ' ignoreMarketType chooses which of the session's two flags is consulted; with neither
            ' set, 30 responses against 25 seats give 5, and 20 responses give 0.
            Dim ignore As Boolean = If(ignoreMarketType, _parent.IgnoreResultsRestrictionsWithoutMarketType, _parent.IgnoreResultRestrictions)
            If ignore Then Return 0
            Return Math.Max(0, _responses.Count - _parent.SeatCount)
        End Get
    End Property

    ''' <summary>
    ''' The responses of the given participants (all when oList is Nothing), earliest first, cut to
    ''' the session's seat count when it is exceeded.
    ''' </summary>
    Public Function GetRestrictedResponseSet(ByVal oList As ICollection(Of TTParticipant)) As List(Of TTResponse)
        ' Sorted by time before the cut, so the latest responses beyond the seat count are
        ' dropped: with 30 responses and 25 seats the 25 earliest stay.
        Dim list As List(Of TTResponse) = _responses.Values.OrderBy(Function(r) r.Time).ToList()
        Dim over As Integer = ExceedsSeatCount(False)
        ' The cut applies to all responses before the participant filter below, so a filtered set
        ' can hold fewer than the seat count.
        If over > 0 Then list = list.Take(list.Count - over).ToList()
        If oList IsNot Nothing Then
            ' Whenever a list is given, responses without a responder or participant, anonymous
            ' ones included, are dropped.
            list = list.Where(Function(r) r.Responder IsNot Nothing AndAlso r.Responder.Participant IsNot Nothing AndAlso oList.Contains(r.Responder.Participant)).ToList()
        End If
        Return list
    End Function

    ''' <summary>Participants the results count: the given set, else the session's participants.</summary>
    Public Function GetParticipantListCount(ByVal olist As ICollection(Of TTParticipant)) As Integer
        ' A given set counts as is, even when empty; without one the session's participant count
        ' is used, and without a session the number of stored responses.
        If olist IsNot Nothing Then Return olist.Count
        If _parent IsNot Nothing Then Return _parent.ParticipantCount
        Return _responses.Count
    End Function

    Public Overridable Function GetResults() As TTResults Implements ITTQuestion.GetResults
        Return GetResults(Nothing)
    End Function

    ''' <summary>Counts the (restricted) responses per response value.</summary>
    Public Overridable Function GetResults(ByVal oList As ICollection(Of TTParticipant)) As TTResults Implements ITTQuestion.GetResults
        Dim results As New TTResults()
        results.Title = Text
        Dim given As List(Of TTResponse) = GetRestrictedResponseSet(oList)
        Dim counts As New Dictionary(Of String, TTResult)
        Dim order As New List(Of String)
        ' Values are compared as exact strings, with Nothing counted as empty. Each value's
        ' ValueType comes from the first response seen with it, and results are added in that
        ' first-seen time order.
        For Each r As TTResponse In given.Where(Function(x) Not x.Invalid)
            Dim value As String = If(r.Response, "")
            Dim res As TTResult = Nothing
            If Not counts.TryGetValue(value, res) Then
                res = New TTResult(value, 0)
                res.ValueType = r.State
                counts.Add(value, res)
                order.Add(value)
            End If
            res.Count += 1
        Next
        For Each value As String In order
            results.AddResult(value, counts(value))
        Next
        ' Responses counts the whole restricted set including invalid entries, since only the
        ' tally loop above leaves them out; Responders counts distinct responder objects, so
        ' anonymous responses add none.
        results.Responses = given.Count
        results.Responders = given.Where(Function(r) r.Responder IsNot Nothing).Select(Function(r) r.Responder).Distinct().Count()
        results.Participants = GetParticipantListCount(oList)
        results.TotalCorrect = given.Where(Function(r) Not r.Invalid AndAlso r.State = TTValueType.Correct).Count()
        Return results
    End Function

    ''' <summary>The responders' points on this question (counted responses only), highest first, the top ones (all when top &lt;= 0).</summary>
    Public Function GetParticipantLeaderboard(ByVal top As Integer, ByVal iParticipantDisplay As Integer) As TTResults
        ' Ties in points go to the earlier response, and anonymous and invalid responses are left
        ' out; TTResults.FromRows receives the top value.
        Dim rows = GetRestrictedResponseSet(Nothing).Where(Function(r) r.Responder IsNot Nothing AndAlso Not r.Invalid) _
            .OrderByDescending(Function(r) r.Points).ThenBy(Function(r) r.Time) _
            .Select(Function(r) New KeyValuePair(Of String, Double)(r.Responder.DisplayName(iParticipantDisplay), r.Points))
        Return TTResults.FromRows(rows, top)
    End Function

    Private Function FastestResponses(ByVal correctOnly As Boolean) As List(Of TTResponse)
        ' Keeps the time order of GetRestrictedResponseSet, so the first element is the earliest
        ' counted response.
        Return GetRestrictedResponseSet(Nothing).Where(Function(r) Not r.Invalid AndAlso (Not correctOnly OrElse r.State = TTValueType.Correct)).ToList()
    End Function

    ''' <summary>The participants in response order, earliest first (correct responses only if asked).</summary>
    Public Function GetFastestResponders(ByVal correctRespondersOnly As Boolean) As List(Of TTParticipant)
        Return FastestResponses(correctRespondersOnly).Where(Function(r) r.Responder IsNot Nothing AndAlso r.Responder.Participant IsNot Nothing) _
            .Select(Function(r) r.Responder.Participant).ToList()
    End Function

    ''' <summary>The fastest responders by name with their seconds since the question started.</summary>
    Public Function GetFastestResponders2(ByVal top As Integer, ByVal bCorrectOnly As Boolean, ByVal iParticipantDisplay As Integer) As TTResults
        ' A question never started, with StartTime at MinValue, reports 0 seconds for everyone; a
        ' start of 10:00:00 and a response at 10:00:07.5 give 7.5.
        Dim rows = FastestResponses(bCorrectOnly).Where(Function(r) r.Responder IsNot Nothing) _
            .Select(Function(r) New KeyValuePair(Of String, Double)(r.Responder.DisplayName(iParticipantDisplay),
                If(_startTime = DateTime.MinValue, 0, (r.Time - _startTime).TotalSeconds)))
        Return TTResults.FromRows(rows, top)
    End Function

    ''' <summary>The counted responses (GetRestrictedResponseSet) of the session's participants, by participant.</summary>
    Private Function CountedByParticipant() As ILookup(Of TTParticipant, TTResponse)
        ' Groups the counted responses by participant; looking up a participant with no responses
        ' gives an empty sequence, whose sum is 0.
        Return GetRestrictedResponseSet(Nothing).Where(Function(r) r.Responder IsNot Nothing AndAlso r.Responder.Participant IsNot Nothing).ToLookup(Function(r) r.Responder.Participant)
    End Function

    ''' <summary>The session's teams by their members' mean points on this question (counted responses only), highest first.</summary>
    Public Function GetTeamLeaderboard(ByVal top As Integer, ByVal includePointsLessThanOne As Boolean, ByVal includeNonResponders As Boolean) As TTResults
        If _parent Is Nothing Then Return New TTResults()
        Dim counted As ILookup(Of TTParticipant, TTResponse) = CountedByParticipant()
        Dim rows As New List(Of KeyValuePair(Of String, Double))
        For Each team As TTTeam In _parent.BuildTeams().Values
            ' Without includeNonResponders only members with counted responses take part, so a
            ' team whose members never answered is skipped; with it, non-responders add 0 to the
            ' mean: members at 10, 6 and no response average 8 without the flag and 5.33 with it.
            Dim members As List(Of TTParticipant) = team.Participants.Where(Function(p) includeNonResponders OrElse counted.Contains(p)).ToList()
            ' Average would throw on an empty sequence, so a team with no members left is skipped
            ' before it.
            If members.Count = 0 Then Continue For
            Dim points As Double = members.Average(Function(p) counted(p).Sum(Function(r) r.Points))
            ' Teams averaging below one point are left out unless includePointsLessThanOne is set,
            ' so a team at 0.5 does not appear by default.
            If points < 1 AndAlso Not includePointsLessThanOne Then Continue For
            rows.Add(New KeyValuePair(Of String, Double)(team.TeamName, points))
        Next
        Return TTResults.FromRows(rows.OrderByDescending(Function(r) r.Value), top)
    End Function

    ''' <summary>Each team's best participant on this question ("team: name") with his points (counted responses only), highest first.</summary>
    Public Function GetTeamMVP(ByVal top As Integer, ByVal iParticipantDisplay As Integer, ByVal includePointsLessThanOne As Boolean) As TTResults
        If _parent Is Nothing Then Return New TTResults()
        Dim counted As ILookup(Of TTParticipant, TTResponse) = CountedByParticipant()
        Dim rows As New List(Of KeyValuePair(Of String, Double))
        For Each team As TTTeam In _parent.BuildTeams().Values
            ' The best member by summed points; ties keep the member met first in the team's order
            ' because OrderByDescending is stable.
            Dim mvp As TTParticipant = team.Participants.Where(Function(p) counted.Contains(p)).OrderByDescending(Function(p) counted(p).Sum(Function(x) x.Points)).FirstOrDefault()
            If mvp Is Nothing Then Continue For
            Dim r As TTResponse = counted(mvp).First()
            If r.Points < 1 AndAlso Not includePointsLessThanOne Then Continue For
            rows.Add(New KeyValuePair(Of String, Double)(team.TeamName & ": " & r.Responder.DisplayName(iParticipantDisplay), r.Points))
        Next
        Return TTResults.FromRows(rows.OrderByDescending(Function(x) x.Value), top)
    End Function
#End Region

#Region "Save and load"
    ''' <summary>
    ''' XmlConvert writes lowercase "true" and "false", the form XmlConvert.ToBoolean reads back in
    ''' Load.
    ''' </summary>
    Private Shared Function Bool(ByVal value As Boolean) As String
        Return XmlConvert.ToString(value)
    End Function

    ''' <summary>
    ''' Writes one &lt;Question QuestionType GUID&gt; element: texts, rationale, properties, files,
    ''' metadata with standards, responses and response history (not for a question list),
    ''' wager, then SaveChildren for the subclass's own sections.
    ''' </summary>
    Public Overridable Sub Save(ByRef xWriter As XmlWriter, ByVal bQuestionList As Boolean)
        xWriter.WriteStartElement(XMLTags.kQuestion)
        xWriter.WriteAttributeString(XMLTags.kQuestionType, TPQuestionType.ToString())
        xWriter.WriteAttributeString(XMLTags.kGUID, _guid.ToString())
        If Not String.IsNullOrEmpty(_key) Then xWriter.WriteAttributeString(XMLTags.kKey, _key)
        ' Attributes Load did not recognise are written back after the known ones, so they survive
        ' a load and save.
        For Each a As KeyValuePair(Of String, String) In UnknownAttributes
            xWriter.WriteAttributeString(a.Key, a.Value)
        Next
        ' Texts that are Nothing are left out entirely, while empty strings are written as empty
        ' elements; on load a missing element leaves the field as it was.
        If _text IsNot Nothing Then xWriter.WriteElementString(XMLTags.kQuestionText, _text)
        If _html IsNot Nothing Then xWriter.WriteElementString(XMLTags.kQuestionHTML, _html)
        ' The Rationales wrapper is written only when there is some rationale text, HTML or file.
        If _textRationale IsNot Nothing OrElse _htmlRationale IsNot Nothing OrElse _filesRationale.Count > 0 Then
            xWriter.WriteStartElement(XMLTags.kRationales)
            If _textRationale IsNot Nothing Then xWriter.WriteElementString(XMLTags.kRationaleText, _textRationale)
            If _htmlRationale IsNot Nothing Then xWriter.WriteElementString(XMLTags.kRationaleHTML, _htmlRationale)
            If _filesRationale.Count > 0 Then SaveFiles(xWriter, _filesRationale)
            xWriter.WriteEndElement()
        End If
        ' The settings are always written; responses and history are left out when saving into a
        ' question list, so such a list carries only the question definition.
        SaveProperties(xWriter)
        If _files.Count > 0 Then SaveFiles(xWriter, _files)
        SaveMetadata(xWriter)
        If Not bQuestionList Then
            SaveResponses(xWriter)
            SaveResponseHistory(xWriter)
        End If
        SaveWager(xWriter)
        ' SaveChildren comes last, so subclass sections and preserved unknown children follow the
        ' common sections.
        SaveChildren(xWriter, bQuestionList)
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>The subclass's own sections; the base writes back the children it did not know when loading.</summary>
    Public Overridable Sub SaveChildren(ByRef xWriter As XmlWriter, ByVal bQuestionList As Boolean)
        ' Writes back the nodes LoadChild kept, in the dictionary's order, unchanged.
        For Each node As XmlNode In UnknownChildren.Values
            node.WriteTo(xWriter)
        Next
    End Sub

    Private Sub SaveProperties(ByVal w As XmlWriter)
        w.WriteStartElement(XMLTags.kProperties)
        ' Every setting is written on each save; the optional identifiers and times follow only
        ' when set, and LoadProperties leaves their fields untouched when absent.
        w.WriteElementString(XMLTags.kCountdownTime, XmlConvert.ToString(_countdownTime))
        w.WriteElementString(XMLTags.kCountdownTimer, Bool(_countdownTimer))
        w.WriteElementString(XMLTags.kFirstResponseOnly, Bool(_firstResponseOnly))
        w.WriteElementString(XMLTags.kShowResults, Bool(_showResults))
        w.WriteElementString(XMLTags.kResponseGrid, _responseGrid.ToString())
        w.WriteElementString(XMLTags.kCorrectValue, XmlConvert.ToString(_scoringInfo.Correct))
        w.WriteElementString(XMLTags.kIncorrectValue, XmlConvert.ToString(_scoringInfo.Incorrect))
        w.WriteElementString(XMLTags.kSpeedScoring, Bool(_scoringInfo.SpeedScoring))
        w.WriteElementString(XMLTags.kCorrectAnswerIndicator, Bool(_useCorrectAnswerIndicator))
        w.WriteElementString(XMLTags.kPicture, Bool(_picture))
        w.WriteElementString(XMLTags.kDemographic, Bool(_demographicAssignment))
        w.WriteElementString(XMLTags.kTeam, Bool(_team))
        w.WriteElementString(XMLTags.kIncludeInParticipantList, Bool(_includeInParticipantList))
        w.WriteElementString(XMLTags.kAnonymous, Bool(_anonymous))
        w.WriteElementString(XMLTags.kReadOnly, Bool(_isReadOnly))
        If _repollGUID <> System.Guid.Empty Then w.WriteElementString(XMLTags.kRepollGUID, _repollGUID.ToString())
        If _narrativeGUID <> System.Guid.Empty Then w.WriteElementString(XMLTags.kNarrative, _narrativeGUID.ToString())
        If Not String.IsNullOrEmpty(_sourceID) Then w.WriteElementString(XMLTags.kSourceID, _sourceID)
        ' RoundtripKind keeps the DateTime Kind, so a UTC start time reads back as UTC.
        If _startTime <> DateTime.MinValue Then w.WriteElementString(XMLTags.kStartTime, XmlConvert.ToString(_startTime, XmlDateTimeSerializationMode.RoundtripKind))
        If _endTime <> DateTime.MinValue Then w.WriteElementString(XMLTags.kEndTime, XmlConvert.ToString(_endTime, XmlDateTimeSerializationMode.RoundtripKind))
        w.WriteEndElement()
    End Sub

    Private Sub LoadProperties(ByVal x As XElement)
        ' Unknown property elements are ignored and so are lost at the next save; a malformed
        ' value makes XmlConvert, Enum.Parse or the Guid constructor throw and stops the load.
        For Each e As XElement In x.Elements()
            Dim v As String = e.Value
            Select Case e.Name.LocalName
                Case XMLTags.kCountdownTime : _countdownTime = XmlConvert.ToInt32(v)
                Case XMLTags.kCountdownTimer : _countdownTimer = XmlConvert.ToBoolean(v)
                Case XMLTags.kFirstResponseOnly : _firstResponseOnly = XmlConvert.ToBoolean(v)
                Case XMLTags.kShowResults : _showResults = XmlConvert.ToBoolean(v)
                ' Enum names are parsed ignoring case, matching the ToString names SaveProperties
                ' writes.
                Case XMLTags.kResponseGrid : _responseGrid = CType([Enum].Parse(GetType(TTResponseGrid), v, True), TTResponseGrid)
                Case XMLTags.kCorrectValue : _scoringInfo.Correct = XmlConvert.ToDouble(v)
                Case XMLTags.kIncorrectValue : _scoringInfo.Incorrect = XmlConvert.ToDouble(v)
                Case XMLTags.kSpeedScoring : _scoringInfo.SpeedScoring = XmlConvert.ToBoolean(v)
                Case XMLTags.kCorrectAnswerIndicator : _useCorrectAnswerIndicator = XmlConvert.ToBoolean(v)
                Case XMLTags.kPicture : _picture = XmlConvert.ToBoolean(v)
                Case XMLTags.kDemographic : _demographicAssignment = XmlConvert.ToBoolean(v)
                Case XMLTags.kTeam : _team = XmlConvert.ToBoolean(v)
                Case XMLTags.kIncludeInParticipantList : _includeInParticipantList = XmlConvert.ToBoolean(v)
                Case XMLTags.kAnonymous : _anonymous = XmlConvert.ToBoolean(v)
                Case XMLTags.kReadOnly : _isReadOnly = XmlConvert.ToBoolean(v)
                Case XMLTags.kRepollGUID : _repollGUID = New System.Guid(v)
                Case XMLTags.kNarrative : _narrativeGUID = New System.Guid(v)
                Case XMLTags.kSourceID : _sourceID = v
                Case XMLTags.kStartTime : _startTime = XmlConvert.ToDateTime(v, XmlDateTimeSerializationMode.RoundtripKind)
                Case XMLTags.kEndTime : _endTime = XmlConvert.ToDateTime(v, XmlDateTimeSerializationMode.RoundtripKind)
            End Select
        Next
    End Sub

    ''' <summary>&lt;Files&gt; with one &lt;File Path=".."/&gt; a file.</summary>
    Public Sub SaveFiles(ByVal xWriter As XmlWriter, ByVal oRelatedFiles As List(Of String))
        xWriter.WriteStartElement(XMLTags.kFiles)
        For Each f As String In oRelatedFiles
            xWriter.WriteStartElement(XMLTags.kFile)
            xWriter.WriteAttributeString(XMLTags.kPath, f)
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
    End Sub
    ''' <summary>Reads a &lt;Files&gt; element and gives its paths.</summary>
    Public Overridable Function LoadFiles(ByVal srData As XmlReader) As System.Collections.Generic.List(Of String)
        ' File elements without a Path attribute are skipped; the result is a new list, which Load
        ' and LoadRationale put in place of the old one.
        Return XMLMethods.ReadElement(srData).Elements(XMLTags.kFile).Select(Function(e) CStr(e.Attribute(XMLTags.kPath))).Where(Function(p) p IsNot Nothing).ToList()
    End Function

    ''' <summary>&lt;Standards&gt; with &lt;Standard ID Source State&gt;text&lt;/Standard&gt; entries.</summary>
    Public Sub SaveStandards(ByVal xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kStandards)
        For Each s As TTStandard In _standards
            xWriter.WriteStartElement(XMLTags.kStandard)
            ' Parts that are Nothing are not written and read back as Nothing, except the text,
            ' which reads back as an empty string.
            If s.ID IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kQuestionID, s.ID)
            If s.Source IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kSource, s.Source)
            If s.State IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kState, s.State)
            If s.Text IsNot Nothing Then xWriter.WriteString(s.Text)
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
    End Sub
    Public Sub LoadStandards(ByVal srData As XmlReader)
        ' Replaces rather than merges: previously held standards are dropped even when the element
        ' has none.
        _standards.Clear()
        For Each e As XElement In XMLMethods.ReadElement(srData).Elements(XMLTags.kStandard)
            Dim s As New TTStandard()
            s.ID = CStr(e.Attribute(XMLTags.kQuestionID))
            s.Source = CStr(e.Attribute(XMLTags.kSource))
            s.State = CStr(e.Attribute(XMLTags.kState))
            s.Text = e.Value
            _standards.Add(s)
        Next
    End Sub

    ''' <summary>&lt;Metadata&gt;: the TTProperty entries as &lt;Value Key=".."&gt;, then the standards.</summary>
    Public Sub SaveMetadata(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kMetadata)
        For Each p As KeyValuePair(Of String, String) In _properties
            xWriter.WriteStartElement(XMLTags.kValue)
            xWriter.WriteAttributeString(XMLTags.kKey, p.Key)
            xWriter.WriteString(p.Value)
            xWriter.WriteEndElement()
        Next
        ' Standards are nested inside Metadata here; Load also accepts a Standards element
        ' directly under the Question.
        If _standards.Count > 0 Then SaveStandards(xWriter)
        xWriter.WriteEndElement()
    End Sub
    ''' <summary>Reads the &lt;Metadata&gt; entries only.</summary>
    Public Sub LoadMetaData(ByVal srData As XmlReader)
        ' Passes False, so any Standards element inside the metadata is skipped and the current
        ' standards stay.
        ReadMetadata(XMLMethods.ReadElement(srData), False)
    End Sub
    ''' <summary>Reads the &lt;Metadata&gt; entries and the standards inside.</summary>
    Public Sub LoadMetaDataAndStandards(ByVal srData As XmlReader)
        ReadMetadata(XMLMethods.ReadElement(srData), True)
    End Sub
    Private Sub ReadMetadata(ByVal x As XElement, ByVal withStandards As Boolean)
        For Each e As XElement In x.Elements(XMLTags.kValue)
            Dim k As String = CStr(e.Attribute(XMLTags.kKey))
            ' Entries without a Key are skipped; a repeated key keeps its last value, and existing
            ' properties not named in the element stay.
            If k IsNot Nothing Then _properties(k) = e.Value
        Next
        ' Standards are read only when asked for and present; when both hold, LoadStandards
        ' replaces the whole list.
        Dim st As XElement = x.Element(XMLTags.kStandards)
        If withStandards AndAlso st IsNot Nothing Then LoadStandards(XMLMethods.ElementReader(st))
    End Sub

    ''' <summary>&lt;Rationales&gt;: rationale text, HTML and files.</summary>
    Public Sub LoadRationale(ByVal srData As XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        Dim t As XElement = x.Element(XMLTags.kRationaleText)
        If t IsNot Nothing Then _textRationale = t.Value
        Dim h As XElement = x.Element(XMLTags.kRationaleHTML)
        If h IsNot Nothing Then _htmlRationale = h.Value
        Dim f As XElement = x.Element(XMLTags.kFiles)
        If f IsNot Nothing Then _filesRationale = LoadFiles(XMLMethods.ElementReader(f))
    End Sub

    ''' <summary>
    ''' &lt;Responses&gt; with &lt;Response DeviceID Time Points ValueType [Invalid ManualValue]&gt; holding
    ''' &lt;ResponseString&gt;.
    ''' </summary>
    Public Sub SaveResponses(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kResponses)
        For Each kv As KeyValuePair(Of String, TTResponse) In _responses
            Dim r As TTResponse = kv.Value
            xWriter.WriteStartElement(XMLTags.kResponse)
            ' The list key is written as DeviceID, so anonymous responses save their anonymous key
            ' there.
            xWriter.WriteAttributeString(XMLTags.kDeviceID, kv.Key)
            xWriter.WriteAttributeString(XMLTags.kTime, XmlConvert.ToString(r.Time, XmlDateTimeSerializationMode.RoundtripKind))
            ' Points are saved with each response and restored by LoadResponses, so loaded
            ' responses keep their points unless an attached wager rescores them.
            xWriter.WriteAttributeString(XMLTags.kPoints, XmlConvert.ToString(r.Points))
            xWriter.WriteAttributeString(XMLTags.kValueType, r.State.ToString())
            If r.Invalid Then xWriter.WriteAttributeString("Invalid", Bool(True))
            If r.ManualPoints Then xWriter.WriteAttributeString(XMLTags.kManualValue, Bool(True))
            ' A Nothing response string is written as empty and reads back as an empty string.
            xWriter.WriteElementString(XMLTags.kResponseString, If(r.Response, ""))
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
    End Sub
    Public Sub LoadResponses(ByVal srData As XmlReader)
        For Each e As XElement In XMLMethods.ReadElement(srData).Elements(XMLTags.kResponse)
            Dim device As String = CStr(e.Attribute(XMLTags.kDeviceID))
            ' Entries without a DeviceID are skipped.
            If String.IsNullOrEmpty(device) Then Continue For
            Dim r As TTResponse = NewResponse(CStr(e.Element(XMLTags.kResponseString)), XmlConvert.ToDateTime(CStr(e.Attribute(XMLTags.kTime)), XmlDateTimeSerializationMode.RoundtripKind))
            Dim state As String = CStr(e.Attribute(XMLTags.kValueType))
            ' Without a ValueType attribute the response keeps the NoValue state from NewResponse.
            If state IsNot Nothing Then r.State = CType([Enum].Parse(GetType(TTValueType), state, True), TTValueType)
            If e.Attribute("Invalid") IsNot Nothing Then r.Invalid = XmlConvert.ToBoolean(CStr(e.Attribute("Invalid")))
            ' Relies on Properties preceding Responses in the element, as Save writes them, so
            ' _anonymous is already read; named devices are resolved through AddResponder, which
            ' may register them with the session.
            If Not _anonymous Then r.Responder = AddResponder(device)
            Dim points As String = CStr(e.Attribute(XMLTags.kPoints))
            If points IsNot Nothing Then
                ' The ManualValue marker sends the points through SetPoints, the rest through
                ' SetScore, keeping the distinction SaveResponses wrote.
                If e.Attribute(XMLTags.kManualValue) IsNot Nothing Then r.SetPoints(XmlConvert.ToDouble(points)) Else r.SetScore(XmlConvert.ToDouble(points))
            End If
            ' Assigned rather than added, so a repeated DeviceID keeps the last entry.
            _responses(device) = r
        Next
    End Sub

    ''' <summary>
    ''' &lt;ResponseHistory&gt; with a &lt;Device DeviceID&gt; a device holding its
    ''' &lt;Entry Time&gt;response&lt;/Entry&gt; entries.
    ''' </summary>
    Public Sub SaveResponseHistory(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kResponseHistory)
        For Each kv As KeyValuePair(Of String, ResponseHistory) In _responseHistory
            xWriter.WriteStartElement(XMLTags.kDevice)
            xWriter.WriteAttributeString(XMLTags.kDeviceID, kv.Key)
            ' Entries are written in the order the history holds them, which is the order they
            ' were added.
            For Each entry As ResponseEntry In kv.Value.ResponseHistory
                xWriter.WriteStartElement(XMLTags.kEntry)
                xWriter.WriteAttributeString(XMLTags.kTime, XmlConvert.ToString(entry.Time, XmlDateTimeSerializationMode.RoundtripKind))
                xWriter.WriteString(If(entry.Response, ""))
                xWriter.WriteEndElement()
            Next
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
    End Sub
    Public Sub LoadResponseHistory(ByVal srData As XmlReader)
        ' Entries are appended, not replaced, so loading into a question that already has history
        ' adds to it; ExactCopyQuestion empties it first through ClearResponses.
        For Each d As XElement In XMLMethods.ReadElement(srData).Elements(XMLTags.kDevice)
            Dim device As String = CStr(d.Attribute(XMLTags.kDeviceID))
            If String.IsNullOrEmpty(device) Then Continue For
            For Each e As XElement In d.Elements(XMLTags.kEntry)
                AddResponseEntry(device, e.Value, XmlConvert.ToDateTime(CStr(e.Attribute(XMLTags.kTime)), XmlDateTimeSerializationMode.RoundtripKind))
            Next
        Next
    End Sub

    ''' <summary>&lt;Wagering&gt; around the wager's own element.</summary>
    Public Sub SaveWager(ByRef xWriter As XmlWriter)
        ' Without a wager nothing is written, and Load then leaves _wager as it was.
        If _wager Is Nothing Then Return
        xWriter.WriteStartElement(XMLTags.kWagering)
        _wager.Save(xWriter)
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Reads the &lt;Question&gt; element the reader is on (leaving the reader after it): the
    ''' common children here, every other child through LoadChild.
    ''' </summary>
    Public Overridable Sub Load(ByVal srData As XmlReader)
        ' ReadElement reads the whole Question element, so the loops below work on the in-memory
        ' tree.
        Dim x As XElement = XMLMethods.ReadElement(srData)
        Dim oWager As TTWager = Nothing
        For Each a As XAttribute In x.Attributes()
            Select Case a.Name.LocalName
                ' The QuestionType attribute is read past; Save always writes the instance's own
                ' TPQuestionType instead.
                Case XMLTags.kQuestionType
                Case XMLTags.kGUID : _guid = New System.Guid(a.Value)
                Case XMLTags.kKey : _key = a.Value
                ' Any other attribute is kept by local name, a later one overwriting an earlier
                ' one with the same name.
                Case Else : UnknownAttributes(a.Name.LocalName) = a.Value
            End Select
        Next
        For Each c As XElement In x.Elements()
            Select Case c.Name.LocalName
                Case XMLTags.kQuestionText : _text = c.Value
                Case XMLTags.kQuestionHTML : _html = c.Value
                Case XMLTags.kRationales : LoadRationale(XMLMethods.ElementReader(c))
                Case XMLTags.kProperties : LoadProperties(c)
                ' The loaded list replaces the file list rather than adding to it.
                Case XMLTags.kFiles : _files = LoadFiles(XMLMethods.ElementReader(c))
                Case XMLTags.kMetadata : LoadMetaDataAndStandards(XMLMethods.ElementReader(c))
                Case XMLTags.kStandards : LoadStandards(XMLMethods.ElementReader(c))
                Case XMLTags.kResponses : LoadResponses(XMLMethods.ElementReader(c))
                Case XMLTags.kResponseHistory : LoadResponseHistory(XMLMethods.ElementReader(c))
                Case XMLTags.kWagering
                    ' Only the first child of Wagering is read as the wager.
                    Dim w As XElement = c.Elements().FirstOrDefault()
                    If w IsNot Nothing Then oWager = TTWager.LoadWager(XMLMethods.ElementReader(w))
                ' Each unrecognised child goes to LoadChild; the base keeps it for SaveChildren,
                ' and subclasses override LoadChild to read their own sections.
                Case Else : LoadChild(XMLMethods.ElementReader(c))
            End Select
        Next
        ' the wager scores with the answers and keywords, which are read after it
        If oWager IsNot Nothing Then SetWager(oWager)
        ' Scores are stored with the responses, so having any counts as scored; the asked flag is
        ' only ever raised here, never cleared.
        _scored = _responses.Count > 0
        _asked = _asked OrElse _responses.Count > 0
    End Sub

    ''' <summary>
    ''' Takes a child element the common part does not know (reader on its start tag). The base
    ''' keeps it as an unknown child, which SaveChildren writes back; subclasses consume their own.
    ''' </summary>
    Public Overridable Function LoadChild(ByVal srData As XmlReader) As Boolean
        srData.MoveToContent()
        ' A reader not on an element gives False and stores nothing.
        If srData.NodeType <> XmlNodeType.Element Then Return False
        Dim doc As New XmlDocument()
        doc.Load(srData)
        ' Kept by element name, so two unknown children with the same name keep only the last one.
        UnknownChildren(doc.DocumentElement.Name) = doc.DocumentElement
        Return True
    End Function
#End Region

    Private _anonymous As Boolean
    Private _asked As Boolean
    Private _countdownTime As Integer
    Private _demographicAssignment As Boolean
    ''' <summary>
    ''' Shared by all questions; the placeholder ApplyTemplate writes into empty text.
    ''' </summary>
    Private Shared _emptyQuestionText As String = "Click to enter question text"
    Private _endTime As DateTime
    Private _files As List(Of String)
    Private _filesRationale As List(Of String)
    Private _firstResponseOnly As Boolean
    Private _group As TTQuestionGroup
    Private _html As String
    Private _htmlRationale As String
    Private _isReadOnly As Boolean
    Private _narrativeGUID As System.Guid
    Private _picture As Boolean
    ''' <summary>
    ''' Sorted by key; values are never Nothing because the TTProperty setter deletes instead.
    ''' </summary>
    Private _properties As SortedList(Of String, String)
    Private _responseGrid As TTQuestion.TTResponseGrid
    ''' <summary>
    ''' History per device; it stays when a single response is removed and is dropped by
    ''' ClearResponses and MakeAnonymous.
    ''' </summary>
    Private _responseHistory As SortedList(Of String, ResponseHistory)
    ''' <summary>
    ''' Keyed by device ID, or by anonymous key when Anonymous is set; as a sorted list it
    ''' enumerates in key order, not arrival order.
    ''' </summary>
    Private _responses As SortedList(Of String, TTResponse)
    ''' <summary>
    ''' Set by Score() and Load, cleared by ClearResponses.
    ''' </summary>
    Private _scored As Boolean
    Private _scoringInfo As TTScoringInfo
    Private _showResults As Boolean
    Private _startTime As DateTime
    Private _team As Boolean
    Private _text As String
    Private _textRationale As String
    Private _useCorrectAnswerIndicator As Boolean
    Public categoryList As List(Of String)
    Public IsValid As Boolean
    ''' <summary>
    ''' Filled by Load with attributes and children it does not recognise and written back by Save
    ''' and SaveChildren, so a load and save through this class keeps them.
    ''' </summary>
    Public UnknownAttributes As Dictionary(Of String, String)
    Public UnknownChildren As Dictionary(Of String, XmlNode)
    Public Enum TTResponseGrid
        NONE
        TABLE
        RESPONSE
        NONRESPONSE
    End Enum
End Class
