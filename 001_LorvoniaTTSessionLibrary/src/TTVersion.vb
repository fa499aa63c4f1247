' Keeps one version's own order of versioned questions and works out responder statistics from its
' session. The responder statistics all go through CurrentResponders, which pulls in the session's
' responders whose Version is this object and drops any that now point elsewhere. A responder's
' points are summed only over responses to this version's base questions, then averaged and turned
' into percents. Edits such as renaming, adding, moving or shuffling mark the owning session
' dirty, so with no session nothing is marked. Question references are resolved against the
' session, so LoadQuestion needs the session set before it runs.
Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' A version of a session (a test form such as "A"): the session's questions in its own order,
''' multiple-choice ones with their own answer order, and the responders who took it. Saved as
''' Version with Code and Questions/Question (attribute ID: the session question's GUID; child
''' AnswerMap for a multiple-choice question: the base answer index at each place).
''' </summary>
Public Class TTVersion
    Implements ITTQuestionList

    Private _code As String = ""

    Public Sub New()
        ' The parameterless form leaves the version without a session, so MakeDirty does nothing
        ' and LoadQuestion throws until AddQuestionLimited supplies one.
        Me.New(Nothing, "")
    End Sub

    Public Sub New(ByVal session As TTSession, ByVal code As String)
        _Session = session
        _code = If(code, "")
        _questions = New List(Of TTVersionedQuestion)
        _responders = New List(Of TTResponder)
    End Sub

    ''' <summary>The participants of the responders who took this version.</summary>
    Public ReadOnly Property ActiveParticipants() As IEnumerable(Of TTParticipant) Implements ITTQuestionList.ActiveParticipants
        Get
            ' Active means at least one response; a responder without a participant is left out,
            ' and ToList returns a snapshot rather than a live view.
            Return CurrentResponders().Where(Function(r) r.ResponseCount > 0 AndAlso r.Participant IsNot Nothing).Select(Function(r) r.Participant).ToList()
        End Get
    End Property
    Public ReadOnly Property ActiveParticipantsCount() As Integer Implements ITTQuestionList.ActiveParticipantsCount
        Get
            Return ActiveParticipants.Count()
        End Get
    End Property
    ''' <summary>Mean of the responders' points on this version (0 without responders).</summary>
    Public ReadOnly Property AverageCalculatedScore() As Double
        Get
            ' Average throws on an empty sequence, hence the early 0.
            If CurrentResponders().Count = 0 Then Return 0
            ' Each responder's points are recomputed from its responses on every call; e.g. two
            ' responders with 3 and 5 points give 4.
            Return CurrentResponders().Average(Function(r) PointsOf(r))
        End Get
    End Property
    ''' <summary>AverageCalculatedScore as a percent of PerformancePoints.</summary>
    Public ReadOnly Property AveragePerformanceScore() As Double
        Get
            Dim p As Double = PerformancePoints
            ' E.g. an average of 4 against 8 performance points gives 50; zero points give 0
            ' instead of a division by zero.
            Return If(p > 0, AverageCalculatedScore * 100.0 / p, 0)
        End Get
    End Property
    Public ReadOnly Property AverageResponseCountPerResponder() As Double
        Get
            If CurrentResponders().Count = 0 Then Return 0
            Return CurrentResponders().Average(Function(r) CDbl(r.ResponseCount))
        End Get
    End Property
    ''' <summary>AverageCalculatedScore as a percent of CalculatedPoints.</summary>
    Public ReadOnly Property AverageScore() As Double Implements ITTQuestionList.AverageScore
        Get
            Dim p As Double = CalculatedPoints
            ' Same arithmetic as AveragePerformanceScore, but against CalculatedPoints, so a
            ' metadata override does not change this figure.
            Return If(p > 0, AverageCalculatedScore * 100.0 / p, 0)
        End Get
    End Property
    Public ReadOnly Property BaseSession() As TTSession Implements ITTQuestionList.BaseSession
        Get
            Return _Session
        End Get
    End Property
    ''' <summary>What the version's questions are worth together.</summary>
    Public ReadOnly Property CalculatedPoints() As Double
        Get
            ' BaseQuestions leaves out entries without a base, so they add no points.
            Return BaseQuestions().Sum(Function(q) q.MaxPoints)
        End Get
    End Property
    Public Property Code() As String
        Get
            Return _code
        End Get
        Set(ByVal value As String)
            _code = value
            ' Renaming marks the session dirty so the new code is saved; Load sets _code directly
            ' and does not.
            MakeDirty()
        End Set
    End Property
    Public ReadOnly Property HasResponses() As Boolean Implements ITTQuestionList.HasResponses
        Get
            ' Randomize refuses to run while this is True.
            Return CurrentResponders().Any(Function(r) r.ResponseCount > 0)
        End Get
    End Property
    Public ReadOnly Property HighestResponseCount() As Double
        Get
            ' Max throws on an empty sequence, so no responders gives 0.
            Return If(CurrentResponders().Count = 0, 0, CurrentResponders().Max(Function(r) CDbl(r.ResponseCount)))
        End Get
    End Property
    Public ReadOnly Property IsMasterList() As Boolean Implements ITTQuestionList.IsMasterList
        Get
            Return False
        End Get
    End Property
    ''' <summary>A version shares its session's narratives.</summary>
    Public ReadOnly Property Narratives() As List(Of TTNarrative) Implements ITTQuestionList.Narratives
        Get
            ' Without a session a new empty list is returned on each call, so anything added to it
            ' is lost.
            Return If(_Session Is Nothing, New List(Of TTNarrative), _Session.Narratives)
        End Get
    End Property
    Public ReadOnly Property Narratives(ByVal index As Integer) As TTNarrative Implements ITTQuestionList.Narratives
        Get
            Return Narratives()(index)
        End Get
    End Property
    Public ReadOnly Property ParticipantCount() As Integer Implements ITTQuestionList.ParticipantCount
        Get
            ' Each count rebuilds the participant list and re-syncs the responders.
            Return Participants.Count()
        End Get
    End Property
    ''' <summary>The participants of the version's responders.</summary>
    Public ReadOnly Property Participants() As IEnumerable(Of TTParticipant) Implements ITTQuestionList.Participants
        Get
            Return CurrentResponders().Where(Function(r) r.Participant IsNot Nothing).Select(Function(r) r.Participant).ToList()
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal index As Integer) As TTParticipant Implements ITTQuestionList.Participant
        Get
            ' ElementAt walks a freshly built list; an index outside it throws.
            Return Participants().ElementAt(index)
        End Get
    End Property
    ''' <summary>The participant of the version's responder with this device ID (Nothing if none).</summary>
    Public ReadOnly Property Participants(ByVal deviceID As String) As TTParticipant Implements ITTQuestionList.Participant
        Get
            ' The first matching responder wins; a match without a participant also gives Nothing.
            Dim r As TTResponder = CurrentResponders().FirstOrDefault(Function(x) x.DeviceID = deviceID)
            Return If(r Is Nothing, Nothing, r.Participant)
        End Get
    End Property
    ''' <summary>The points the session's metadata overrides, else CalculatedPoints.</summary>
    Public ReadOnly Property PerformancePoints() As Double
        Get
            ' The override applies only when session, metadata and IsOverriden are all present;
            ' its Points then stand even if the questions change.
            If _Session IsNot Nothing AndAlso _Session.MetaData IsNot Nothing AndAlso _Session.MetaData.IsOverriden Then Return _Session.MetaData.Points
            Return CalculatedPoints
        End Get
    End Property
    Public ReadOnly Property QuestionCount() As Integer Implements ITTQuestionList.QuestionCount
        Get
            ' Counts every entry, including ones without a base, whereas QuestionCountByType
            ' counts only entries that have one.
            Return _questions.Count
        End Get
    End Property
    Public ReadOnly Property QuestionCount(ByVal questionType As TTQuestionType) As Integer Implements ITTQuestionList.QuestionCount
        Get
            Return QuestionCountByType(questionType)
        End Get
    End Property
    Public ReadOnly Property QuestionCountByType(ByVal questionType As TTQuestionType) As Integer
        Get
            Return BaseQuestions().Where(Function(q) q.TPQuestionType = questionType).Count()
        End Get
    End Property
    Public ReadOnly Property QuestionListType() As ITTQuestionList.TTQuestionListType Implements ITTQuestionList.QuestionListType
        Get
            Return ITTQuestionList.TTQuestionListType.Version
        End Get
    End Property
    Public ReadOnly Property Questions() As IEnumerable(Of TTVersionedQuestion)
        Get
            Return _questions
        End Get
    End Property
    Public ReadOnly Property Questions(ByVal index As Integer) As TTVersionedQuestion
        Get
            Return _questions(index)
        End Get
    End Property
    Public ReadOnly Property Responders() As IEnumerable(Of TTResponder)
        Get
            Return CurrentResponders()
        End Get
    End Property
    Public ReadOnly Property TTQuestion() As IEnumerable(Of ITTQuestion) Implements ITTQuestionList.Questions
        Get
            ' A copy, so callers going through the interface cannot change the internal list.
            Return _questions.Cast(Of ITTQuestion)().ToList()
        End Get
    End Property
    Public ReadOnly Property TTQuestion(ByVal index As Integer) As ITTQuestion Implements ITTQuestionList.Question
        Get
            Return _questions(index)
        End Get
    End Property
    ''' <summary>The versioned question whose session question has this GUID (Nothing if none).</summary>
    Public ReadOnly Property TTQuestion(ByVal key As String) As ITTQuestion Implements ITTQuestionList.Question
        Get
            ' The GUID is compared as text ignoring case, so upper- and lowercase keys match
            ' alike; entries without a base are skipped.
            Dim vq As TTVersionedQuestion = _questions.FirstOrDefault(Function(q) q.Base IsNot Nothing AndAlso String.Equals(q.Base.GUID.ToString(), key, StringComparison.OrdinalIgnoreCase))
            Return vq
        End Get
    End Property
    Public ReadOnly Property VersionName() As String Implements ITTQuestionList.Text
        Get
            ' Shares _code with Code, but reading it here marks nothing dirty.
            Return _code
        End Get
    End Property
    Private _questions As List(Of TTVersionedQuestion)
    Private _responders As List(Of TTResponder)
    Private _Session As TTSession

    ''' <summary>Adds a session question to the version (once); a multiple-choice one keeps its answer order.</summary>
    Public Function AddQuestion(ByVal question As TTQuestion) As TTVersionedQuestion
        ' Identity is the base session question, so adding one again returns its existing entry
        ' and marks nothing dirty.
        Dim existing As Integer = IndexOf(question)
        If existing >= 0 Then Return _questions(existing)
        Dim vq As TTVersionedQuestion = TTVersionedQuestion.Create(question, Me)
        _questions.Add(vq)
        MakeDirty()
        Return vq
    End Function

    ''' <summary>Takes a removed session question out of the version.</summary>
    Friend Sub RemoveQuestion(ByVal question As TTQuestion)
        ' Removal is by reference to the base, and the session is marked dirty only when something
        ' went.
        If _questions.RemoveAll(Function(q) q.Base Is question) > 0 Then MakeDirty()
    End Sub

    Public Function AddQuestion(ByVal question As TTVersionedQuestion) As TTVersionedQuestion
        ' This overload checks the entry object itself, not its base; an entry that already has a
        ' Version keeps it.
        If Not _questions.Contains(question) Then
            If question.Version Is Nothing Then question.Version = Me
            _questions.Add(question)
            MakeDirty()
        End If
        Return question
    End Function

    ''' <summary>Adds the question only while the version has fewer than maxQuestions; Nothing when full.</summary>
    Public Function AddQuestionLimited(ByVal question As TTQuestion, ByVal maxQuestions As Integer, ByVal session As TTSession) As TTVersionedQuestion
        ' The given session is adopted only when none is set yet.
        If _Session Is Nothing Then _Session = session
        ' E.g. with maxQuestions 3 and three entries, a new question gives Nothing, while one
        ' already present still returns its entry.
        If IndexOf(question) < 0 AndAlso _questions.Count >= maxQuestions Then Return Nothing
        Return AddQuestion(question)
    End Function

    Public Function BuildDemographics() As List(Of TTDemographic) Implements ITTQuestionList.BuildDemographics
        Dim list As New List(Of TTDemographic)
        ' Participant-list demographics go in first, then question ones; without a session the
        ' list stays empty.
        GetDemographicsFromParticipantList(list)
        GetDemographicsFromQuestions(list)
        Return list
    End Function

    Public Function ContainsQuestion(ByVal question As ITTQuestion) As Boolean Implements ITTQuestionList.ContainsQuestion
        If question Is Nothing Then Return False
        ' Matches either the versioned entry or its base, so callers may pass either kind of
        ' question.
        Return _questions.Any(Function(q) q Is question OrElse q.Base Is question)
    End Function

    ''' <summary>The session's participant-list demographics (the version has the same participants).</summary>
    Public Sub GetDemographicsFromParticipantList(ByRef list As List(Of TTDemographic))
        If _Session IsNot Nothing Then _Session.GetDemographicsFromParticipantList(list)
    End Sub

    ''' <summary>The session's question demographics (the version has the same questions).</summary>
    Public Sub GetDemographicsFromQuestions(ByRef list As List(Of TTDemographic))
        If _Session IsNot Nothing Then _Session.GetDemographicsFromQuestions(list)
    End Sub

    ''' <summary>Place of a session question in this version (-1 if not in it).</summary>
    Public Function IndexOf(ByVal question As TTQuestion) As Integer
        For i As Integer = 0 To _questions.Count - 1
            ' Reference comparison on Base; the first match is returned.
            If _questions(i).Base Is question Then Return i
        Next
        Return -1
    End Function

    ''' <summary>Reads a Version element (reader on its start tag, left after its end tag).</summary>
    Public Sub Load(ByVal reader As XmlReader)
        reader.MoveToContent()
        ' An empty Version element is read past and leaves the version as it was.
        If reader.IsEmptyElement Then
            reader.Read()
            Return
        End If
        reader.Read()
        ' MoveToContent skips whitespace and comments; the loop stops at the Version end tag.
        Do While reader.MoveToContent() <> XmlNodeType.EndElement
            If reader.NodeType <> XmlNodeType.Element Then
                reader.Read()
            ElseIf reader.LocalName = XMLTags.kVersionCode Then
                ' ReadElementContentAsString leaves the reader after the Code end tag, ready for
                ' the next sibling.
                _code = reader.ReadElementContentAsString()
            ElseIf reader.LocalName = XMLTags.kQuestions Then
                LoadQuestionList(reader)
            ElseIf reader.LocalName = XMLTags.kVersionQuestion Then
                ' Question references are accepted directly under Version as well as inside
                ' Questions.
                LoadQuestion(reader)
            Else
                ' Unknown elements are skipped together with all their children.
                reader.Skip()
            End If
        Loop
        reader.ReadEndElement()
    End Sub

    ''' <summary>Reads one Question reference and adds that session question (with its answer map).</summary>
    Public Sub LoadQuestion(ByVal reader As XmlReader)
        ' The check comes before any read, so on failure the reader is still on the element.
        If _Session Is Nothing Then Throw New InvalidOperationException("A version finds its questions in its session, and it has none.")
        Dim vq As TTVersionedQuestion = TTVersionedQuestion.Load(reader, Me)
        ' A Nothing result or a base already present is dropped, so a duplicated reference keeps
        ' its first entry; loading marks nothing dirty.
        If vq IsNot Nothing AndAlso IndexOf(vq.Base) < 0 Then _questions.Add(vq)
    End Sub

    ''' <summary>Reads a Questions element of Question references.</summary>
    Public Sub LoadQuestionList(ByVal reader As XmlReader)
        reader.MoveToContent()
        If reader.IsEmptyElement Then
            reader.Read()
            Return
        End If
        reader.Read()
        Do While reader.MoveToContent() <> XmlNodeType.EndElement
            ' Only Question elements are read; other elements are skipped whole and other nodes
            ' stepped over.
            If reader.NodeType = XmlNodeType.Element AndAlso reader.LocalName = XMLTags.kVersionQuestion Then
                LoadQuestion(reader)
            ElseIf reader.NodeType = XmlNodeType.Element Then
                reader.Skip()
            Else
                reader.Read()
            End If
        Loop
        ' Consumes the Questions end tag so Load's loop continues with the next sibling.
        reader.ReadEndElement()
    End Sub

    Public Sub MakeDirty() Implements ITTQuestionList.MakeDirty
        ' A version keeps no dirty flag of its own; the session's flag stands for it.
        If _Session IsNot Nothing Then _Session.MakeDirty()
    End Sub

    Public Sub MoveQuestion(ByVal originalIndex As Integer, ByVal newIndex As Integer) Implements ITTQuestionList.MoveQuestion
        Dim q As TTVersionedQuestion = _questions(originalIndex)
        ' newIndex counts after the removal: moving 0 to 2 in A,B,C,D gives B,C,A,D.
        _questions.RemoveAt(originalIndex)
        _questions.Insert(newIndex, q)
        MakeDirty()
    End Sub

    ''' <summary>
    ''' Shuffles the question order and/or each multiple-choice question's answer order. A version
    ''' that has responses is left as it is (False).
    ''' </summary>
    Public Function Randomize(ByVal doQuestions As Boolean, ByVal doAnswers As Boolean) As Boolean
        ' Stored responses follow the current order and keys, so a version with responses is not
        ' reshuffled.
        If HasResponses Then Return False
        Dim rnd As New Random()
        If doQuestions Then
            ' OrderBy takes one random key per element and sorts by it, giving a shuffled copy
            ' that then replaces the list's contents.
            Dim shuffled As List(Of TTVersionedQuestion) = _questions.OrderBy(Function(q) rnd.Next()).ToList()
            _questions.Clear()
            _questions.AddRange(shuffled)
        End If
        If doAnswers Then
            For Each mc As TTVersionedMultiChoiceQuestion In _questions.OfType(Of TTVersionedMultiChoiceQuestion)()
                ' Each multiple-choice entry gets a permutation of 0..AnswerCount-1, read as the
                ' base index at each version position.
                mc.MapAnswers(Enumerable.Range(0, mc.multichoiceBase.AnswerCount).OrderBy(Function(i) rnd.Next()).ToArray())
            Next
        End If
        ' The session is marked dirty even when neither flag is set; the return value tells
        ' whether anything was asked for.
        MakeDirty()
        Return doQuestions OrElse doAnswers
    End Function

    Public Sub Save(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kVersion)
        ' Code is written before the questions; Load accepts the two in either order.
        xWriter.WriteElementString(XMLTags.kVersionCode, _code)
        SaveQuestions(xWriter)
        xWriter.WriteEndElement()
    End Sub

    Public Sub SaveQuestions(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kQuestions)
        For Each vq As TTVersionedQuestion In _questions
            ' Entries without a base are not written, so they are gone after a save and reload.
            If vq.Base IsNot Nothing Then vq.Save(xWriter)
        Next
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' The responders on this version: the ones recorded here, brought in line with the session's
    ''' responders whose Version is this one.
    ''' </summary>
    Private Function CurrentResponders() As List(Of TTResponder)
        If _Session IsNot Nothing Then
            ' Responders whose Version is this object are added once each; the list keeps its
            ' earlier order.
            For Each r As TTResponder In _Session.Responders
                If r.Version Is Me AndAlso Not _responders.Contains(r) Then _responders.Add(r)
            Next
            ' Responders moved to another version drop out; without a session the recorded list is
            ' returned unchanged.
            _responders.RemoveAll(Function(r) r.Version IsNot Me)
        End If
        Return _responders
    End Function

    Private Function BaseQuestions() As IEnumerable(Of TTQuestion)
        Return _questions.Select(Function(q) q.Base).Where(Function(q) q IsNot Nothing)
    End Function

    ''' <summary>A responder's points on the questions of this version.</summary>
    Private Function PointsOf(ByVal r As TTResponder) As Double
        Dim mine As List(Of TTQuestion) = BaseQuestions().ToList()
        ' Responses to questions outside this version add nothing to the sum.
        Return r.Responses.Where(Function(x) x.Question IsNot Nothing AndAlso mine.Contains(x.Question)).Sum(Function(x) x.Points)
    End Function
End Class
