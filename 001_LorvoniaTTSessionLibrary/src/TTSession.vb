' Keeps one polling session in memory and turns it into XML and back. It holds the questions in
' order with a GUID lookup, versions in both a list and a code-keyed map, responders keyed by
' device ID, the participant list, events, feedback, narratives, groups and ranking data. Mutators
' go through MakeDirty and the Raise helpers, so the first change after a clean state raises
' SaveState(True), and Save or Load clear the flag. Scores, leaderboards, teams and demographics
' are computed on demand from the questions' responses. The merging methods move responses,
' attendance, events and messages from one device ID to another and then drop the old responder,
' so their internal order matters.
Imports System.Xml
Imports System.Xml.Linq
Imports System.Text
Imports System.IO
Imports System.Linq
Imports Lorvonia.TTSessionLibrary.TTEvents

''' <summary>
''' A session: its questions, versions, participants and responders, the events and feedback of
''' its run, its metadata, narratives, question groups and ranking data. Save and Load write and
''' read the whole session file (root Session); SaveQuestionList/LoadQuestionList its question list.
''' </summary>
Public Class TTSession
    Implements ITTQuestionList

#Region "Fields"
    ''' <summary>
    ''' True by default, so a new session admits unknown devices as responders. InternalAddResponder
    ''' refuses new device IDs while it is False, and AllowInvalidResponses returns this same flag.
    ''' </summary>
    Private _acceptNewDevices As Boolean = True
    Private _activeSeatCount As Integer
    Private _attendance As System.Collections.Generic.List(Of TTAttendance) = New List(Of TTAttendance)
    Private _feedbackCount As Integer
    Private _groups As System.Collections.Generic.List(Of TTQuestionGroup) = New List(Of TTQuestionGroup)
    Private _history As History
    ''' <summary>
    ''' Participants granted an instructor licence, under ascending integer keys chosen by
    ''' SetInstructorLicense. Only the Count is used by SeatCount, so the keys matter only for
    ''' uniqueness.
    ''' </summary>
    Private _InstructorLicenses As System.Collections.Generic.SortedList(Of Integer, TTParticipant) = New SortedList(Of Integer, TTParticipant)
    ''' <summary>
    ''' Set by MakeDirty and cleared by Save and Load, with CopySession restoring it afterwards.
    ''' MakeDirty raises SaveState(True) only when this flips from False to True.
    ''' </summary>
    Private _isDirty As Boolean
    Private _metaData As TTSessionMetaData
    Private _narratives As System.Collections.Generic.List(Of TTNarrative) = New List(Of TTNarrative)
    ''' <summary>
    ''' Mirror of _narratives keyed by the narrative GUID's string form, used by FindNarrative.
    ''' AddNarrative, RemoveNarrative, LoadNarratives and Reset keep the two in step.
    ''' </summary>
    Private _narrativesLookup As System.Collections.Generic.SortedList(Of String, TTNarrative) = New SortedList(Of String, TTNarrative)
    Private _participantList As TTParticipantList
    ''' <summary>
    ''' Source name to value pairs written under QuestionListSource in the properties. Being a
    ''' SortedList, it is saved in key order.
    ''' </summary>
    Private _questionListSource As System.Collections.Generic.SortedList(Of String, String) = New SortedList(Of String, String)
    Private _questions As System.Collections.Generic.List(Of TTQuestion) = New List(Of TTQuestion)
    ''' <summary>
    ''' Maps a question's GUID string to the question. IndexQuestion writes an entry when a question
    ''' joins, and UnindexQuestion removes it. Question(key) still checks that a hit is in
    ''' _questions, and otherwise falls back to a linear search on Key.
    ''' </summary>
    Private _questionsLookup As System.Collections.Generic.SortedList(Of String, TTQuestion) = New SortedList(Of String, TTQuestion)
    ''' <summary>
    ''' Keyed by each TTRankingData's ID, so RankingData(index) walks the entries in GUID sort
    ''' order, not in the order they were added.
    ''' </summary>
    Private _rankingDatas As System.Collections.Generic.SortedList(Of System.Guid, TTRankingData) = New SortedList(Of Guid, TTRankingData)
    Private _repositoryID As System.Guid
    ''' <summary>
    ''' Responders keyed by device ID, so a device has at most one responder here. Scores, merges
    ''' and saving all iterate its values.
    ''' </summary>
    Private _responders As System.Collections.Generic.SortedList(Of String, TTResponder) = New SortedList(Of String, TTResponder)
    ''' <summary>
    ''' Seats for this run only. SeatCount adds this value, but Save writes max(_activeSeatCount,
    ''' SeatCount) as the file's seat count and Load reads that into _activeSeatCount, so this field
    ''' is not restored from a file.
    ''' </summary>
    Private _runtimeSeatCount As Integer
    Private _tags As System.Collections.Generic.List(Of String) = New List(Of String)
    Private _unassignedAnonymousResponders As System.Collections.Generic.List(Of TTResponder) = New List(Of TTResponder)
    Private _userFeedBack As System.Collections.Generic.List(Of TTMessage) = New List(Of TTMessage)
    ''' <summary>
    ''' _versionList keeps the version order and backs index access, and _versions maps each code to
    ''' the same objects. Adding, removing, renaming and replacing update both. LoadVersions drops
    ''' entries whose code is empty or already present, so the map's keys stay unique.
    ''' </summary>
    Private _versionList As System.Collections.Generic.List(Of TTVersion) = New List(Of TTVersion)
    Private _versions As System.Collections.Generic.SortedList(Of String, TTVersion) = New SortedList(Of String, TTVersion)

    ''' <summary>
    ''' Full path of the session file; "" means none. Path, Extension, PlainFileName and
    ''' WorkingDirectory all derive their results from this value.
    ''' </summary>
    Private _fileName As String = ""
    Private _workingDirectory As String = ""
    Private _currentQuestion As TTQuestion
    Private _currentNarrative As TTNarrative
    Private _name As String = ""
    Private _description As String = ""
    Private _controlNumber As String = ""
    Private _creationDate As Date = Date.Now
    Private _anonymous As Boolean
    Private _simulated As Boolean
    Private _merged As Boolean
    Private _isReadOnly As Boolean
    Private _isAutoList As Boolean
    Private _wasSaved As Boolean
    ''' <summary>
    ''' A fresh GUID for each instance. LoadProperties writes the file's GUID into it through
    ''' Guid.TryParse.
    ''' </summary>
    Private _sessionID As Guid = Guid.NewGuid()
    Private _sessionType As TTSessionType = TTSessionType.Unknown
    Private _sourceID As String = ""
    Private _operatingSystem As String = Environment.OSVersion.ToString()
    Private _originalVersion As String = ""
    Private _productName As String = ""
    Private _productVersion As String = ""
    Private _questionListDate As Date = Date.MinValue
    Private _template As TTQuestionListTemplate

    Public Key As Long
    ''' <summary>
    ''' Public lists exposed directly. AddEvent keeps them sorted by TimeStamp, but loading appends
    ''' events in file order without sorting.
    ''' </summary>
    Public TTParticipantEvents As System.Collections.Generic.List(Of TTEvents.TTParticipantEvent) = New List(Of TTParticipantEvent)
    Public TTSessionEvents As System.Collections.Generic.List(Of TTEvents.TTSessionEvent) = New List(Of TTSessionEvent)
    ''' <summary>Kept for the host; it is NOT honoured: result restrictions follow the seat count only.</summary>
    Public Shared AlwaysIgnoreResultRestrictions As Boolean
    Public Shared DESCRIPTION_SEPERATOR As String = " - "
    ''' <summary>
    ''' Written as the TTXMLVersion property by SaveProperties. LoadProperties only warns
    ''' (UnsupportedVersion) when a file carries another value, and still reads the file.
    ''' </summary>
    Public Shared XMLVersion As String = "2.0"
#End Region

    Public Sub New()
        ' The participant list is created bound to this session. Reset and RemoveParticipantList
        ' replace it the same way, and Load replaces it with a loaded list also bound to this
        ' session.
        _participantList = New TTParticipantList(Me)
    End Sub

#Region "Events"
    Public Event AnswersChanged(ByVal oQuestion As TTQuestion)
    Public Event ApplyInstructorLicense(ByVal oSession As TTSession)
    Public Event ErrorMessage(ByVal iMessage As TTSessionCode, ByVal data As String)
    Public Event FeedbackAdded(ByVal oFeedback As TTMessage)
    Public Event MergeProgress()
    Public Event ParticipantAdded(ByVal oParticipant As TTParticipant)
    Public Event ParticipantInfoChanged(ByVal oParticipant As TTParticipant)
    Public Event ParticipantListChanged()
    Public Event ParticipantRemoved()
    Public Event ParticipantReset(ByVal oParticipant As TTParticipant)
    Public Event ProgressMessage(ByVal iMessage As TTSessionCode, ByVal data As String)
    Public Event QuestionAdded(ByVal oQuestion As TTQuestion)
    Public Event QuestionRemoved(ByVal oQuestion As TTQuestion)
    Public Event ResponseReceived(ByVal oResponse As TTResponse)
    Public Event ResponsesCleared()
    Public Event SaveState(ByVal bSaved As Boolean)
    Public Event SessionLoaded()
    Public Event VersionAdded(ByVal oVersion As TTVersion)
    Public Event VersionChanged(ByVal oVersion As TTVersion)
    Public Event VersionRemoved(ByVal oVersion As TTVersion)
    Public Event WarningMessage(ByVal iMessage As TTSessionCode, ByVal data As String)

    Public Sub RaiseApplyInstructorLicense()
        RaiseEvent ApplyInstructorLicense(Me)
    End Sub
    Public Sub RaiseErrorMessage(ByVal iMessage As TTSessionCode, ByVal data As String)
        RaiseEvent ErrorMessage(iMessage, data)
    End Sub
    Public Sub RaiseFeedbackAdded(ByVal oFeedback As Object)
        ' TryCast turns anything that is not a TTMessage into Nothing, so FeedbackAdded handlers
        ' can receive Nothing.
        RaiseEvent FeedbackAdded(TryCast(oFeedback, TTMessage))
    End Sub
    Public Sub RaiseParticipantAdded(ByVal oParticipant As TTParticipant)
        ' Each Raise helper that reports a change calls MakeDirty before raising its event.
        ' Handlers therefore already see IsDirty True, and when the session was clean a
        ' SaveState(True) precedes the change event.
        MakeDirty()
        RaiseEvent ParticipantAdded(oParticipant)
    End Sub
    Public Sub RaiseParticipantInfoChanged(ByVal oParticipant As TTParticipant)
        MakeDirty()
        RaiseEvent ParticipantInfoChanged(oParticipant)
    End Sub
    Public Sub RaiseParticipantListChanged()
        MakeDirty()
        RaiseEvent ParticipantListChanged()
    End Sub
    Public Sub RaiseParticipantRemoved()
        MakeDirty()
        RaiseEvent ParticipantRemoved()
    End Sub
    Public Sub RaiseParticipantReset(ByVal oParticipant As TTParticipant)
        MakeDirty()
        RaiseEvent ParticipantReset(oParticipant)
    End Sub
    Public Sub RaiseProgressMessage(ByVal iMessage As TTSessionCode, ByVal data As String)
        RaiseEvent ProgressMessage(iMessage, data)
    End Sub
    Public Sub RaiseQuestionAdded(ByVal oQuestion As TTQuestion)
        MakeDirty()
        RaiseEvent QuestionAdded(oQuestion)
    End Sub
    ''' <summary>A question's answers or settings changed: raises AnswersChanged.</summary>
    Public Sub RaiseQuestionChanged(ByVal oQuestion As TTQuestion)
        MakeDirty()
        RaiseEvent AnswersChanged(oQuestion)
    End Sub
    ''' <summary>
    ''' Called by TTQuestion.Remove: takes the question out of the session (and its versions) and
    ''' raises QuestionRemoved.
    ''' </summary>
    Public Sub RaiseQuestionRemoved(ByVal question As TTQuestion)
        ' RemoveLastQuestion, RemoveVersion and Clean also remove questions through here. Groups
        ' and versions are scrubbed even when the question was not in _questions, but the GUID
        ' lookup entry is dropped only when it was, so repeating the call for the same question
        ' leaves nothing behind.
        If question Is Nothing Then Return
        If _questions.Remove(question) Then UnindexQuestion(question)
        For Each g As TTQuestionGroup In _groups
            g.RemoveQuestion(question)
        Next
        For Each v As TTVersion In _versionList
            v.RemoveQuestion(question)
        Next
        ' Clearing the current question keeps CurrentQuestion from pointing at a question that is
        ' no longer in the session.
        If _currentQuestion Is question Then _currentQuestion = Nothing
        MakeDirty()
        RaiseEvent QuestionRemoved(question)
    End Sub
    Public Sub RaiseResponseReceived(ByVal oResponse As TTResponse)
        MakeDirty()
        RaiseEvent ResponseReceived(oResponse)
    End Sub
    Public Sub RaiseResponsesCleared()
        MakeDirty()
        RaiseEvent ResponsesCleared()
    End Sub
    Public Sub RaiseSessionLoaded()
        RaiseEvent SessionLoaded()
    End Sub
    Public Sub RaiseVersionAdded(ByVal oversion As TTVersion)
        MakeDirty()
        RaiseEvent VersionAdded(oversion)
    End Sub
    Public Sub RaiseVersionChanged(ByVal oVersion As TTVersion)
        MakeDirty()
        RaiseEvent VersionChanged(oVersion)
    End Sub
    Public Sub RaiseVersionRemoved(ByVal oversion As TTVersion)
        MakeDirty()
        RaiseEvent VersionRemoved(oversion)
    End Sub
    Public Sub RaiseWarningMessage(ByVal iMessage As TTSessionCode, ByVal data As String)
        RaiseEvent WarningMessage(iMessage, data)
    End Sub
#End Region

#Region "Files and identity"
    ''' <summary>The session file's full name. Setting it also gives FileName's folder as working directory when none was set.</summary>
    Public Property FileName() As String
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as "", so the path properties can test for an empty name without
            ' null checks.
            _fileName = If(value, "")
        End Set
    End Property
    ''' <summary>The file name without folder and extension.</summary>
    Public Property PlainFileName() As String
        Get
            ' Example: C:\S\quiz.tt gives "quiz".
            If _fileName = "" Then Return ""
            Return IO.Path.GetFileNameWithoutExtension(_fileName)
        End Get
        Set(ByVal value As String)
            ' Keeps the folder and extension and swaps the base name. With FileName C:\S\quiz.tt,
            ' setting "exam" gives C:\S\exam.tt. With no FileName yet, the result is the bare name
            ' with no extension.
            _fileName = IO.Path.Combine(Path, If(value, "") & Extension)
        End Set
    End Property
    ''' <summary>The folder of FileName ("" without one).</summary>
    Public Property Path() As String
        Get
            If _fileName = "" Then Return ""
            ' GetDirectoryName returns Nothing for a root path, hence the fallback to "".
            Return If(IO.Path.GetDirectoryName(_fileName), "")
        End Get
        Set(ByVal value As String)
            ' Replaces the folder and keeps the file name. Setting a folder while FileName is
            ' empty yields just the folder path.
            _fileName = IO.Path.Combine(If(value, ""), IO.Path.GetFileName(_fileName))
        End Set
    End Property
    ''' <summary>The extension of FileName, with its dot.</summary>
    Public Property Extension() As String
        Get
            If _fileName = "" Then Return ""
            Return IO.Path.GetExtension(_fileName)
        End Get
        Set(ByVal value As String)
            Dim ext As String = If(value, "")
            ' A leading dot is added when missing, so "tt" and ".tt" both turn C:\S\quiz into
            ' C:\S\quiz.tt. An empty value passes Nothing to ChangeExtension, which strips the
            ' extension.
            If ext <> "" AndAlso Not ext.StartsWith(".") Then ext = "." & ext
            _fileName = IO.Path.ChangeExtension(_fileName, If(ext = "", Nothing, ext))
        End Set
    End Property
    ''' <summary>
    ''' The folder that holds the session's files (images), ending with a path separator so that a
    ''' file name can be appended; the file's folder, else the temp folder, when none was set.
    ''' </summary>
    Public Property WorkingDirectory() As String
        Get
            ' Falls back from the set directory to the session file's folder, then to the system
            ' temp folder. Example: with no directory set and FileName C:\S\quiz.tt, it returns
            ' C:\S\. ProcessHTMLForFullPath and ExtractQuestionList combine file names onto this
            ' value.
            Dim dir As String = _workingDirectory
            If dir = "" Then dir = Path
            If dir = "" Then dir = IO.Path.GetTempPath()
            If Not dir.EndsWith(IO.Path.DirectorySeparatorChar.ToString()) AndAlso Not dir.EndsWith(IO.Path.AltDirectorySeparatorChar.ToString()) Then
                dir &= IO.Path.DirectorySeparatorChar
            End If
            Return dir
        End Get
        Set(ByVal value As String)
            _workingDirectory = If(value, "")
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' Like the other string setters here, Nothing becomes "". Save then leaves the element
            ' out, because WriteElement skips empty values.
            _name = If(value, "")
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = If(value, "")
        End Set
    End Property
    Public Property ControlNumber() As String
        Get
            Return _controlNumber
        End Get
        Set(ByVal value As String)
            _controlNumber = If(value, "")
        End Set
    End Property
    Public Property CreationDate() As Date
        Get
            Return _creationDate
        End Get
        Set(ByVal value As Date)
            _creationDate = value
        End Set
    End Property
    Public Property SessionID() As System.Guid
        Get
            Return _sessionID
        End Get
        Set(ByVal value As System.Guid)
            _sessionID = value
        End Set
    End Property
    Public Property RepositoryID() As System.Guid
        Get
            Return _repositoryID
        End Get
        Set(ByVal value As System.Guid)
            _repositoryID = value
        End Set
    End Property
    Public Property SessionType() As TTSessionType
        Get
            Return _sessionType
        End Get
        Set(ByVal value As TTSessionType)
            _sessionType = value
        End Set
    End Property
    Public Property SourceID() As String
        Get
            Return _sourceID
        End Get
        Set(ByVal value As String)
            _sourceID = If(value, "")
        End Set
    End Property
    Public Property OperatingSystem() As String
        Get
            Return _operatingSystem
        End Get
        Set(ByVal value As String)
            _operatingSystem = If(value, "")
        End Set
    End Property
    Public Property OriginalVersion() As String
        Get
            Return _originalVersion
        End Get
        Set(ByVal value As String)
            _originalVersion = If(value, "")
        End Set
    End Property
    Public Property ProductName() As String
        Get
            Return _productName
        End Get
        Set(ByVal value As String)
            _productName = If(value, "")
        End Set
    End Property
    Public Property ProductVersion() As String
        Get
            Return _productVersion
        End Get
        Set(ByVal value As String)
            _productVersion = If(value, "")
        End Set
    End Property
    Public Property QuestionListDate() As Date
        Get
            Return _questionListDate
        End Get
        Set(ByVal value As Date)
            _questionListDate = value
        End Set
    End Property
    Public Property Template() As TTQuestionListTemplate
        Get
            Return _template
        End Get
        Set(ByVal value As TTQuestionListTemplate)
            _template = value
        End Set
    End Property
    Public Property History() As History
        Get
            Return _history
        End Get
        Set(ByVal value As History)
            _history = value
        End Set
    End Property
    Public Property MetaData() As TTSessionMetaData
        Get
            Return _metaData
        End Get
        Set(ByVal value As TTSessionMetaData)
            _metaData = value
        End Set
    End Property
    Public Property Anonymous() As Boolean
        Get
            Return _anonymous
        End Get
        Set(ByVal value As Boolean)
            _anonymous = value
        End Set
    End Property
    Public ReadOnly Property IsAnonymous() As Boolean
        Get
            Return _anonymous
        End Get
    End Property
    Public Property Simulated() As Boolean
        Get
            Return _simulated
        End Get
        Set(ByVal value As Boolean)
            _simulated = value
        End Set
    End Property
    Public Property Merged() As Boolean
        Get
            Return _merged
        End Get
        Set(ByVal value As Boolean)
            _merged = value
        End Set
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Return _isReadOnly
        End Get
        Set(ByVal value As Boolean)
            _isReadOnly = value
        End Set
    End Property
    Public Property AcceptNewDevices() As Boolean
        Get
            Return _acceptNewDevices
        End Get
        Set(ByVal value As Boolean)
            _acceptNewDevices = value
        End Set
    End Property
    Public Property WasSaved() As Boolean
        Get
            Return _wasSaved
        End Get
        Set(ByVal value As Boolean)
            _wasSaved = value
        End Set
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
    End Property
    Public Sub MakeDirty() Implements ITTQuestionList.MakeDirty
        Dim was As Boolean = _isDirty
        _isDirty = True
        If Not was Then RaiseEvent SaveState(True)
    End Sub
    Public ReadOnly Property IsAutoList() As Boolean
        Get
            Return _isAutoList
        End Get
    End Property
    ''' <summary>Marks the session as an automatic question list (questions made while polling); False if it already was one.</summary>
    Public Function MakeAutoList() As Boolean
        ' One-way within this class: only LoadProperties, reading the Auto property, sets
        ' _isAutoList otherwise.
        If _isAutoList Then Return False
        _isAutoList = True
        MakeDirty()
        Return True
    End Function
    ''' <summary>Makes the session and every question anonymous; False if it already was.</summary>
    Public Function MakeAnonymous() As Boolean
        If _anonymous Then Return False
        ' Each current question is told to become anonymous as well. Questions added later are not
        ' touched by this call, though LoadQuestions keeps an anonymous question's flag while the
        ' session is anonymous.
        _anonymous = True
        For Each q As TTQuestion In _questions
            q.MakeAnonymous()
        Next
        MakeDirty()
        Return True
    End Function
#End Region

#Region "Licence and seats"
    ''' <summary>Seats the host's licence check granted for this run (set by the host only).</summary>
    Public Property RuntimeSeatCount() As Integer
        Get
            Return _runtimeSeatCount
        End Get
        Set(ByVal value As Integer)
            ' Negative values are clamped to 0, so the runtime share of SeatCount is never
            ' negative.
            _runtimeSeatCount = Math.Max(0, value)
        End Set
    End Property
    ''' <summary>The seat count recorded in the session file; informative, it grants nothing.</summary>
    Public Property ActiveSeatCount() As Integer
        Get
            Return _activeSeatCount
        End Get
        Set(ByVal value As Integer)
            ' Clamped like RuntimeSeatCount. LoadProperties writes the field directly, so a file
            ' value bypasses this clamp.
            _activeSeatCount = Math.Max(0, value)
        End Set
    End Property
    ''' <summary>
    ''' The licensed seats: the runtime seats plus the participants given an instructor licence,
    ''' as far as the metadata's instructor seats (handed out from the instructor's licence) reach.
    ''' </summary>
    Public ReadOnly Property SeatCount() As Integer
        Get
            ' Removed instructor seats are not counted. Example: 10 runtime seats, 3 participants
            ' holding an instructor licence and 2 live instructor seats give 10 + min(3, 2) = 12.
            ' Without metadata, the instructor share is 0.
            Dim instructorSeats As Integer = 0
            If _metaData IsNot Nothing Then
                instructorSeats = _metaData.instructorSeatList.Where(Function(x) x.SeatType <> TTSessionMetaData.LicenseSeat.LicenseSeatType.Removed).Count()
            End If
            Return _runtimeSeatCount + Math.Min(_InstructorLicenses.Count, instructorSeats)
        End Get
    End Property
    ''' <summary>Results need no restriction when every responder has a seat.</summary>
    Public ReadOnly Property IgnoreResultRestrictions() As Boolean
        Get
            Return IgnoreResultsRestrictionsWithoutMarketType
        End Get
    End Property
    ''' <summary>The seat check alone: every responder has a seat.</summary>
    Public ReadOnly Property IgnoreResultsRestrictionsWithoutMarketType() As Boolean
        Get
            ' Example: 30 responders against 25 seats gives False. With no responders it is True,
            ' even with 0 seats.
            Return ResponderCount <= SeatCount
        End Get
    End Property
    ''' <summary>Invalid responses are kept (marked, worth nothing) only while new devices are accepted.</summary>
    Public ReadOnly Property AllowInvalidResponses() As Boolean
        Get
            Return _acceptNewDevices
        End Get
    End Property
    Public Sub SetInstructorLicense(ByVal participant As TTParticipant)
        ' Participants already listed, compared by reference, are ignored. The new key is one past
        ' the largest key present, so keys 0, 1 and 4 lead to 5, and an empty list starts at 0.
        If participant Is Nothing OrElse _InstructorLicenses.ContainsValue(participant) Then Return
        Dim k As Integer = If(_InstructorLicenses.Count = 0, 0, _InstructorLicenses.Keys.Max() + 1)
        _InstructorLicenses.Add(k, participant)
    End Sub
    Public Sub ClearInstructorLicenses()
        _InstructorLicenses.Clear()
    End Sub
    ''' <summary>Drops the instructor licences and asks the host (ApplyInstructorLicense) to apply them again.</summary>
    Public Sub ReapplyInstructorLicenses()
        ' Clearing before raising ApplyInstructorLicense means SeatCount counts no instructor
        ' licences until handlers call SetInstructorLicense again.
        ClearInstructorLicenses()
        RaiseApplyInstructorLicense()
    End Sub
#End Region

#Region "Questions (ITTQuestionList)"
    Public ReadOnly Property QuestionListType() As ITTQuestionList.TTQuestionListType Implements ITTQuestionList.QuestionListType
        Get
            Return ITTQuestionList.TTQuestionListType.Session
        End Get
    End Property
    ''' <summary>The session's own (master) list is named after the session.</summary>
    Public ReadOnly Property VersionName() As String Implements ITTQuestionList.Text
        Get
            Return _name
        End Get
    End Property
    Public ReadOnly Property IsMasterList() As Boolean Implements ITTQuestionList.IsMasterList
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property BaseSession() As TTSession Implements ITTQuestionList.BaseSession
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property Questions() As System.Collections.Generic.IEnumerable(Of TTQuestion)
        Get
            Return _questions
        End Get
    End Property
    Private ReadOnly Property TTQuestions() As System.Collections.Generic.IEnumerable(Of ITTQuestion) Implements ITTQuestionList.Questions
        Get
            ' Cast wraps the same list lazily, exposing the questions through the interface type.
            Return _questions.Cast(Of ITTQuestion)()
        End Get
    End Property
    Public ReadOnly Property Question(ByVal index As Integer) As TTQuestion
        Get
            ' Out-of-range indexes return Nothing instead of throwing, as do the index accessors
            ' for narratives, versions, groups, tags, ranking data and attendance.
            If index < 0 OrElse index >= _questions.Count Then Return Nothing
            Return _questions(index)
        End Get
    End Property
    ''' <summary>The question by its key (its GUID unless a key was given).</summary>
    Public ReadOnly Property Question(ByVal questionKey As String) As TTQuestion
        Get
            ' Tries the GUID-string lookup first and accepts a hit only if that question is still
            ' in the list. Otherwise it scans the list comparing each question's Key. A Nothing
            ' key returns Nothing.
            If questionKey Is Nothing Then Return Nothing
            Dim q As TTQuestion = Nothing
            If _questionsLookup.TryGetValue(questionKey, q) AndAlso _questions.Contains(q) Then Return q
            Return _questions.FirstOrDefault(Function(x) x.Key = questionKey)
        End Get
    End Property
    Private ReadOnly Property TTQuestion(ByVal index As Integer) As ITTQuestion Implements ITTQuestionList.Question
        Get
            Return Question(index)
        End Get
    End Property
    Private ReadOnly Property TTQuestion(ByVal key As String) As ITTQuestion Implements ITTQuestionList.Question
        Get
            Return Question(key)
        End Get
    End Property
    Public ReadOnly Property QuestionCount() As Integer Implements ITTQuestionList.QuestionCount
        Get
            Return _questions.Count
        End Get
    End Property
    Public ReadOnly Property QuestionCount(ByVal questionType As TTQuestionType) As Integer Implements ITTQuestionList.QuestionCount
        Get
            ' Filters by TPQuestionType on each call; QuestionCountByType forwards here.
            Return _questions.Where(Function(q) q.TPQuestionType = questionType).Count()
        End Get
    End Property
    Public ReadOnly Property QuestionCountByType(ByVal oType As TTQuestionType) As Integer
        Get
            Return QuestionCount(oType)
        End Get
    End Property
    ''' <summary>The most questions in the session or any of its versions.</summary>
    Public ReadOnly Property HighestQuestionCount() As Integer
        Get
            ' Example: 8 session questions and versions holding 10 and 6 give 10. Without versions
            ' it is the session's own count.
            Dim n As Integer = _questions.Count
            For Each v As TTVersion In _versionList
                n = Math.Max(n, v.QuestionCount)
            Next
            Return n
        End Get
    End Property
    Public ReadOnly Property LastQuestion() As TTQuestion
        Get
            Return If(_questions.Count = 0, Nothing, _questions(_questions.Count - 1))
        End Get
    End Property
    Public Property CurrentQuestion() As TTQuestion
        Get
            Return _currentQuestion
        End Get
        Set(ByVal value As TTQuestion)
            _currentQuestion = value
        End Set
    End Property
    Public Function ContainsQuestion(ByVal oQuestion As ITTQuestion) As Boolean Implements ITTQuestionList.ContainsQuestion
        If oQuestion Is Nothing Then Return False
        ' Looks up oQuestion.Base, not oQuestion itself, in the question list.
        Return _questions.Contains(oQuestion.Base)
    End Function
    Public Function IndexOf(ByVal oQuestion As TTQuestion) As Integer
        Return _questions.IndexOf(oQuestion)
    End Function
    Public Function FindQuestionByID(ByVal findID As Guid) As TTQuestion
        Return _questions.FirstOrDefault(Function(q) q.GUID = findID)
    End Function
    Public Function FindQuestionByRepollID(ByVal findID As Guid) As TTQuestion
        ' Linear scans returning the first match. Given a source question's GUID,
        ' FindQuestionByRepollID finds the first copy PollQuestion made of it.
        Return _questions.FirstOrDefault(Function(q) q.RepollGUID = findID)
    End Function

    Private Sub IndexQuestion(ByVal q As TTQuestion)
        ' Indexer assignment overwrites an existing entry, so when two questions share a GUID, the
        ' lookup points to the one indexed last.
        _questionsLookup(q.GUID.ToString()) = q
    End Sub
    Private Sub UnindexQuestion(ByVal q As TTQuestion)
        _questionsLookup.Remove(q.GUID.ToString())
    End Sub

    ''' <summary>A new question object of the class that serves the type (the question factory).</summary>
    Private Shared Function NewQuestion(ByVal questionType As TTQuestionType) As TTQuestion
        ' SingleResponse and MultiResponse share MultiChoiceQuestion, and only MultiResponse
        ' raises ResponseLimit to Integer.MaxValue; SingleResponse keeps the class default.
        ' M2MLegacy maps to the same class as M2M. Any type not listed, Unknown included, becomes
        ' UnknownQuestion, which LoadQuestions and CloneQuestion rely on.
        Select Case questionType
            Case TTQuestionType.SingleResponse, TTQuestionType.MultiResponse
                Dim mc As New MultiChoiceQuestion()
                If questionType = TTQuestionType.MultiResponse Then mc.ResponseLimit = Integer.MaxValue
                Return mc
            Case TTQuestionType.Matching : Return New MatchingQuestion()
            Case TTQuestionType.PriorityRanking : Return New PriorityRankingQuestion()
            Case TTQuestionType.M2M, TTQuestionType.M2MLegacy : Return New M2MQuestion()
            Case TTQuestionType.Numeric : Return New NumericResponseQuestion()
            Case TTQuestionType.ShortAnswer : Return New ShortAnswerQuestion()
            Case TTQuestionType.Essay : Return New EssayQuestion()
            Case TTQuestionType.HotSpot : Return New HotSpotQuestion()
            Case Else : Return New UnknownQuestion()
        End Select
    End Function

    Private Sub AttachQuestion(ByVal q As TTQuestion, ByVal index As Integer)
        ' Parent is set before insertion, so the question is bound to this session when
        ' QuestionAdded fires.
        q.Parent = Me
        ' An index below 0 or past the end appends, so -1 appends. With 5 questions, index 2 makes
        ' the new one the third.
        If index < 0 OrElse index > _questions.Count Then _questions.Add(q) Else _questions.Insert(index, q)
        IndexQuestion(q)
        RaiseQuestionAdded(q)
    End Sub

    ''' <summary>Adds a new question of the type at the end of the session and returns it (Nothing when read-only).</summary>
    Public Function AddQuestion(ByVal questionType As TTQuestionType) As TTQuestion
        ' Read-only sessions refuse new questions. AddQuestionFromTemplate inherits this through
        ' AddQuestion, and the copy and poll methods check the flag themselves.
        If _isReadOnly Then Return Nothing
        Dim q As TTQuestion = NewQuestion(questionType)
        AttachQuestion(q, -1)
        Return q
    End Function
    ''' <summary>Adds a question of the template's question type (multiple choice without a template).</summary>
    Public Function AddQuestionFromTemplate() As TTQuestion
        ' Without a template, the multiple-choice path below adds 4 blank answers and sets no
        ' countdown.
        If _template Is Nothing Then Return AddQuestionFromTemplate(TTQuestionListTemplate.TTExternalQuestionType.MultipleChoice)
        Return AddQuestionFromTemplate(_template.QuestionType)
    End Function
    ''' <summary>Adds a question for an outside tool's question type, with the template's choices and countdown.</summary>
    Public Function AddQuestionFromTemplate(ByVal questionTemplateType As TTQuestionListTemplate.TTExternalQuestionType) As TTQuestion
        Dim type As TTQuestionType
        Select Case questionTemplateType
            ' True/false maps to a single-response question. Any external type without a case here
            ' becomes Unknown, and so an UnknownQuestion.
            Case TTQuestionListTemplate.TTExternalQuestionType.MultipleChoice, TTQuestionListTemplate.TTExternalQuestionType.TrueFalse
                type = TTQuestionType.SingleResponse
            Case TTQuestionListTemplate.TTExternalQuestionType.MultipleResponse : type = TTQuestionType.MultiResponse
            Case TTQuestionListTemplate.TTExternalQuestionType.ShortAnswer : type = TTQuestionType.ShortAnswer
            Case TTQuestionListTemplate.TTExternalQuestionType.Essay : type = TTQuestionType.Essay
            Case TTQuestionListTemplate.TTExternalQuestionType.Matching : type = TTQuestionType.Matching
            Case TTQuestionListTemplate.TTExternalQuestionType.NumericResponse : type = TTQuestionType.Numeric
            Case Else : type = TTQuestionType.Unknown
        End Select
        Dim q As TTQuestion = AddQuestion(type)
        If q Is Nothing Then Return Nothing
        Dim mc As MultiChoiceQuestion = TryCast(q, MultiChoiceQuestion)
        If mc IsNot Nothing Then
            ' True/false questions get the TrueFalse flag instead of blank answers. Other
            ' multiple-choice questions get NumberOfChoices empty answers, or 4 without a
            ' template.
            If questionTemplateType = TTQuestionListTemplate.TTExternalQuestionType.TrueFalse Then
                mc.TrueFalse = True
            Else
                Dim choices As Integer = If(_template Is Nothing, 4, _template.NumberOfChoices)
                For i As Integer = 1 To choices
                    mc.AddAnswer("")
                Next
            End If
        End If
        If _template IsNot Nothing Then
            Dim seconds As Integer = _template.CountdownTimer
            ' A countdown of 0 or less leaves the question's timer settings as NewQuestion made
            ' them.
            If seconds > 0 Then
                q.CountdownTime = seconds
                q.CountdownTimer = True
            End If
        End If
        Return q
    End Function
    ''' <summary>Adds a copy of the question (new GUID, no responses) after the last question.</summary>
    Public Function CopyQuestion(ByVal oSource As TTQuestion) As TTQuestion
        If oSource Is Nothing OrElse _isReadOnly Then Return Nothing
        ' The clone has no responses. A new GUID and a cleared Key make it distinct for
        ' Question(key) and FindQuestionByID.
        Dim q As TTQuestion = CloneQuestion(oSource, False)
        q.GUID = Guid.NewGuid()
        q.Key = Nothing
        AttachQuestion(q, -1)
        Return q
    End Function
    ''' <summary>Adds an exact copy of the question, GUID and responses included.</summary>
    Public Function ExactCopyQuestion(ByVal oSource As TTQuestion) As TTQuestion
        If oSource Is Nothing OrElse _isReadOnly Then Return Nothing
        ' Keeps GUID, Key and responses, so the copy shares its GUID with the source.
        ' FindQuestionByID returns whichever comes first in the list, while the GUID lookup now
        ' points to the copy.
        Dim q As TTQuestion = CloneQuestion(oSource, True)
        AttachQuestion(q, -1)
        Return q
    End Function
    ''' <summary>
    ''' Polls the question again: a copy without responses, inserted after the source, whose
    ''' RepollGUID names the source question.
    ''' </summary>
    Public Function PollQuestion(ByVal oSource As TTQuestion) As TTQuestion
        If oSource Is Nothing OrElse _isReadOnly Then Return Nothing
        Dim q As TTQuestion = CloneQuestion(oSource, False)
        q.GUID = Guid.NewGuid()
        q.Key = Nothing
        ' RepollGUID links back to the source for FindQuestionByRepollID. The copy goes right
        ' after the source, so a source at index 3 puts it at 4. A source not in this session
        ' leads to appending.
        q.RepollGUID = oSource.GUID
        Dim at As Integer = _questions.IndexOf(oSource)
        AttachQuestion(q, If(at < 0, -1, at + 1))
        Return q
    End Function
    ''' <summary>A copy through the question's own Save/Load (with responses when withResponses).</summary>
    Private Function CloneQuestion(ByVal oSource As TTQuestion, ByVal withResponses As Boolean) As TTQuestion
        ' Round-trips the question through its own XML. The second argument of Save is the
        ' question-list flag that leaves out responses, so Not withResponses selects them. The
        ' clone is neither indexed nor added here; callers do that through AttachQuestion.
        Dim sb As New StringBuilder()
        Dim w As XmlWriter = XmlWriter.Create(sb, New XmlWriterSettings() With {.OmitXmlDeclaration = True})
        oSource.Save(w, Not withResponses)
        w.Flush()
        w.Close()
        ' The class comes from the source's type, so Load reads into the same kind of question.
        ' Parent is set before Load, as LoadQuestions also does.
        Dim q As TTQuestion = NewQuestion(oSource.TPQuestionType)
        q.Parent = Me
        Dim r As XmlReader = XmlReader.Create(New StringReader(sb.ToString()))
        ' MoveToContent positions the reader on the question element that Save wrote, skipping
        ' anything before it.
        r.MoveToContent()
        q.Load(r)
        Return q
    End Function
    Public Sub MoveQuestion(ByVal originalIndex As Integer, ByVal newIndex As Integer) Implements ITTQuestionList.MoveQuestion
        ' newIndex is the position after removal: moving 0 to 2 in A B C D gives B C A D.
        ' Out-of-range indexes throw from List. Only MakeDirty follows, with no question event.
        If originalIndex = newIndex Then Return
        Dim q As TTQuestion = _questions(originalIndex)
        _questions.RemoveAt(originalIndex)
        _questions.Insert(newIndex, q)
        MakeDirty()
    End Sub
    Public Function RemoveLastQuestion() As Boolean
        If _questions.Count = 0 OrElse _isReadOnly Then Return False
        ' Goes through RaiseQuestionRemoved, so groups, versions and the current question are
        ' cleaned up and QuestionRemoved fires.
        RaiseQuestionRemoved(_questions(_questions.Count - 1))
        Return True
    End Function
#End Region

#Region "Narratives"
    Private Shared Function NarrativeKey(ByVal n As TTNarrative) As String
        ' The GUID's string form keys _narrativesLookup and must match the key FindNarrative
        ' builds with Guid.ToString.
        Return n.GUID.ToString()
    End Function
    Public ReadOnly Property Narratives() As System.Collections.Generic.List(Of TTNarrative) Implements ITTQuestionList.Narratives
        Get
            Return _narratives
        End Get
    End Property
    Public ReadOnly Property Narratives(ByVal index As Integer) As TTNarrative Implements ITTQuestionList.Narratives
        Get
            If index < 0 OrElse index >= _narratives.Count Then Return Nothing
            Return _narratives(index)
        End Get
    End Property
    Public ReadOnly Property NarrativeCount() As Integer
        Get
            Return _narratives.Count
        End Get
    End Property
    Public Property CurrentNarrative() As TTNarrative
        Get
            Return _currentNarrative
        End Get
        Set(ByVal value As TTNarrative)
            _currentNarrative = value
        End Set
    End Property
    Public Sub AddNarrative(ByVal narrative As TTNarrative)
        ' Duplicates are detected by reference only. A different object with the same GUID is
        ' still added and replaces the lookup entry, so FindNarrative then returns the later one.
        If narrative Is Nothing OrElse _narratives.Contains(narrative) Then Return
        _narratives.Add(narrative)
        _narrativesLookup(NarrativeKey(narrative)) = narrative
        MakeDirty()
    End Sub
    Public Sub RemoveNarrative(ByVal narrative As TTNarrative)
        ' Remove's result gates the rest, so removing a narrative not in the list changes nothing
        ' and does not mark the session dirty.
        If narrative Is Nothing OrElse Not _narratives.Remove(narrative) Then Return
        _narrativesLookup.Remove(NarrativeKey(narrative))
        If _currentNarrative Is narrative Then _currentNarrative = Nothing
        MakeDirty()
    End Sub
    Public Function FindNarrative(ByVal narrativeKey As System.Guid) As TTNarrative
        Dim n As TTNarrative = Nothing
        If _narrativesLookup.TryGetValue(narrativeKey.ToString(), n) Then Return n
        Return Nothing
    End Function
    ''' <summary>Adds a copy of the narrative (title, text and HTML) under a new GUID.</summary>
    Public Function CopyNarrative(ByVal oSource As TTNarrative) As TTNarrative
        If oSource Is Nothing Then Return Nothing
        ' Copies only title, text and HTML; other narrative data keeps TTNarrative's defaults. The
        ' new GUID gives the copy its own lookup entry.
        Dim copy As New TTNarrative()
        copy.Title = oSource.Title
        copy.Text = oSource.Text
        copy.HTML = oSource.HTML
        copy.GUID = Guid.NewGuid()
        AddNarrative(copy)
        Return copy
    End Function
#End Region

#Region "Versions"
    Public ReadOnly Property Versions() As IEnumerable(Of TTVersion)
        Get
            Return _versionList
        End Get
    End Property
    Public ReadOnly Property Version(ByVal index As Integer) As TTVersion
        Get
            If index < 0 OrElse index >= _versionList.Count Then Return Nothing
            Return _versionList(index)
        End Get
    End Property
    Public ReadOnly Property Version(ByVal versionID As String) As TTVersion
        Get
            Dim v As TTVersion = Nothing
            ' Versions are found by code through the map. A Nothing code returns Nothing instead
            ' of reaching TryGetValue, which would throw.
            If versionID IsNot Nothing AndAlso _versions.TryGetValue(versionID, v) Then Return v
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property VersionCount() As Integer
        Get
            Return _versionList.Count
        End Get
    End Property
    Public ReadOnly Property HasVersions() As Boolean
        Get
            Return _versionList.Count > 0
        End Get
    End Property
    Public ReadOnly Property ContainsVersion(ByVal versionCode As String) As Boolean
        Get
            Return versionCode IsNot Nothing AndAlso _versions.ContainsKey(versionCode)
        End Get
    End Property
    ''' <summary>Versions that at least one responder answered.</summary>
    Public ReadOnly Property RespondedVersionCount() As Integer
        Get
            ' Asks each version for HasResponses on every call.
            Return _versionList.Where(Function(v) v.HasResponses).Count()
        End Get
    End Property
    Private Function NewVersion(ByVal code As String) As TTVersion
        Return New TTVersion(Me, code)
    End Function
    ''' <summary>Adds an empty version under the code; Nothing when the code is empty or taken.</summary>
    Public Function AddVersion(ByVal versionID As String) As TTVersion
        ' The map and the list get the same object before VersionAdded fires. An empty or
        ' duplicate code returns Nothing without an event.
        If String.IsNullOrEmpty(versionID) OrElse _versions.ContainsKey(versionID) Then Return Nothing
        Dim v As TTVersion = NewVersion(versionID)
        _versions.Add(versionID, v)
        _versionList.Add(v)
        RaiseVersionAdded(v)
        Return v
    End Function
    ''' <summary>
    ''' Removes the version; with bRemoveUniqueQuestions also the session's questions that no other
    ''' version holds. False when the version is not the session's.
    ''' </summary>
    Public Function RemoveVersion(ByVal oVersion As TTVersion, ByVal bRemoveUniqueQuestions As Boolean) As Boolean
        ' The version leaves the list first, so the later check over _versionList sees only the
        ' remaining versions. Responders on this version have their version cleared.
        If oVersion Is Nothing OrElse Not _versionList.Remove(oVersion) Then Return False
        _versions.Remove(oVersion.Code)
        For Each r As TTResponder In _responders.Values
            If r.Version Is oVersion Then r.ClearVersion()
        Next
        If bRemoveUniqueQuestions Then
            ' Iterates a snapshot because RaiseQuestionRemoved shrinks the list. Example: with
            ' versions A and B, removing A removes the questions in A that B lacks; questions in
            ' neither version stay.
            For Each q As TTQuestion In _questions.ToList()
                If oVersion.ContainsQuestion(q) AndAlso Not _versionList.Any(Function(v) v.ContainsQuestion(q)) Then RaiseQuestionRemoved(q)
            Next
        End If
        RaiseVersionRemoved(oVersion)
        Return True
    End Function
    ''' <summary>Gives the version a new code; False when the code is empty or taken by another version.</summary>
    Public Function RenameVersion(ByVal oVersion As TTVersion, ByVal sCode As String) As Boolean
        If oVersion Is Nothing OrElse String.IsNullOrEmpty(sCode) OrElse Not _versionList.Contains(oVersion) Then Return False
        ' Renaming to the code the version already has returns True without change. A code owned
        ' by another version returns False.
        If _versions.ContainsKey(sCode) Then Return _versions(sCode) Is oVersion
        _versions.Remove(oVersion.Code)
        oVersion.Code = sCode
        _versions.Add(sCode, oVersion)
        RaiseVersionChanged(oVersion)
        Return True
    End Function
    ''' <summary>Puts the new version in the old one's place under the code.</summary>
    Public Function ReplaceVersion(ByVal oOldVersion As TTVersion, ByVal oNewVersion As TTVersion, ByVal sCode As String) As Boolean
        If oOldVersion Is Nothing OrElse oNewVersion Is Nothing OrElse String.IsNullOrEmpty(sCode) Then Return False
        Dim at As Integer = _versionList.IndexOf(oOldVersion)
        If at < 0 Then Return False
        If _versions.ContainsKey(sCode) AndAlso _versions(sCode) IsNot oOldVersion Then Return False
        ' The old code's entry is removed before the new one is set, so sCode may equal the old
        ' code. The new version takes the old one's list slot. VersionChanged fires for the new
        ' object; VersionRemoved and VersionAdded are not raised.
        _versions.Remove(oOldVersion.Code)
        oNewVersion.Code = sCode
        _versionList(at) = oNewVersion
        _versions(sCode) = oNewVersion
        RaiseVersionChanged(oNewVersion)
        Return True
    End Function
#End Region

#Region "Groups, tags, ranking data, question list source"
    Public ReadOnly Property Groups() As System.Collections.Generic.IEnumerable(Of TTQuestionGroup)
        Get
            Return _groups
        End Get
    End Property
    Public ReadOnly Property Group(ByVal index As Integer) As TTQuestionGroup
        Get
            If index < 0 OrElse index >= _groups.Count Then Return Nothing
            Return _groups(index)
        End Get
    End Property
    Public ReadOnly Property GroupCount() As Integer
        Get
            Return _groups.Count
        End Get
    End Property
    Public Function AddGroup() As TTQuestionGroup
        Dim g As New TTQuestionGroup(Me)
        ' Each group made here gets a new GUID; loaded groups keep whatever ID their own Load
        ' sets.
        g.ID = Guid.NewGuid()
        _groups.Add(g)
        MakeDirty()
        Return g
    End Function
    ''' <summary>Removes the group; its questions leave it.</summary>
    Public Sub RemoveGroup(ByVal oGroup As TTQuestionGroup)
        If oGroup Is Nothing OrElse Not _groups.Remove(oGroup) Then Return
        ' Questions still pointing at the group lose the reference, so no question refers to a
        ' group that has left the session.
        For Each q As TTQuestion In _questions
            If q.Group Is oGroup Then q.Group = Nothing
        Next
        MakeDirty()
    End Sub

    Public ReadOnly Property Tags() As System.Collections.Generic.IEnumerable(Of String)
        Get
            Return _tags
        End Get
    End Property
    Public ReadOnly Property Tag(ByVal index As Integer) As String
        Get
            If index < 0 OrElse index >= _tags.Count Then Return Nothing
            Return _tags(index)
        End Get
    End Property
    Public ReadOnly Property HasTag(ByVal filter As String) As Boolean
        Get
            ' Matching ignores case, so HasTag("math") finds "Math". A Nothing filter returns
            ' False.
            Return filter IsNot Nothing AndAlso _tags.Any(Function(t) String.Equals(t, filter, StringComparison.OrdinalIgnoreCase))
        End Get
    End Property
    ''' <summary>All tags joined by the delimiter (", " when none is given).</summary>
    Public ReadOnly Property AllTags(ByVal delimiter As String) As String
        Get
            ' Only Nothing selects ", "; an empty delimiter joins the tags with nothing between
            ' them.
            Return String.Join(If(delimiter, ", "), _tags)
        End Get
    End Property
    Public Sub AddTag(ByVal sTag As String)
        ' Tags are trimmed and kept once regardless of case: " Math " followed by "math" leaves
        ' only "Math". Blank or whitespace-only tags are ignored.
        If String.IsNullOrWhiteSpace(sTag) OrElse HasTag(sTag.Trim()) Then Return
        _tags.Add(sTag.Trim())
        MakeDirty()
    End Sub
    Public Sub RemoveTag(ByVal sTag As String)
        ' Compares without trimming, ignoring case. The session is marked dirty only when
        ' something was removed.
        If _tags.RemoveAll(Function(t) String.Equals(t, sTag, StringComparison.OrdinalIgnoreCase)) > 0 Then MakeDirty()
    End Sub
    Public Sub ClearTags()
        If _tags.Count = 0 Then Return
        _tags.Clear()
        MakeDirty()
    End Sub
    ''' <summary>Replaces the tags by those in the text, split at the delimiter (comma when none is given).</summary>
    Public Sub SetTags(ByVal sNewTags As String, ByVal sDelimiter As String)
        ' Clears before parsing, so an empty text removes all tags. Each piece goes through
        ' AddTag, which trims it and drops duplicates: "a, b,,A" gives a and b. The session is
        ' marked dirty even when nothing changed.
        _tags.Clear()
        If Not String.IsNullOrEmpty(sNewTags) Then
            For Each t As String In sNewTags.Split(New String() {If(String.IsNullOrEmpty(sDelimiter), ",", sDelimiter)}, StringSplitOptions.RemoveEmptyEntries)
                AddTag(t)
            Next
        End If
        MakeDirty()
    End Sub

    Private Shared Function RankingID(ByVal d As TTRankingData) As Guid
        Return d.ID
    End Function
    Public ReadOnly Property RankingData(ByVal index As Integer) As TTRankingData
        Get
            If index < 0 OrElse index >= _rankingDatas.Count Then Return Nothing
            ' SortedList.Values is ordered by key, so index 0 is the lowest GUID, not the first
            ' added.
            Return _rankingDatas.Values(index)
        End Get
    End Property
    ''' <summary>Adds the ranking data under its GUID; False when that GUID is already there.</summary>
    Public Function AddRankingData(ByVal oData As TTRankingData) As Boolean
        If oData Is Nothing Then Return False
        Dim id As Guid = RankingID(oData)
        ' An ID already present is refused, never replaced.
        If _rankingDatas.ContainsKey(id) Then Return False
        _rankingDatas.Add(id, oData)
        MakeDirty()
        Return True
    End Function
    Public Function FetchRankingData(ByVal id As System.Guid) As TTRankingData
        Dim d As TTRankingData = Nothing
        If _rankingDatas.TryGetValue(id, d) Then Return d
        Return Nothing
    End Function
    Public Function RemoveRankingData(ByVal id As System.Guid) As Boolean
        If Not _rankingDatas.Remove(id) Then Return False
        MakeDirty()
        Return True
    End Function

    Public Property QuestionListSource(ByVal sourceName As String) As String
        Get
            Dim v As String = Nothing
            ' A missing source name and a Nothing name both read as "".
            If sourceName IsNot Nothing AndAlso _questionListSource.TryGetValue(sourceName, v) Then Return v
            Return ""
        End Get
        Set(ByVal value As String)
            If sourceName Is Nothing Then Return
            ' Assigning Nothing removes the entry, so a later read returns "" again. A Nothing
            ' source name is ignored and leaves the session clean.
            If value Is Nothing Then _questionListSource.Remove(sourceName) Else _questionListSource(sourceName) = value
            MakeDirty()
        End Set
    End Property
    Public Function CopyQuestionListSource() As SortedList(Of String, String)
        ' Returns a copy, so changing the returned list leaves the session untouched.
        Return New SortedList(Of String, String)(_questionListSource)
    End Function
    Public Sub SetQuestionListSource(ByVal questionListSourceData As SortedList(Of String, String))
        ' Replaces everything; passing Nothing empties the sources.
        _questionListSource.Clear()
        If questionListSourceData IsNot Nothing Then
            For Each kv As KeyValuePair(Of String, String) In questionListSourceData
                _questionListSource(kv.Key) = kv.Value
            Next
        End If
        MakeDirty()
    End Sub
#End Region

#Region "Participants and responders"
    Public ReadOnly Property ParticipantList() As TTParticipantList
        Get
            Return _participantList
        End Get
    End Property
    Public ReadOnly Property Participants() As IEnumerable(Of TTParticipant) Implements ITTQuestionList.Participants
        Get
            ' The participant members forward to the current TTParticipantList. After
            ' ApplyParticipantList or Load swaps the list, they read the new one.
            Return _participantList.Participants
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal index As Integer) As TTParticipant Implements ITTQuestionList.Participant
        Get
            Return _participantList.Participants(index)
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal deviceID As String) As TTParticipant Implements ITTQuestionList.Participant
        Get
            Return _participantList.Participants(deviceID)
        End Get
    End Property
    Public ReadOnly Property ParticipantCount() As Integer Implements ITTQuestionList.ParticipantCount
        Get
            Return _participantList.Count
        End Get
    End Property
    ''' <summary>Participants one of whose devices joined the session as a responder.</summary>
    Public ReadOnly Property ActiveParticipants() As IEnumerable(Of TTParticipant) Implements ITTQuestionList.ActiveParticipants
        Get
            ' ToList makes the result a snapshot of IsActive at call time. ActiveParticipantsCount
            ' and InactiveParticipants build a new snapshot on each call.
            Return Participants.Where(Function(p) p.IsActive).ToList()
        End Get
    End Property
    Public ReadOnly Property ActiveParticipantsCount() As Integer Implements ITTQuestionList.ActiveParticipantsCount
        Get
            Return ActiveParticipants.Count()
        End Get
    End Property
    Public ReadOnly Property InactiveParticipants() As IEnumerable(Of TTParticipant)
        Get
            ' Membership is checked against the snapshot by reference; each Contains is a linear
            ' search.
            Dim active As List(Of TTParticipant) = ActiveParticipants.ToList()
            Return Participants.Where(Function(p) Not active.Contains(p)).ToList()
        End Get
    End Property
    Public ReadOnly Property Responders() As IEnumerable(Of TTResponder)
        Get
            Return _responders.Values
        End Get
    End Property
    Public ReadOnly Property Responder(ByVal deviceID As String) As TTResponder
        Get
            Dim r As TTResponder = Nothing
            ' Looks up the exact device ID key; Nothing returns Nothing.
            If deviceID IsNot Nothing AndAlso _responders.TryGetValue(deviceID, r) Then Return r
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property ResponderCount() As Integer
        Get
            Return _responders.Count
        End Get
    End Property
    Public Function AddResponder(ByVal sDeviceID As String) As TTResponder
        ' Without user data, an existing responder's stored names stay as they are.
        Return InternalAddResponder(sDeviceID, False, Nothing, Nothing, Nothing, Nothing)
    End Function
    Public Function AddResponder(ByVal sDeviceID As String, ByVal sFirstName As String, ByVal sLastName As String, ByVal sUserId As String, ByVal email As String) As TTResponder
        Return InternalAddResponder(sDeviceID, True, sFirstName, sLastName, sUserId, email)
    End Function
    ''' <summary>
    ''' The device's responder, made when new (Nothing for an empty ID, for a new device while new
    ''' devices are not accepted, or for a device off an enforced participant list); user data is
    ''' stored when given.
    ''' </summary>
    Public Function InternalAddResponder(ByVal addId As String, ByVal hasUserData As Boolean, ByVal firstname As String, ByVal lastname As String, ByVal userid As String, ByVal email As String) As TTResponder
        ' An existing responder is returned even while new devices are refused, and any given user
        ' data is applied to it. A new responder needs new devices to be accepted and, under an
        ' enforced participant list, a participant with this device. LoadResponders lifts only the
        ' first condition, and only while it runs.
        If String.IsNullOrEmpty(addId) Then Return Nothing
        Dim r As TTResponder = Responder(addId)
        If r Is Nothing Then
            If Not _acceptNewDevices Then Return Nothing
            If _participantList.EnforceParticipantList AndAlso _participantList.Participants(addId) Is Nothing Then Return Nothing
            r = New TTResponder(Me, addId)
            _responders.Add(addId, r)
            MakeDirty()
        End If
        If hasUserData Then r.AddUserData(firstname, lastname, userid, email)
        Return r
    End Function
    ''' <summary>Removes the responder and the device's responses.</summary>
    Public Function RemoveResponder(ByVal removeId As String) As Boolean
        ' Removes the device's responses from every question too. Attendance marks, events and
        ' feedback that name the device are left as they are.
        If removeId Is Nothing OrElse Not _responders.Remove(removeId) Then Return False
        For Each q As TTQuestion In _questions
            q.RemoveResponse(removeId)
        Next
        MakeDirty()
        Return True
    End Function
    Public Sub ClearResponders()
        ' Only the responder records go. Responses on the questions remain; ClearResponses removes
        ' those separately.
        _responders.Clear()
        _unassignedAnonymousResponders.Clear()
        MakeDirty()
    End Sub
    Public Sub ClearResponses()
        ' Responders remain; each question's responses are cleared, then a single ResponsesCleared
        ' event fires.
        For Each q As TTQuestion In _questions
            q.ClearResponses()
        Next
        RaiseResponsesCleared()
    End Sub
    ''' <summary>Responders that have finished their test.</summary>
    Public ReadOnly Property CompletedTests() As Integer
        Get
            Return _responders.Values.Where(Function(r) r.TestState = TTResponder.TTTestState.Finalized).Count()
        End Get
    End Property

    ''' <summary>Applies the participant list (see InternalApplyParticipantList) and tells the watchers.</summary>
    Public Function ApplyParticipantList(ByVal newParticipantList As TTParticipantList, ByVal matchList As SortedList(Of String, String), ByVal ignoreResponderInfo As Boolean) As Boolean
        ' ParticipantListChanged fires only on success, after the new list is in place and
        ' responses have been merged.
        Dim ok As Boolean = InternalApplyParticipantList(newParticipantList, matchList, ignoreResponderInfo)
        If ok Then RaiseParticipantListChanged()
        Return ok
    End Function
    ''' <summary>
    ''' Makes the list the session's participant list. matchList maps old device IDs to new ones:
    ''' their responses move to the new device. Each responder's participant info is refreshed
    ''' from the list unless ignoreResponderInfo. False when no list is given.
    ''' </summary>
    Public Function InternalApplyParticipantList(ByVal newParticipantList As TTParticipantList, ByVal matchList As SortedList(Of String, String), ByVal ignoreResponderInfo As Boolean) As Boolean
        If newParticipantList Is Nothing Then Return False
        ' The list is adopted as given and pointed back at this session. Each matchList pair moves
        ' responses from the key device to the value device through MergeResponses, and pairs
        ' mapping a device to itself are skipped. Example: A1 → B7 moves A1's responses to B7 and
        ' drops A1's responder.
        _participantList = newParticipantList
        _participantList.Session = Me
        If matchList IsNot Nothing Then
            For Each kv As KeyValuePair(Of String, String) In matchList
                If kv.Key <> kv.Value Then MergeResponses(kv.Key, kv.Value)
            Next
        End If
        If Not ignoreResponderInfo Then
            For Each r As TTResponder In _responders.Values
                ' Each responder's UpdateParticipantInfo is called against the new list; with
                ' ignoreResponderInfo the call is skipped.
                r.UpdateParticipantInfo(False)
            Next
        End If
        MakeDirty()
        Return True
    End Function
    Public Sub RemoveParticipantList()
        ' An empty list bound to this session replaces the old one, and each responder's
        ' UpdateParticipantInfo is then called against it.
        _participantList = New TTParticipantList(Me)
        For Each r As TTResponder In _responders.Values
            r.UpdateParticipantInfo(False)
        Next
        RaiseParticipantListChanged()
    End Sub
#End Region

#Region "Attendance and feedback"
    Public Function AddAttendance() As TTAttendance
        ' Each poll is created bound to this session and appended; Attendance(index) returns
        ' Nothing for an index out of range.
        Dim a As New TTAttendance(Me)
        _attendance.Add(a)
        MakeDirty()
        Return a
    End Function
    Public Function Attendance(ByVal Index As Integer) As TTAttendance
        If Index < 0 OrElse Index >= _attendance.Count Then Return Nothing
        Return _attendance(Index)
    End Function
    Public Function AttendanceCount() As Integer
        Return _attendance.Count
    End Function
    Public Function AttendanceList() As System.Collections.Generic.IEnumerable(Of TTAttendance)
        Return _attendance
    End Function

    Public ReadOnly Property UserFeedBack() As IEnumerable(Of TTMessage)
        Get
            Return _userFeedBack
        End Get
    End Property
    ''' <summary>Feedback received since the count was last reset.</summary>
    Public ReadOnly Property UserSubmittedFeedbackCount() As Integer
        Get
            Return _feedbackCount
        End Get
    End Property
    Public Sub AddFeedback(ByVal message As TTMessage)
        If message Is Nothing Then Return
        _userFeedBack.Add(message)
        ' _feedbackCount counts only calls to this method since the last reset. Load restarts it
        ' at 0 although it reads messages. ResetUserFeedback zeroes it without touching the
        ' messages or the dirty flag.
        _feedbackCount += 1
        MakeDirty()
        RaiseFeedbackAdded(message)
    End Sub
    Public Sub ClearUserFeedback()
        _userFeedBack.Clear()
        _feedbackCount = 0
        MakeDirty()
    End Sub
    Public Sub ResetUserFeedback()
        _feedbackCount = 0
    End Sub
    ''' <summary>Adds a session or participant event to its list, in time order.</summary>
    Public Sub AddEvent(ByRef newEvent As ITTEvent)
        ' newEvent is ByRef but never reassigned. The whole list is re-sorted on each add, and
        ' List.Sort is not stable, so events with equal TimeStamps may change their relative
        ' order. Other ITTEvent types are ignored and leave the dirty flag alone.
        If TypeOf newEvent Is TTSessionEvent Then
            TTSessionEvents.Add(CType(newEvent, TTSessionEvent))
            TTSessionEvents.Sort(Function(a, b) a.TimeStamp.CompareTo(b.TimeStamp))
        ElseIf TypeOf newEvent Is TTParticipantEvent Then
            TTParticipantEvents.Add(CType(newEvent, TTParticipantEvent))
            TTParticipantEvents.Sort(Function(a, b) a.TimeStamp.CompareTo(b.TimeStamp))
        Else
            Return
        End If
        MakeDirty()
    End Sub
#End Region

#Region "Scores"
    Private Function ResponseCountOf(ByVal deviceID As String) As Integer
        ' Counts questions with any response from the device, invalid ones included. The
        ' leaderboard filter and Clean rely on this count.
        Return _questions.Where(Function(q) q.Responses(deviceID) IsNot Nothing).Count()
    End Function
    ''' <summary>The device's points over all questions (or one question).</summary>
    Private Function PointsOf(ByVal deviceID As String, ByVal specificQuestion As TTQuestion) As Double
        ' Invalid responses add nothing: valid responses worth 2 and 3 plus an invalid one worth 5
        ' give 5. Passing a question limits the sum to that question.
        Dim total As Double = 0
        For Each q As TTQuestion In If(specificQuestion Is Nothing, _questions, New List(Of TTQuestion) From {specificQuestion})
            Dim r As TTResponse = q.Responses(deviceID)
            If r IsNot Nothing AndAlso Not r.Invalid Then total += r.Points
        Next
        Return total
    End Function
    ''' <summary>A participant's score over the session, or on one question.</summary>
    Private Shared Function ParticipantPoints(ByVal p As TTParticipant, ByVal specificQuestion As TTQuestion) As Double
        ' Delegates to the participant's own Score, so results follow TTParticipant's scoring, not
        ' PointsOf's per-device sum.
        Return If(specificQuestion Is Nothing, p.Score(), p.Score(specificQuestion))
    End Function
    ''' <summary>The questions' points (their MaxPoints together).</summary>
    Public ReadOnly Property TotalPoints() As Double
        Get
            ' Sums each question's MaxPoints; an empty session totals 0.
            Return _questions.Sum(Function(q) q.MaxPoints)
        End Get
    End Property
    ''' <summary>Points for performance: the metadata's override when set, else the questions' total points.</summary>
    Public ReadOnly Property PerformancePoints() As Double
        Get
            ' Example: an overridden value of 50 wins over questions totalling 40. Without
            ' metadata or an override, the 40 is used.
            If _metaData IsNot Nothing AndAlso _metaData.IsOverriden Then Return _metaData.Points
            Return TotalPoints
        End Get
    End Property
    Public ReadOnly Property ParticipationPoints() As Double
        Get
            If _metaData Is Nothing Then Return 0
            Return _metaData.ParticipationPoints
        End Get
    End Property
    Public ReadOnly Property CalculatedPoints() As Double
        Get
            ' Example: 40 performance points plus 10 participation points give 50. Without
            ' metadata the participation part is 0.
            Return PerformancePoints + ParticipationPoints
        End Get
    End Property
    ''' <summary>The responders' average points.</summary>
    Public ReadOnly Property AverageCalculatedScore() As Double
        Get
            ' Averages over every responder, including those without valid responses, which pull
            ' the average down. With no responders it returns 0 before Average could throw.
            If _responders.Count = 0 Then Return 0
            Return _responders.Keys.Average(Function(id) PointsOf(id, Nothing))
        End Get
    End Property
    ''' <summary>The responders' average points as a percentage of the total points.</summary>
    Public ReadOnly Property AverageScore() As Double Implements ITTQuestionList.AverageScore
        Get
            ' Example: total points 20 and an average of 15 give 75. A total of 0 or less returns
            ' 0 instead of dividing.
            Dim total As Double = TotalPoints
            If total <= 0 Then Return 0
            Return AverageCalculatedScore / total * 100.0
        End Get
    End Property
    Public ReadOnly Property AverageResponseCountPerResponder() As Double
        Get
            If _responders.Count = 0 Then Return 0
            ' Example: three questions with 10, 8 and 6 responses and 10 responders give 2.4. The
            ' / operator yields a Double.
            Return _questions.Sum(Function(q) q.ResponseCount) / CDbl(_responders.Count)
        End Get
    End Property
    ''' <summary>The most responses any question received.</summary>
    Public ReadOnly Property HighestResponseCount() As Double
        Get
            If _questions.Count = 0 Then Return 0
            ' Returns the Integer maximum as a Double. An empty session returns 0, where Max would
            ' throw.
            Return _questions.Max(Function(q) q.ResponseCount)
        End Get
    End Property
    Public ReadOnly Property HasRecordableData() As Boolean Implements ITTQuestionList.HasResponses
        Get
            ' True as soon as one question has a response.
            Return _questions.Any(Function(q) q.ResponseCount > 0)
        End Get
    End Property
    Public ReadOnly Property ContainsScreenshots() As Boolean
        Get
            Return _questions.Any(Function(q) q.HasScreenshot)
        End Get
    End Property
    Public ReadOnly Property ContainsScreenshots(ByVal specificQuestion As ITTQuestion) As Boolean
        Get
            If specificQuestion Is Nothing Then Return ContainsScreenshots
            ' Resolves the interface question to its Base first; a Nothing Base gives False.
            Return specificQuestion.Base IsNot Nothing AndAlso specificQuestion.Base.HasScreenshot
        End Get
    End Property

    ''' <summary>Orders participants by their score (or another score given), highest first (Nothing last).</summary>
    Public Class ParticipantScoreComparer
        Implements IComparer(Of TTParticipant)
        ''' <summary>
        ''' The score function used for ordering. The Friend constructor lets
        ''' SortParticipantsByScore rank by points on one question.
        ''' </summary>
        Private _score As Func(Of TTParticipant, Double)
        Public Sub New()
            _score = Function(p) p.Score()
        End Sub
        Friend Sub New(ByVal score As Func(Of TTParticipant, Double))
            _score = score
        End Sub
        Public Function Compare(ByVal x As TTParticipant, ByVal y As TTParticipant) As Integer Implements IComparer(Of TTParticipant).Compare
            If x Is y Then Return 0
            If x Is Nothing Then Return 1
            If y Is Nothing Then Return -1
            ' Swapping the arguments sorts highest first: scores 5 and 8 give 8.CompareTo(5) = 1,
            ' so the 5 sorts after the 8. Nothing sorts after every participant.
            Return _score(y).CompareTo(_score(x))
        End Function
    End Class
    ''' <summary>Orders teams by their score, highest first (Nothing last).</summary>
    Public Class TeamScoreComparer
        Implements IComparer(Of TTTeam)
        Private _includeNonResponders As Boolean
        Public Sub New()
        End Sub
        Public Sub New(ByVal includeNonResponders As Boolean)
            _includeNonResponders = includeNonResponders
        End Sub
        Public Function Compare(ByVal x As TTTeam, ByVal y As TTTeam) As Integer Implements IComparer(Of TTTeam).Compare
            If x Is y Then Return 0
            If x Is Nothing Then Return 1
            If y Is Nothing Then Return -1
            ' TeamScore is recomputed on each comparison, using the includeNonResponders flag the
            ' comparer was built with.
            Return y.TeamScore(_includeNonResponders).CompareTo(x.TeamScore(_includeNonResponders))
        End Function
    End Class

    ''' <summary>The responding participants by points (on one question when given), highest first; the first count (all when count &lt;= 0).</summary>
    Public Function SortParticipantsByScore(ByVal count As Integer, ByVal specificQuestion As TTQuestion) As TTParticipant()
        ' Only active participants are ranked. A count of 3 out of 10 returns the top 3. A count
        ' of 0 or less, or one at least the list's size, returns them all.
        Dim list As List(Of TTParticipant) = ActiveParticipants.ToList()
        list.Sort(New ParticipantScoreComparer(Function(p) ParticipantPoints(p, specificQuestion)))
        If count > 0 AndAlso list.Count > count Then list = list.Take(count).ToList()
        Return list.ToArray()
    End Function
    ''' <summary>The responders by their points over the session, highest first, the top ones (all when top &lt;= 0).</summary>
    Public Function GetParticipantLeaderboard(ByVal top As Integer, ByVal iParticipantDisplay As Integer) As TTResults
        ' Responders with at least one response, even an invalid one, appear; their points count
        ' valid responses only. Ties are broken by display name in ordinal order, so "Bob"
        ' precedes "alice" at equal points. The top limit is passed on to TTResults.FromRows.
        Dim rows = _responders.Values.Where(Function(r) ResponseCountOf(r.DeviceID) > 0) _
            .Select(Function(r) New KeyValuePair(Of String, Double)(r.DisplayName(iParticipantDisplay), PointsOf(r.DeviceID, Nothing))) _
            .OrderByDescending(Function(kv) kv.Value).ThenBy(Function(kv) kv.Key, StringComparer.Ordinal).ToList()
        Return TTResults.FromRows(rows, top)
    End Function
    ''' <summary>The teams by their score, highest first; teams under one point left out unless asked.</summary>
    Public Function GetTeamLeaderboard(ByVal top As Integer, ByVal includePointsLessThanOne As Boolean, ByVal includeNonResponders As Boolean) As TTResults
        ' Teams are rebuilt from the participant list and the team questions on each call. With
        ' includePointsLessThanOne False, a team at 0.5 points is left out and one at exactly 1
        ' stays.
        Dim teams As List(Of TTTeam) = BuildTeams().Values.ToList()
        teams.Sort(New TeamScoreComparer(includeNonResponders))
        Dim rows As New List(Of KeyValuePair(Of String, Double))
        For Each t As TTTeam In teams
            Dim score As Double = t.TeamScore(includeNonResponders)
            If score < 1 AndAlso Not includePointsLessThanOne Then Continue For
            rows.Add(New KeyValuePair(Of String, Double)(t.TeamName, score))
        Next
        Return TTResults.FromRows(rows, top)
    End Function
    ''' <summary>Each team's best participant ("team: name") with his session points, highest first.</summary>
    Public Function GetTeamMVP(ByVal top As Integer, ByVal iParticipantDisplay As Integer, ByVal includePointsLessThanOne As Boolean) As TTResults
        ' A team is skipped when it has no MVP or no responder belongs to its MVP; the first
        ' matching responder supplies the display name. Rows are sorted by points only.
        ' OrderByDescending is stable, so tied rows keep the order in which the teams were
        ' enumerated.
        Dim rows As New List(Of KeyValuePair(Of String, Double))
        For Each t As TTTeam In BuildTeams().Values
            Dim mvp As TTParticipant = t.GetTeamMVP()
            If mvp Is Nothing Then Continue For
            Dim r As TTResponder = _responders.Values.FirstOrDefault(Function(x) x.Participant Is mvp)
            If r Is Nothing Then Continue For
            Dim points As Double = ParticipantPoints(mvp, Nothing)
            If points < 1 AndAlso Not includePointsLessThanOne Then Continue For
            rows.Add(New KeyValuePair(Of String, Double)(t.TeamName & ": " & r.DisplayName(iParticipantDisplay), points))
        Next
        Return TTResults.FromRows(rows.OrderByDescending(Function(kv) kv.Value), top)
    End Function
#End Region

#Region "Teams and demographics"
    Private Function TeamFor(ByVal teams As Dictionary(Of String, TTTeam), ByVal name As String) As TTTeam
        ' BuildTeams passes dictionaries with the default case-sensitive string comparer, so "Red"
        ' and "red" become two teams.
        Dim t As TTTeam = Nothing
        If Not teams.TryGetValue(name, t) Then
            t = New TTTeam(name, Me)
            teams.Add(name, t)
        End If
        Return t
    End Function
    ''' <summary>Teams from the participant list: each participant with a Team value joins that team.</summary>
    Public Sub GetTeamsFromParticipantList(ByRef oList As Dictionary(Of String, TTTeam))
        ' oList is ByRef, so a Nothing argument is replaced by a new dictionary that the caller
        ' receives. Participants without a Team value are skipped, and a participant already in
        ' the team is not added twice.
        If oList Is Nothing Then oList = New Dictionary(Of String, TTTeam)
        For Each p As TTParticipant In Participants
            If String.IsNullOrEmpty(p.Team) Then Continue For
            Dim t As TTTeam = TeamFor(oList, p.Team)
            If Not t.Participants.Contains(p) Then t.AddParticipant(p)
        Next
    End Sub
    ''' <summary>Teams from the team questions: each response names the responder's team.</summary>
    Public Sub GetTeamsFromQuestions(ByRef oList As Dictionary(Of String, TTTeam))
        If oList Is Nothing Then oList = New Dictionary(Of String, TTTeam)
        ' Only questions flagged Team contribute, and the report response is preferred over the
        ' raw response as the team name. Invalid responses, responses lacking a responder or
        ' participant, and empty names are skipped. A participant can end up in several teams, one
        ' for each distinct name.
        For Each q As TTQuestion In _questions.Where(Function(x) x.Team)
            For Each r As TTResponse In q.Responses
                If r.Invalid OrElse r.Responder Is Nothing OrElse r.Responder.Participant Is Nothing Then Continue For
                Dim name As String = If(r.ReportResponse, r.Response)
                If String.IsNullOrEmpty(name) Then Continue For
                Dim t As TTTeam = TeamFor(oList, name)
                If Not t.Participants.Contains(r.Responder.Participant) Then t.AddParticipant(r.Responder.Participant)
            Next
        Next
    End Sub
    Public Function BuildTeams() As Dictionary(Of String, TTTeam)
        Dim teams As New Dictionary(Of String, TTTeam)
        ' Both sources fill one dictionary, so a team named in the list and answered in a question
        ' is a single team.
        GetTeamsFromParticipantList(teams)
        GetTeamsFromQuestions(teams)
        Return teams
    End Function
    Public Sub GetDemographicsFromParticipantList(ByRef oList As List(Of TTDemographic))
        If oList Is Nothing Then oList = New List(Of TTDemographic)
        For Each d As TTDemographic In _participantList.Demographics
            ' Duplicates are decided by HasSameOrigin, not by reference, so an entry already
            ' present keeps its place.
            If Not oList.Any(Function(x) x.HasSameOrigin(d)) Then oList.Add(d)
        Next
    End Sub
    ''' <summary>A demographic for each question marked as one (demographic questions and team questions).</summary>
    Public Sub GetDemographicsFromQuestions(ByRef oList As List(Of TTDemographic))
        If oList Is Nothing Then oList = New List(Of TTDemographic)
        Dim people As List(Of TTParticipant) = Participants.ToList()
        ' Each question flagged GroupAssignment or Team yields at most one demographic; a Nothing
        ' from MakeDemographic is skipped.
        For Each q As TTQuestion In _questions.Where(Function(x) x.GroupAssignment OrElse x.Team)
            Dim d As TTDemographic = TTDemographic.MakeDemographic(people, q, False)
            If d IsNot Nothing AndAlso Not oList.Any(Function(x) x.HasSameOrigin(d)) Then oList.Add(d)
        Next
    End Sub
    Public Function BuildDemographics() As List(Of TTDemographic) Implements ITTQuestionList.BuildDemographics
        Dim list As New List(Of TTDemographic)
        ' Participant-list demographics go in first, so on a same-origin clash the list's entry is
        ' kept.
        GetDemographicsFromParticipantList(list)
        GetDemographicsFromQuestions(list)
        Return list
    End Function
#End Region

#Region "HTML"
    Public Sub BuildHTMLStart(ByVal htmlText As System.Text.StringBuilder)
        htmlText.Append("<html><head><meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8""/>")
        ' The title is HTML-encoded, so a session name containing < or & cannot break the markup.
        ' BuildHTMLEnd closes the body and html elements opened here.
        htmlText.Append("<title>").Append(System.Net.WebUtility.HtmlEncode(_name)).Append("</title></head><body>")
    End Sub
    Public Sub BuildHTMLEnd(ByVal htmlText As System.Text.StringBuilder)
        htmlText.Append("</body></html>")
    End Sub
    ''' <summary>Relative src/href file references made absolute against the working directory.</summary>
    Public Function ProcessHTMLForFullPath(ByVal incoming As String) As String
        If String.IsNullOrEmpty(incoming) Then Return incoming
        Dim dir As String = WorkingDirectory
        ' Rewrites double-quoted src and href values that start with neither a URL scheme (letters
        ' then a colon) nor / or \. With working directory C:\S\, src="img/a.png" becomes
        ' src="C:\S\img/a.png". Values such as "http:..." and "/a.png" stay, and so does C:\x.png,
        ' because "C:" looks like a scheme. Single-quoted and unquoted attributes are not matched.
        Return System.Text.RegularExpressions.Regex.Replace(incoming, "(src|href)\s*=\s*""(?![a-zA-Z][a-zA-Z0-9+.-]*:|/|\\)([^""]+)""",
            Function(m) m.Groups(1).Value & "=""" & IO.Path.Combine(dir, m.Groups(2).Value) & """", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
    ''' <summary>File references reduced to their file names, local files too, as the response web app serves them flat.</summary>
    Public Function ProcessHTMLForResponseWare(ByVal incoming As String) As String
        If String.IsNullOrEmpty(incoming) Then Return incoming
        Return System.Text.RegularExpressions.Regex.Replace(incoming, "(src)\s*=\s*""(?!(?!file:)[a-zA-Z][a-zA-Z0-9+.-]*://|data:)([^""]+)""",
            Function(m) m.Groups(1).Value & "=""" & IO.Path.GetFileName(m.Groups(2).Value.Replace("\"c, "/"c).Replace("/"c, IO.Path.DirectorySeparatorChar)) & """", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function
#End Region

#Region "Save"
    Private Shared Function NewWriter(ByVal stream As Stream) As XmlWriter
        ' Writes indented UTF-8 without a byte-order mark. Callers only flush the writer and never
        ' close it, so the MemoryStream stays open for them.
        Return XmlWriter.Create(stream, New XmlWriterSettings() With {.Indent = True, .Encoding = New UTF8Encoding(False)})
    End Function
    Private Shared Sub WriteElement(ByVal w As XmlWriter, ByVal name As String, ByVal value As String)
        ' Empty values are not written, so on load the matching field keeps its current value.
        If Not String.IsNullOrEmpty(value) Then w.WriteElementString(name, value)
    End Sub

    ''' <summary>The whole session file (root Session) in a stream positioned at its start.</summary>
    Public Function Save() As System.IO.MemoryStream
        ' Section order matters to Load, which reads in file order. Versions and ParticipantList
        ' come before Responders because LoadResponders looks versions up by code and
        ' InternalAddResponder checks the participant list.
        Dim ms As New MemoryStream()
        Dim w As XmlWriter = NewWriter(ms)
        w.WriteStartDocument()
        w.WriteStartElement(XMLTags.kSession)
        SaveProperties(w)
        SaveQuestionList(w, False)
        SaveVersions(w)
        _participantList.Save(w, Nothing, False)
        SaveEvents(w)
        SaveMessages(w)
        SaveResponders(w)
        If _metaData IsNot Nothing Then _metaData.Save(w)
        SaveNarratives(w)
        SaveQuestionGroups(w)
        SaveRankingDatas(w)
        w.WriteEndElement()
        w.WriteEndDocument()
        w.Flush()
        ' After writing, the session counts as saved and SaveState(False) fires. Position goes
        ' back to 0 so callers can read from the start.
        _isDirty = False
        _wasSaved = True
        RaiseEvent SaveState(False)
        ms.Position = 0
        Return ms
    End Function
    ''' <summary>The question list file: root QuestionList with properties, questions (no responses), narratives and groups.</summary>
    Public Function SaveQuestionList() As MemoryStream
        ' Unlike Save, this leaves IsDirty, WasSaved and SaveState alone. It omits versions,
        ' participants, events, feedback, responders, metadata and ranking data.
        Dim ms As New MemoryStream()
        Dim w As XmlWriter = NewWriter(ms)
        w.WriteStartDocument()
        w.WriteStartElement(XMLTags.kQuestionList)
        SaveProperties(w)
        SaveQuestionList(w, True)
        SaveNarratives(w)
        SaveQuestionGroups(w)
        w.WriteEndElement()
        w.WriteEndDocument()
        w.Flush()
        ms.Position = 0
        Return ms
    End Function
    ''' <summary>Writes the Questions section; a question list leaves out responses.</summary>
    Public Sub SaveQuestionList(ByRef xWriter As System.Xml.XmlWriter, ByVal isQuestionList As Boolean)
        ' isQuestionList goes to each question's Save, where True leaves out responses;
        ' CloneQuestion relies on the same flag.
        xWriter.WriteStartElement(XMLTags.kQuestions)
        For Each q As TTQuestion In _questions
            q.Save(xWriter, isQuestionList)
        Next
        xWriter.WriteEndElement()
    End Sub
    Public Sub SaveProperties(ByRef xWriter As System.Xml.XmlWriter)
        Dim w As XmlWriter = xWriter
        w.WriteStartElement(XMLTags.kProperties)
        ' Version, GUID, creation date, session type, the flags and the seat count are written
        ' unconditionally. String fields go through WriteElement and are left out when empty.
        w.WriteElementString(XMLTags.kTTXMLVersion, XMLVersion)
        w.WriteElementString(XMLTags.kGUID, _sessionID.ToString())
        WriteElement(w, XMLTags.kName, _name)
        WriteElement(w, XMLTags.kDescription, _description)
        WriteElement(w, XMLTags.kSourceID, _sourceID)
        ' RoundtripKind keeps the DateTimeKind, so LoadProperties, reading with the same mode,
        ' restores local, UTC or unspecified as saved.
        w.WriteElementString(XMLTags.kCreationDate, XmlConvert.ToString(_creationDate, XmlDateTimeSerializationMode.RoundtripKind))
        WriteElement(w, XMLTags.kProduct, _productName)
        WriteElement(w, XMLTags.kProductVersion, _productVersion)
        WriteElement(w, XMLTags.kOS, _operatingSystem)
        w.WriteElementString(XMLTags.kSessionType, _sessionType.ToString())
        w.WriteElementString(XMLTags.kAnonymous, XmlConvert.ToString(_anonymous))
        w.WriteElementString(XMLTags.kSimulated, XmlConvert.ToString(_simulated))
        w.WriteElementString(XMLTags.kMerged, XmlConvert.ToString(_merged))
        w.WriteElementString(XMLTags.kReadOnly, XmlConvert.ToString(_isReadOnly))
        w.WriteElementString(XMLTags.kAuto, XmlConvert.ToString(_isAutoList))
        ' Stores the larger of the recorded count and the current licensed count. Recorded 30
        ' against SeatCount 25 writes 30; recorded 20 against 25 writes 25.
        w.WriteElementString(XMLTags.kSeatCount, XmlConvert.ToString(Math.Max(_activeSeatCount, SeatCount)))
        ' An empty repository GUID and a Date.MinValue question-list date mean unset and are not
        ' written.
        If _repositoryID <> Guid.Empty Then w.WriteElementString(XMLTags.kQuestionListGUID, _repositoryID.ToString())
        If _questionListDate <> Date.MinValue Then w.WriteElementString(XMLTags.kDate, XmlConvert.ToString(_questionListDate, XmlDateTimeSerializationMode.RoundtripKind))
        WriteElement(w, XMLTags.kTestId, _controlNumber)
        WriteElement(w, XMLTags.kRevision, _originalVersion)
        If _tags.Count > 0 Then
            w.WriteStartElement(XMLTags.kTags)
            For Each t As String In _tags
                w.WriteElementString(XMLTags.kTag, t)
            Next
            w.WriteEndElement()
        End If
        If _questionListSource.Count > 0 Then
            w.WriteStartElement(XMLTags.kQuestionListSource)
            For Each kv As KeyValuePair(Of String, String) In _questionListSource
                w.WriteStartElement(XMLTags.kSource)
                ' The source name goes in an attribute and the value in the element text, which is
                ' how LoadProperties reads them back.
                w.WriteAttributeString(XMLTags.kSourceName, kv.Key)
                w.WriteString(kv.Value)
                w.WriteEndElement()
            Next
            w.WriteEndElement()
        End If
        w.WriteEndElement()
    End Sub
    Public Sub SaveVersions(ByRef xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kVersions)
        For Each v As TTVersion In _versionList
            v.Save(xWriter)
        Next
        xWriter.WriteEndElement()
    End Sub
    ''' <summary>The Events section: session events, participant events and the attendance polls.</summary>
    Public Sub SaveEvents(ByRef xWriter As System.Xml.XmlWriter)
        ' Nests SessionEvents, ParticipantEvents and the attendance element inside Events. Load
        ' recognises this layout because no Event element sits directly under Events.
        xWriter.WriteStartElement(XMLTags.kEvents)
        xWriter.WriteStartElement(XMLTags.SESSION_EVENTS)
        For Each e As TTSessionEvent In TTSessionEvents
            e.Save(xWriter)
        Next
        xWriter.WriteEndElement()
        xWriter.WriteStartElement(XMLTags.PARTICIPANT_EVENTS)
        For Each e As TTParticipantEvent In TTParticipantEvents
            e.Save(xWriter)
        Next
        xWriter.WriteEndElement()
        SaveAttendance(xWriter)
        xWriter.WriteEndElement()
    End Sub
    ''' <summary>One AttendanceTag element holding each attendance poll (AttendancePoll).</summary>
    Public Sub SaveAttendance(ByRef xWriter As System.Xml.XmlWriter)
        ' Written inside Events by SaveEvents; LoadEventsSection hands it to LoadAttendance.
        xWriter.WriteStartElement(XMLTags.ATTENDANCE_TAG)
        For Each a As TTAttendance In _attendance
            a.Save(xWriter)
        Next
        xWriter.WriteEndElement()
    End Sub
    ''' <summary>The Feedback section: the participants' feedback messages.</summary>
    Public Sub SaveMessages(ByRef xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kFeedback)
        For Each m As TTMessage In _userFeedBack
            m.Save(xWriter)
        Next
        xWriter.WriteEndElement()
    End Sub
    ''' <summary>The Responders section: each device with its user data and test state.</summary>
    Public Sub SaveResponders(ByVal xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kResponders)
        For Each r As TTResponder In _responders.Values
            xWriter.WriteStartElement(XMLTags.kResponder)
            ' Device data is written as attributes, which Value reads through its attribute
            ' fallback. Empty names, user ID and email are left out.
            xWriter.WriteAttributeString(XMLTags.kDeviceID, r.DeviceID)
            If Not String.IsNullOrEmpty(r.FirstName) Then xWriter.WriteAttributeString(XMLTags.DEVICE_FIRST_NAME, r.FirstName)
            If Not String.IsNullOrEmpty(r.LastName) Then xWriter.WriteAttributeString(XMLTags.DEVICE_LAST_NAME, r.LastName)
            If Not String.IsNullOrEmpty(r.UserID) Then xWriter.WriteAttributeString(XMLTags.DEVICE_USER_ID, r.UserID)
            If Not String.IsNullOrEmpty(r.Email) Then xWriter.WriteAttributeString(XMLTags.DEVICE_EMAIL, r.Email)
            xWriter.WriteAttributeString(XMLTags.kTestState, r.TestState.ToString())
            ' Only the version code is stored; LoadResponders resolves it against the versions
            ' loaded earlier in the file.
            If r.Version IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kVersion, r.Version.Code)
            ' The polls this device checked in to, with its offset into each.
            For Each poll As TTAttendance In AttendanceList()
                If Not r.Attended(poll) Then Continue For
                xWriter.WriteStartElement(XMLTags.ATTENDANCE_POLL)
                xWriter.WriteAttributeString(XMLTags.kGUID, poll.Id)
                ' The offset is written with XmlConvert and read back with XmlConvert.ToInt64 in
                ' LoadResponders.
                xWriter.WriteAttributeString(XMLTags.kElapsed, XmlConvert.ToString(r.AttendanceOffset(poll)))
                xWriter.WriteEndElement()
            Next
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
    End Sub
    Public Sub SaveNarratives(ByRef xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kNarratives)
        For Each n As TTNarrative In _narratives
            n.Save(xWriter)
        Next
        xWriter.WriteEndElement()
    End Sub
    Public Sub SaveQuestionGroups(ByRef xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kQuestionGroups)
        For Each g As TTQuestionGroup In _groups
            ' Each group is saved with the flag False, whether this runs for a full session or for
            ' a question list.
            g.Save(xWriter, False)
        Next
        xWriter.WriteEndElement()
    End Sub
    Private Sub SaveRankingDatas(ByVal xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kRankingDatas)
        For Each d As TTRankingData In _rankingDatas.Values
            xWriter.WriteStartElement(XMLTags.kRankingData)
            ' The GUID goes in an attribute. LoadRankingDatas parses it back and drops any later
            ' entry with the same ID.
            xWriter.WriteAttributeString(XMLTags.kGUID, d.ID.ToString())
            TTRankingItem.Save(xWriter, d.Items)
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
    End Sub
#End Region

#Region "Load"
    ''' <summary>
    ''' Prefers a child element and falls back to an attribute with the same name, so property and
    ''' responder data load from either form. Nothing means neither exists, which callers take as
    ''' "keep the current value".
    ''' </summary>
    Private Shared Function Value(ByVal x As XElement, ByVal name As String) As String
        Dim c As XElement = x.Element(name)
        If c IsNot Nothing Then Return c.Value
        Dim a As XAttribute = x.Attribute(name)
        If a IsNot Nothing Then Return a.Value
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads a whole session file (root Session) into this session; counts (may be Nothing) gets
    ''' the question types accepted and skipped. False, with an ErrorMessage, when the stream holds
    ''' no session file.
    ''' </summary>
    Public Function Load(ByVal sData As System.IO.Stream, ByVal oCounts As QuestionTypeCounts) As Boolean
        ' A Nothing stream returns False without raising any event. Parsing happens before Reset,
        ' so a malformed document or a wrong root leaves the session as it was.
        If sData Is Nothing Then Return False
        Dim root As XElement
        Try
            root = XDocument.Load(sData).Root
        Catch ex As XmlException
            RaiseErrorMessage(TTSessionCode.NotSessionFile, ex.Message)
            Return False
        End Try
        If root Is Nothing OrElse root.Name.LocalName <> XMLTags.kSession Then
            RaiseErrorMessage(TTSessionCode.NotSessionFile, If(root Is Nothing, "", root.Name.LocalName))
            Return False
        End If
        RaiseProgressMessage(TTSessionCode.LoadingSessionFile, _fileName)
        ' From here the old contents are gone. Reset leaves the name, GUID and other property
        ' fields, which the Properties section overwrites only where it has values.
        Reset()
        For Each child As XElement In root.Elements()
            ' Sections are processed in file order, each through its own reader on its element.
            Dim r As XmlReader = XMLMethods.ElementReader(child)
            Select Case child.Name.LocalName
                Case XMLTags.kProperties : LoadProperties(r)
                Case XMLTags.kQuestions
                    RaiseProgressMessage(TTSessionCode.LoadingQuestions, "")
                    LoadQuestions(r, oCounts, True)
                Case XMLTags.kVersions : LoadVersions(r)
                Case XMLTags.kParticipantList
                    RaiseProgressMessage(TTSessionCode.LoadingParticipantList, "")
                    Dim list As New TTParticipantList(Me)
                    list.Load(r, Nothing)
                    _participantList = list
                Case XMLTags.kEvents
                    ' Old files put Event elements directly under Events; newer ones nest them in
                    ' SessionEvents and ParticipantEvents beside the attendance element.
                    If child.Element(XMLTags.kEvent) IsNot Nothing Then LoadLegacyEvents(r) Else LoadEventsSection(child)
                Case XMLTags.kFeedback : LoadFeedback(r)
                Case XMLTags.MESSAGES : LoadMessages(r)
                Case XMLTags.kResponders : LoadResponders(r)
                Case XMLTags.kSessionMetaData
                    Dim md As New TTSessionMetaData()
                    md.Load(r)
                    _metaData = md
                Case XMLTags.kNarratives : LoadNarratives(r)
                Case XMLTags.kQuestionGroups : LoadQuestionGroups(r)
                Case XMLTags.kRankingDatas : LoadRankingDatas(child)
                Case Else
                    ' Unrecognised top-level sections only raise a warning, and loading continues.
                    RaiseWarningMessage(TTSessionCode.UnknownXMLNode, child.Name.LocalName)
            End Select
        Next
        ' Loading responders marks the session dirty through InternalAddResponder, so the flag is
        ' cleared here to match the file just read.
        _isDirty = False
        _wasSaved = True
        RaiseSessionLoaded()
        Return True
    End Function
    ''' <summary>Empties the session before a whole session file is read into it.</summary>
    Private Sub Reset()
        ' Empties each collection together with its lookup, so the pairs stay in step, and
        ' installs a fresh participant list. Seat counts, instructor licences, flags and identity
        ' fields are untouched.
        _questions.Clear()
        _questionsLookup.Clear()
        _versions.Clear()
        _versionList.Clear()
        _responders.Clear()
        _unassignedAnonymousResponders.Clear()
        _narratives.Clear()
        _narrativesLookup.Clear()
        _groups.Clear()
        _rankingDatas.Clear()
        _attendance.Clear()
        _userFeedBack.Clear()
        _feedbackCount = 0
        TTSessionEvents.Clear()
        TTParticipantEvents.Clear()
        _tags.Clear()
        _questionListSource.Clear()
        _participantList = New TTParticipantList(Me)
        _metaData = Nothing
        _currentQuestion = Nothing
        _currentNarrative = Nothing
    End Sub
    ''' <summary>
    ''' Reads a question list file (root QuestionList, or a session file's questions) and adds its
    ''' questions; False when the stream holds neither.
    ''' </summary>
    Public Function LoadQuestionList(ByVal dataStream As Stream, ByVal counts As QuestionTypeCounts, ByVal allowAnonymousQuestions As Boolean) As Boolean
        ' Also accepts a session file, reading only its properties, questions, narratives and
        ' groups. Unlike Load, nothing is reset: the questions are added to those present, and the
        ' session is marked dirty.
        If dataStream Is Nothing Then Return False
        Dim root As XElement
        Try
            root = XDocument.Load(dataStream).Root
        Catch ex As XmlException
            RaiseErrorMessage(TTSessionCode.NotSessionFile, ex.Message)
            Return False
        End Try
        If root Is Nothing OrElse (root.Name.LocalName <> XMLTags.kQuestionList AndAlso root.Name.LocalName <> XMLTags.kSession) Then
            RaiseErrorMessage(TTSessionCode.NotSessionFile, If(root Is Nothing, "", root.Name.LocalName))
            Return False
        End If
        LoadQuestionList(XMLMethods.ElementReader(root), counts, allowAnonymousQuestions)
        MakeDirty()
        Return True
    End Function
    ''' <summary>Reads the questions, narratives and groups of a QuestionList (or Session) element; no responses.</summary>
    Public Sub LoadQuestionList(ByVal srData As System.Xml.XmlReader, ByVal oCounts As QuestionTypeCounts, ByVal allowAnonymousQuestions As Boolean)
        Dim root As XElement = XMLMethods.ReadElement(srData)
        Dim props As XElement = root.Element(XMLTags.kProperties)
        ' Properties are read only into a session without questions, so merging a list into a
        ' populated session keeps that session's identity; the session type is then set to
        ' QuestionList.
        If props IsNot Nothing AndAlso _questions.Count = 0 Then
            LoadProperties(XMLMethods.ElementReader(props))
            _sessionType = TTSessionType.QuestionList
        End If
        Dim narratives As XElement = root.Element(XMLTags.kNarratives)
        If narratives IsNot Nothing Then LoadNarratives(XMLMethods.ElementReader(narratives))
        Dim qs As XElement = root.Element(XMLTags.kQuestions)
        If qs IsNot Nothing Then
            Dim before As Integer = _questions.Count
            LoadQuestions(XMLMethods.ElementReader(qs), oCounts, allowAnonymousQuestions)
            ' Only questions added by this call, from index before on, have their responses
            ' cleared, so earlier questions keep theirs.
            For i As Integer = before To _questions.Count - 1
                _questions(i).ClearResponses()
            Next
        End If
        Dim groups As XElement = root.Element(XMLTags.kQuestionGroups)
        If groups IsNot Nothing Then LoadQuestionGroups(XMLMethods.ElementReader(groups))
    End Sub
    ''' <summary>
    ''' Reads the Questions section: each question's class is picked by its QuestionType. Unknown
    ''' types are kept as UnknownQuestion and counted as skipped. An anonymous question loses its
    ''' anonymity unless allowAnonymousQuestions.
    ''' </summary>
    Public Sub LoadQuestions(ByVal srData As System.Xml.XmlReader, ByVal counts As QuestionTypeCounts, ByVal allowAnonymousQuestions As Boolean)
        ' Parsed questions are appended in file order and indexed by GUID, without QuestionAdded
        ' events or MakeDirty.
        Dim section As XElement = XMLMethods.ReadElement(srData)
        For Each qx As XElement In section.Elements(XMLTags.kQuestion)
            Dim typeName As String = If(CStr(qx.Attribute(XMLTags.kQuestionType)), "")
            Dim type As TTQuestionType
            ' Enum.TryParse also accepts numbers, hence the IsDefined check. A number matching no
            ' member, an empty attribute, or the name Unknown itself all count as not known.
            Dim known As Boolean = [Enum].TryParse(typeName, type) AndAlso [Enum].IsDefined(GetType(TTQuestionType), type) AndAlso type <> TTQuestionType.Unknown
            If Not known Then
                type = TTQuestionType.Unknown
                RaiseWarningMessage(TTSessionCode.UnknownQuestionType, typeName)
            End If
            Dim q As TTQuestion = NewQuestion(type)
            q.Parent = Me
            ' A question whose XML fails with XmlException or FormatException is counted as
            ' skipped and not added. Any other exception propagates and stops the load part-way.
            Try
                q.Load(XMLMethods.ElementReader(qx))
            Catch ex As Exception When TypeOf ex Is XmlException OrElse TypeOf ex Is FormatException
                RaiseErrorMessage(TTSessionCode.InvalidQuestionStructure, ex.Message)
                If counts IsNot Nothing Then counts.AddSkipped(type)
                Continue For
            End Try
            ' Anonymity survives only when anonymous questions are allowed or the session itself
            ' is anonymous; Load passes True.
            If q.Anonymous AndAlso Not allowAnonymousQuestions AndAlso Not _anonymous Then q.Anonymous = False
            _questions.Add(q)
            IndexQuestion(q)
            If counts IsNot Nothing Then
                ' A question of unknown type that did load is kept, as an UnknownQuestion, but
                ' counted as skipped.
                If known Then counts.AddAccepted(type) Else counts.AddSkipped(type)
            End If
        Next
    End Sub
    Public Sub LoadProperties(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        Dim s As String
        ' A missing value leaves the field unchanged. Guid.TryParse writes its out argument even
        ' on failure, so a GUID that does not parse sets the field to Guid.Empty; Enum.TryParse
        ' likewise sets the session type to its zero value.
        s = Value(x, XMLTags.kGUID) : If s IsNot Nothing Then Guid.TryParse(s, _sessionID)
        s = Value(x, XMLTags.kName) : If s IsNot Nothing Then _name = s
        s = Value(x, XMLTags.kDescription) : If s IsNot Nothing Then _description = s
        s = Value(x, XMLTags.kSourceID) : If s IsNot Nothing Then _sourceID = s
        s = Value(x, XMLTags.kCreationDate) : If s IsNot Nothing Then _creationDate = XmlConvert.ToDateTime(s, XmlDateTimeSerializationMode.RoundtripKind)
        s = Value(x, XMLTags.kProduct) : If s IsNot Nothing Then _productName = s
        s = Value(x, XMLTags.kProductVersion) : If s IsNot Nothing Then _productVersion = s
        s = Value(x, XMLTags.kOS) : If s IsNot Nothing Then _operatingSystem = s
        s = Value(x, XMLTags.kSessionType) : If s IsNot Nothing Then [Enum].TryParse(s, _sessionType)
        ' XmlConvert.ToBoolean accepts true, false, 1 and 0. Other text throws a FormatException,
        ' which Load does not catch.
        s = Value(x, XMLTags.kAnonymous) : If s IsNot Nothing Then _anonymous = XmlConvert.ToBoolean(s)
        s = Value(x, XMLTags.kSimulated) : If s IsNot Nothing Then _simulated = XmlConvert.ToBoolean(s)
        s = Value(x, XMLTags.kMerged) : If s IsNot Nothing Then _merged = XmlConvert.ToBoolean(s)
        s = Value(x, XMLTags.kReadOnly) : If s IsNot Nothing Then _isReadOnly = XmlConvert.ToBoolean(s)
        s = Value(x, XMLTags.kAuto) : If s IsNot Nothing Then _isAutoList = XmlConvert.ToBoolean(s)
        ' The file's seat count goes straight into the field.
        s = Value(x, XMLTags.kSeatCount) : If s IsNot Nothing Then _activeSeatCount = XmlConvert.ToInt32(s)
        s = Value(x, XMLTags.kQuestionListGUID) : If s IsNot Nothing Then Guid.TryParse(s, _repositoryID)
        s = Value(x, XMLTags.kDate) : If s IsNot Nothing Then _questionListDate = XmlConvert.ToDateTime(s, XmlDateTimeSerializationMode.RoundtripKind)
        s = Value(x, XMLTags.kTestId) : If s IsNot Nothing Then _controlNumber = s
        s = Value(x, XMLTags.kRevision) : If s IsNot Nothing Then _originalVersion = s
        s = Value(x, XMLTags.kTTXMLVersion)
        ' A different XML version only raises a warning; the values are read either way.
        If s IsNot Nothing AndAlso s <> XMLVersion Then RaiseWarningMessage(TTSessionCode.UnsupportedVersion, s)
        Dim tags As XElement = x.Element(XMLTags.kTags)
        ' Tags and sources are replaced only when their element exists; without one, the current
        ' tags and sources stay.
        If tags IsNot Nothing Then
            _tags.Clear()
            _tags.AddRange(tags.Elements(XMLTags.kTag).Select(Function(t) t.Value))
        End If
        Dim src As XElement = x.Element(XMLTags.kQuestionListSource)
        If src IsNot Nothing Then
            _questionListSource.Clear()
            For Each e As XElement In src.Elements(XMLTags.kSource)
                _questionListSource(CStr(e.Attribute(XMLTags.kSourceName))) = e.Value
            Next
        End If
    End Sub
    Public Sub LoadVersions(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each vx As XElement In x.Elements(XMLTags.kVersion)
            ' Versions start without a code and take one from the XML. A version with an empty
            ' code, or a code already loaded, is dropped, so the first wins. No VersionAdded event
            ' or dirty marking happens here.
            Dim v As TTVersion = NewVersion(Nothing)
            v.Load(XMLMethods.ElementReader(vx))
            If String.IsNullOrEmpty(v.Code) OrElse _versions.ContainsKey(v.Code) Then Continue For
            _versions.Add(v.Code, v)
            _versionList.Add(v)
        Next
    End Sub
    Private Sub LoadEventsSection(ByVal x As XElement)
        ' Unknown children of the new-style Events element are ignored silently, unlike unknown
        ' top-level sections, which raise a warning.
        For Each child As XElement In x.Elements()
            Select Case child.Name.LocalName
                Case XMLTags.SESSION_EVENTS : LoadSessionEvents(XMLMethods.ElementReader(child))
                Case XMLTags.PARTICIPANT_EVENTS : LoadParticipantEvents(XMLMethods.ElementReader(child))
                Case XMLTags.ATTENDANCE_TAG : LoadAttendance(XMLMethods.ElementReader(child))
            End Select
        Next
    End Sub
    ''' <summary>Reads SessionEvents: each Event element (as TTSessionEvent.Save writes it) becomes its event.</summary>
    Public Sub LoadSessionEvents(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each e As XElement In x.Elements(XMLTags.kEvent)
            ' The TryCast drops anything Load returns that is not a TTSessionEvent. Events are
            ' appended in file order, without the sort AddEvent applies.
            Dim ev As TTSessionEvent = TryCast(TTSessionEvent.Load(XMLMethods.ElementReader(e)), TTSessionEvent)
            If ev IsNot Nothing Then TTSessionEvents.Add(ev)
        Next
    End Sub
    ''' <summary>Reads ParticipantEvents: each Event element (with its DeviceID) becomes its event.</summary>
    Public Sub LoadParticipantEvents(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each e As XElement In x.Elements(XMLTags.kEvent)
            Dim ev As TTParticipantEvent = TryCast(TTParticipantEvent.Load(XMLMethods.ElementReader(e)), TTParticipantEvent)
            If ev IsNot Nothing Then TTParticipantEvents.Add(ev)
        Next
    End Sub
    ''' <summary>Old Events sections: Event elements with Description, Date and Time become legacy session events.</summary>
    Public Sub LoadLegacyEvents(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each e As XElement In x.Elements(XMLTags.kEvent)
            Dim stamp As Date = Date.MinValue
            Dim d As String = Value(e, XMLTags.kDate)
            Dim tm As String = Value(e, XMLTags.kTime)
            ' Date and Time are joined and parsed with the invariant culture. A missing or
            ' unparsable date leaves the stamp at Date.MinValue, and a time without a date is
            ' ignored.
            If d IsNot Nothing Then Date.TryParse(d & If(tm Is Nothing, "", " " & tm), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, stamp)
            ' The text comes from Description, or else from the element's whole text, and becomes
            ' the event's single data item.
            Dim ev As TTSessionEvent = TryCast(TTSessionEvent.Create(TTSessionEvent.SessionEventType.LEGACY, New List(Of String) From {If(Value(e, XMLTags.kDescription), e.Value)}, stamp), TTSessionEvent)
            If ev IsNot Nothing Then TTSessionEvents.Add(ev)
        Next
    End Sub
    Public Sub LoadAttendance(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each a As XElement In x.Elements(XMLTags.ATTENDANCE_POLL)
            ' Each poll is created bound to this session and appended. Responders' offsets into
            ' the polls are read later with the Responders section.
            Dim att As New TTAttendance(Me)
            att.Load(XMLMethods.ElementReader(a))
            _attendance.Add(att)
        Next
    End Sub
    ''' <summary>Reads the Feedback section's messages.</summary>
    Public Sub LoadFeedback(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        ' Every child element is read as a message, whatever its name.
        For Each m As XElement In x.Elements()
            Dim msg As New TTMessage()
            msg.Load(XMLMethods.ElementReader(m))
            _userFeedBack.Add(msg)
        Next
    End Sub
    ''' <summary>Reads a Messages section (messages sent through the session) into the feedback.</summary>
    Public Sub LoadMessages(ByVal srData As System.Xml.XmlReader)
        ' Messages and Feedback sections both land in the same feedback list.
        LoadFeedback(srData)
    End Sub
    Public Sub LoadResponders(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        ' New devices are accepted while this runs, so every saved responder is recreated even in
        ' a session that refuses new devices; an enforced participant list can still reject a
        ' device. The previous setting is restored at the end.
        Dim accept As Boolean = _acceptNewDevices
        _acceptNewDevices = True
        For Each e As XElement In x.Elements(XMLTags.kResponder)
            Dim id As String = Value(e, XMLTags.kDeviceID)
            Dim first As String = Value(e, XMLTags.DEVICE_FIRST_NAME), last As String = Value(e, XMLTags.DEVICE_LAST_NAME)
            Dim user As String = Value(e, XMLTags.DEVICE_USER_ID), mail As String = Value(e, XMLTags.DEVICE_EMAIL)
            ' User data counts as present when any of the four attributes exists, since
            ' SaveResponders leaves out empty ones.
            Dim hasData As Boolean = first IsNot Nothing OrElse last IsNot Nothing OrElse user IsNot Nothing OrElse mail IsNot Nothing
            Dim r As TTResponder = InternalAddResponder(id, hasData, first, last, user, mail)
            Dim state As TTResponder.TTTestState
            ' An unparsable test state or an unknown version code is ignored, leaving the
            ' responder's defaults.
            If r IsNot Nothing AndAlso [Enum].TryParse(If(Value(e, XMLTags.kTestState), ""), state) Then r.TestState = state
            Dim v As TTVersion = Version(Value(e, XMLTags.kVersion))
            If r IsNot Nothing AndAlso v IsNot Nothing Then r.SetVersion(v)
            If r Is Nothing Then Continue For
            For Each poll As XElement In e.Elements(XMLTags.ATTENDANCE_POLL)
                ' Offsets are keyed by the poll's GUID string, matching the Id that SaveResponders
                ' writes.
                r.AttendanceOffset(Value(poll, XMLTags.kGUID)) = XmlConvert.ToInt64(Value(poll, XMLTags.kElapsed))
            Next
        Next
        _acceptNewDevices = accept
    End Sub
    Public Sub LoadNarratives(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each n As XElement In x.Elements(XMLTags.kNarrative)
            Dim narrative As New TTNarrative()
            narrative.Load(XMLMethods.ElementReader(n))
            ' A narrative whose GUID is already present is skipped, so reading the same narratives
            ' twice does not duplicate them. Nothing is marked dirty.
            If FindNarrative(narrative.GUID) Is Nothing Then
                _narratives.Add(narrative)
                _narrativesLookup(NarrativeKey(narrative)) = narrative
            End If
        Next
    End Sub
    Public Sub LoadQuestionGroups(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each g As XElement In x.Elements(XMLTags.kQuestionGroup)
            Dim grp As New TTQuestionGroup(Me)
            ' Unlike narratives, groups are appended without a duplicate check.
            grp.Load(XMLMethods.ElementReader(g))
            _groups.Add(grp)
        Next
    End Sub
    Private Sub LoadRankingDatas(ByVal x As XElement)
        For Each d As XElement In x.Elements(XMLTags.kRankingData)
            Dim data As New TTRankingData()
            Dim id As Guid
            ' An unparsable GUID leaves ID as TTRankingData set it, and the first entry for each
            ' ID wins.
            If Guid.TryParse(CStr(d.Attribute(XMLTags.kGUID)), id) Then data.ID = id
            Dim items As XElement = d.Element(XMLTags.kItems)
            If items IsNot Nothing Then data.Items = TTRankingItem.Load(XMLMethods.ElementReader(items))
            If Not _rankingDatas.ContainsKey(RankingID(data)) Then _rankingDatas.Add(RankingID(data), data)
        Next
    End Sub
#End Region

#Region "Copies and extraction"
    ''' <summary>A separate session read back from this one's saved file.</summary>
    Public Function CopySession() As TTSession
        ' Save and Load make the copy, so it shares no objects with this session. File name and
        ' working directory are set on the copy first, so its load progress message and paths
        ' match. Runtime seats are not in the file and are copied by hand.
        Dim copy As New TTSession()
        copy._fileName = _fileName
        copy._workingDirectory = _workingDirectory
        copy._runtimeSeatCount = _runtimeSeatCount
        ' Save clears IsDirty and sets WasSaved, so both are restored afterwards. The
        ' SaveState(False) raised by Save still reaches this session's handlers.
        Dim wasDirty As Boolean = _isDirty, wasSaved As Boolean = _wasSaved
        Using ms As MemoryStream = Save()
            copy.Load(ms, Nothing)
        End Using
        _isDirty = wasDirty
        _wasSaved = wasSaved
        Return copy
    End Function
    ''' <summary>
    ''' A new session holding this one's question list (questions without responses, narratives,
    ''' groups), working in extractDirectory, to which the questions' files are copied.
    ''' </summary>
    Public Function ExtractQuestionList(ByVal extractDirectory As String) As TTSession
        ' Files named by each question, in Files and FilesRational, are copied from this session's
        ' working directory into the extract folder under their bare file names, overwriting
        ' existing files; missing sources are skipped. With no directory given, nothing is copied
        ' and the list works from the temp folder through WorkingDirectory's fallback.
        Dim list As New TTSession()
        list.WorkingDirectory = extractDirectory
        If Not String.IsNullOrEmpty(extractDirectory) Then
            Directory.CreateDirectory(extractDirectory)
            For Each f As String In _questions.SelectMany(Function(q) q.Files.Concat(q.FilesRational)).Distinct()
                Dim source As String = IO.Path.Combine(WorkingDirectory, f)
                If File.Exists(source) Then File.Copy(source, IO.Path.Combine(list.WorkingDirectory, IO.Path.GetFileName(f)), True)
            Next
        End If
        Using ms As MemoryStream = SaveQuestionList()
            ' The new list has no questions yet, so it reads this session's properties and takes
            ' its GUID and name. SaveQuestionList already omits responses. If loading fails,
            ' Nothing is returned.
            If Not list.LoadQuestionList(ms, Nothing, True) Then Return Nothing
        End Using
        list._sessionType = TTSessionType.QuestionList
        ' The list's repository ID is this session's repository ID, or this session's ID when none
        ' is set.
        list._repositoryID = If(_repositoryID = Guid.Empty, _sessionID, _repositoryID)
        Return list
    End Function
    ''' <summary>Removes what a session no longer needs: empty unknown questions, unused responders and empty groups.</summary>
    Public Sub Clean()
        ' Iterates snapshots because removal changes the collections. Only Unknown-type questions
        ' without responses are removed. Responders go when they have no response at all and no
        ' participant. The session is marked dirty even when nothing was removed.
        For Each q As TTQuestion In _questions.ToList()
            If q.TPQuestionType = TTQuestionType.Unknown AndAlso q.ResponseCount = 0 Then RaiseQuestionRemoved(q)
        Next
        For Each id As String In _responders.Keys.ToList()
            If ResponseCountOf(id) = 0 AndAlso _responders(id).Participant Is Nothing Then _responders.Remove(id)
        Next
        _unassignedAnonymousResponders.Clear()
        MakeDirty()
    End Sub
#End Region

#Region "Merging"
    ''' <summary>Moves the responses of the original device to the new device (on every question where the new device has none).</summary>
    Public Sub MergeResponses(ByRef originalParticipantDevice As String, ByRef newParticipantDevice As String)
        ' For each question: when the new device has no response, the original's raw response and
        ' time are added for it, and if AddResponse returns Nothing the original response is kept.
        ' When the new device already answered, its response stays and the original's is removed.
        ' MergeAssignedDevices then moves participants and the responder.
        If String.IsNullOrEmpty(originalParticipantDevice) OrElse String.IsNullOrEmpty(newParticipantDevice) OrElse originalParticipantDevice = newParticipantDevice Then Return
        For Each q As TTQuestion In _questions
            Dim r As TTResponse = q.Responses(originalParticipantDevice)
            If r Is Nothing Then Continue For
            If q.Responses(newParticipantDevice) Is Nothing Then
                Dim moved As TTResponse = q.AddResponse(newParticipantDevice, r.RawResponse, r.Time)
                If moved Is Nothing Then Continue For
            End If
            q.RemoveResponse(originalParticipantDevice)
        Next
        MergeAssignedDevices(originalParticipantDevice, newParticipantDevice)
        RaiseEvent MergeProgress()
    End Sub
    ''' <summary>
    ''' The participants are one person: the responses, attendance, events and messages of the
    ''' devices of the others move to the first participant's device; the others lose those devices.
    ''' </summary>
    Public Sub MergeResponses(ByVal mergeList As List(Of TTParticipant))
        If mergeList Is Nothing OrElse mergeList.Count < 2 OrElse mergeList(0) Is Nothing Then Return
        ' The first device of the first participant receives everything; a first participant
        ' without devices stops the merge.
        Dim into As String = mergeList(0).DeviceIDs.FirstOrDefault()
        If String.IsNullOrEmpty(into) Then Return
        For Each p As TTParticipant In mergeList.Skip(1)
            If p Is Nothing OrElse p Is mergeList(0) Then Continue For
            ' Device IDs are snapshotted because RemoveDevice changes the collection.
            For Each d As String In p.DeviceIDs.ToList()
                If d = into Then Continue For
                ' Removing the device from p first keeps MergeAssignedDevices from handing the
                ' target device to p.
                p.RemoveDevice(d)
                Dim from As String = d
                ' Attendance is merged before responses because MergeResponses ends by deleting
                ' the source responder, whose attendance offsets MergeAttendancePolls still reads.
                MergeAttendancePolls(from, into)
                MergeParticipantEvents(from, into)
                MergeMessages(from, into)
                MergeResponses(from, into)
            Next
        Next
    End Sub
    ''' <summary>
    ''' Participants of the original device get the new device instead; the original device's
    ''' responder goes away (its user data goes to the new device's responder when that is new).
    ''' </summary>
    Public Sub MergeAssignedDevices(ByRef originalParticipantDevice As String, ByRef newParticipantDevice As String)
        If String.IsNullOrEmpty(originalParticipantDevice) OrElse originalParticipantDevice = newParticipantDevice Then Return
        Dim original As String = originalParticipantDevice
        ' Snapshots with ToList because devices change inside the loop. A participant whose main
        ' DeviceID was the original gets the new device as main device, and the others get it as
        ' an extra device. With an empty new device, participants only lose the original.
        For Each p As TTParticipant In Participants.Where(Function(x) x.HasDevice(original)).ToList()
            Dim assigned As Boolean = p.DeviceID = original
            p.RemoveDevice(original)
            If Not String.IsNullOrEmpty(newParticipantDevice) Then
                If assigned Then p.DeviceID = newParticipantDevice Else p.AddDevice(newParticipantDevice)
            End If
        Next
        Dim r As TTResponder = Responder(originalParticipantDevice)
        If r Is Nothing Then Return
        ' The new device's responder is created only when missing, taking the original's names,
        ' user ID, email and test state. User data is applied only when the original has a first
        ' or last name. The original responder is removed either way.
        If Responder(newParticipantDevice) Is Nothing AndAlso Not String.IsNullOrEmpty(newParticipantDevice) Then
            Dim n As TTResponder = InternalAddResponder(newParticipantDevice, r.FirstName IsNot Nothing OrElse r.LastName IsNot Nothing, r.FirstName, r.LastName, r.UserID, r.Email)
            If n IsNot Nothing Then n.TestState = r.TestState
        End If
        _responders.Remove(originalParticipantDevice)
        MakeDirty()
    End Sub
    ''' <summary>The original device's participant events are re-made for the new device.</summary>
    Public Sub MergeParticipantEvents(ByRef originalParticipantDevice As String, ByRef newParticipantDevice As String)
        ' Events are changed in place, so their order stays the same.
        For i As Integer = 0 To TTParticipantEvents.Count - 1
            Dim e As TTParticipantEvent = TTParticipantEvents(i)
            If e.DeviceID = originalParticipantDevice Then e.DeviceID = newParticipantDevice
        Next
        MakeDirty()
    End Sub
    ''' <summary>An attendance poll the original device attended counts the new device as attending (at the original's offset unless it already did).</summary>
    Public Sub MergeAttendancePolls(ByRef originalParticipantDevice As String, ByRef newParticipantDevice As String)
        For Each a As TTAttendance In _attendance
            If a.DidAttend(originalParticipantDevice) Then
                ' When the new device already attended, its own offset stays. Otherwise its
                ' responder, created if needed, gets the original's offset for the poll, and then
                ' the original's attendance is cleared. The original's responder must still exist
                ' here, which is why MergeResponses(list) runs this step first.
                Dim r As TTResponder = If(a.DidAttend(newParticipantDevice), Nothing, AddResponder(newParticipantDevice))
                If r IsNot Nothing Then r.AttendanceOffset(a) = Responder(originalParticipantDevice).AttendanceOffset(a)
                a.DidAttend(originalParticipantDevice) = False
            End If
        Next
        MakeDirty()
    End Sub
    ''' <summary>Messages sent from or to the original device now name the new device.</summary>
    Public Sub MergeMessages(ByRef originalParticipantDevice As String, ByRef newParticipantDevice As String)
        For Each m As TTMessage In _userFeedBack
            ' Sender and recipient are both rewritten, so a message the device sent to itself ends
            ' up from and to the new device.
            If m.SourceDeviceID = originalParticipantDevice Then m.SourceDeviceID = newParticipantDevice
            If m.RecipientDeviceID = originalParticipantDevice Then m.RecipientDeviceID = newParticipantDevice
        Next
        MakeDirty()
    End Sub
    ''' <summary>Each inner list is one person: its participants are merged into the first and the others leave the list.</summary>
    Public Sub MergeParticipantLists(ByVal data As List(Of List(Of TTParticipant)))
        If data Is Nothing Then Return
        For Each group As List(Of TTParticipant) In data
            ' Groups of fewer than two are skipped. After merging, every participant but the first
            ' leaves the participant list. MergeProgress fires for each group,
            ' ParticipantListChanged fires once at the end, and the session is flagged as merged.
            If group Is Nothing OrElse group.Count < 2 Then Continue For
            MergeResponses(group)
            For Each p As TTParticipant In group.Skip(1)
                If p IsNot group(0) Then _participantList.RemoveParticipant(p)
            Next
            RaiseEvent MergeProgress()
        Next
        _merged = True
        RaiseParticipantListChanged()
    End Sub
    ''' <summary>
    ''' Groups of participants that are probably one person: this session's participants whose
    ''' responder has the same user ID (else the same name) as one in the master list.
    ''' </summary>
    Public Function CreateMergingSuggestions(ByVal MasterList As TTParticipantList) As List(Of List(Of TTParticipant))
        Dim result As New List(Of List(Of TTParticipant))
        Dim byKey As New Dictionary(Of String, List(Of TTParticipant))
        For Each r As TTResponder In _responders.Values
            If r.Participant Is Nothing Then Continue For
            ' The key is the lower-cased user ID, or else the lower-cased, trimmed first and last
            ' name. User IDs "ABC" and "abc" share U:abc. A responder with neither user ID nor
            ' names gives "N:" and is skipped. The prefixes keep a user ID from matching a name.
            Dim k As String = If(Not String.IsNullOrEmpty(r.UserID), "U:" & r.UserID.ToLowerInvariant(), "N:" & (If(r.FirstName, "") & " " & If(r.LastName, "")).Trim().ToLowerInvariant())
            If k = "N:" Then Continue For
            Dim lst As List(Of TTParticipant) = Nothing
            If Not byKey.TryGetValue(k, lst) Then
                lst = New List(Of TTParticipant)
                byKey.Add(k, lst)
            End If
            ' A participant is listed once even when several of its responders share the key.
            If Not lst.Contains(r.Participant) Then lst.Add(r.Participant)
        Next
        For Each kv As KeyValuePair(Of String, List(Of TTParticipant)) In byKey
            Dim lst As List(Of TTParticipant) = kv.Value
            ' Only user-ID keys are matched against the master list, whose participant goes first
            ' so that MergeParticipantLists merges into it. A group needs two or more members, so
            ' a lone local participant forms one only through a master-list match.
            If MasterList IsNot Nothing AndAlso kv.Key.StartsWith("U:") Then
                Dim m As TTParticipant = MasterList.FindParticipantByUserID(kv.Key.Substring(2))
                If m IsNot Nothing AndAlso Not lst.Contains(m) Then lst.Insert(0, m)
            End If
            If lst.Count > 1 Then result.Add(lst)
        Next
        Return result
    End Function
#End Region

End Class
