Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO
Imports Lorvonia.TTSessionLibrary.TTEvents

Public Class TTSession
    Implements ITTQuestionList
    Public Property AcceptNewDevices() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property ActiveParticipants() As IEnumerable(Of TTParticipant) Implements ITTQuestionList.ActiveParticipants
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ActiveParticipantsCount() As Integer Implements ITTQuestionList.ActiveParticipantsCount
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property ActiveSeatCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property AllowInvalidResponses() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AllTags(ByVal p0 As String) As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Anonymous() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property AverageCalculatedScore() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AverageResponseCountPerResponder() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AverageScore() As Double Implements ITTQuestionList.AverageScore
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property BaseSession() As TTSession Implements ITTQuestionList.BaseSession
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property CalculatedPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property CompletedTests() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ContainsScreenshots() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ContainsScreenshots(ByVal p0 As ITTQuestion) As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ContainsVersion(ByVal p0 As String) As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property ControlNumber() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property CreationDate() As Date
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Date)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property CurrentNarrative() As TTNarrative
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTNarrative)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property CurrentQuestion() As TTQuestion
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTQuestion)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Description() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Extension() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property FileName() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Group(ByVal p0 As Integer) As TTQuestionGroup
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property GroupCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Groups() As System.Collections.Generic.IEnumerable(Of TTQuestionGroup)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HasRecordableData() As Boolean Implements ITTQuestionList.HasResponses
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HasTag(ByVal p0 As String) As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HasVersions() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HighestQuestionCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HighestResponseCount() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property History() As History
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As History)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property IgnoreResultRestrictions() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IgnoreResultsRestrictionsWithoutMarketType() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property InactiveParticipants() As IEnumerable(Of TTParticipant)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsAnonymous() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsAutoList() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsMasterList() As Boolean Implements ITTQuestionList.IsMasterList
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property LastQuestion() As TTQuestion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Merged() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property MetaData() As TTSessionMetaData
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTSessionMetaData)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Name() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property NarrativeCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Narratives() As System.Collections.Generic.List(Of TTNarrative) Implements ITTQuestionList.Narratives
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Narratives(ByVal p0 As Integer) As TTNarrative Implements ITTQuestionList.Narratives
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property OperatingSystem() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property OriginalVersion() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property ParticipantCount() As Integer Implements ITTQuestionList.ParticipantCount
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ParticipantList() As TTParticipantList
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participants() As IEnumerable(Of TTParticipant) Implements ITTQuestionList.Participants
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal p0 As Integer) As TTParticipant Implements ITTQuestionList.Participant
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal p0 As String) As TTParticipant Implements ITTQuestionList.Participant
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ParticipationPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Path() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property PerformancePoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property PlainFileName() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property ProductName() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property ProductVersion() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Question(ByVal p0 As Integer) As TTQuestion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Question(ByVal p0 As String) As TTQuestion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property QuestionCount() As Integer Implements ITTQuestionList.QuestionCount
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property QuestionCount(ByVal p0 As TTQuestionType) As Integer Implements ITTQuestionList.QuestionCount
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property QuestionCountByType(ByVal p0 As TTQuestionType) As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property QuestionListDate() As Date
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Date)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property QuestionListSource(ByVal p0 As String) As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property QuestionListType() As ITTQuestionList.TTQuestionListType Implements ITTQuestionList.QuestionListType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Questions() As System.Collections.Generic.IEnumerable(Of TTQuestion)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property RankingData(ByVal p0 As Integer) As TTRankingData
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property RepositoryID() As System.Guid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property RespondedVersionCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Responder(ByVal p0 As String) As TTResponder
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ResponderCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Responders() As IEnumerable(Of TTResponder)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property RuntimeSeatCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property SeatCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property SessionID() As System.Guid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property SessionType() As TTSessionType
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTSessionType)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Simulated() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property SourceID() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Tag(ByVal p0 As Integer) As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Tags() As System.Collections.Generic.IEnumerable(Of String)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Template() As TTQuestionListTemplate
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTQuestionListTemplate)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property TotalPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property TTQuestion(ByVal p0 As Integer) As ITTQuestion Implements ITTQuestionList.Question
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property TTQuestion(ByVal p0 As String) As ITTQuestion Implements ITTQuestionList.Question
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property TTQuestions() As System.Collections.Generic.IEnumerable(Of ITTQuestion) Implements ITTQuestionList.Questions
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property UserFeedBack() As IEnumerable(Of TTMessage)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property UserSubmittedFeedbackCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Version(ByVal p0 As Integer) As TTVersion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Version(ByVal p0 As String) As TTVersion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property VersionCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property VersionName() As String Implements ITTQuestionList.Text
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Versions() As IEnumerable(Of TTVersion)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property WasSaved() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property WorkingDirectory() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Private _acceptNewDevices As Boolean
    Private _activeSeatCount As Integer
    Private _attendance As System.Collections.Generic.List(Of TTAttendance)
    Private _feedbackCount As Integer
    Private _groups As System.Collections.Generic.List(Of TTQuestionGroup)
    Private _history As History
    Private _InstructorLicenses As System.Collections.Generic.SortedList(Of Integer, TTParticipant)
    Private _isDirty As Boolean
    Private _metaData As TTSessionMetaData
    Private _narratives As System.Collections.Generic.List(Of TTNarrative)
    Private _narrativesLookup As System.Collections.Generic.SortedList(Of String, TTNarrative)
    Private _participantList As TTParticipantList
    Private _questionListSource As System.Collections.Generic.SortedList(Of String, String)
    Private _questions As System.Collections.Generic.List(Of TTQuestion)
    Private _questionsLookup As System.Collections.Generic.SortedList(Of String, TTQuestion)
    Private _rankingDatas As System.Collections.Generic.SortedList(Of System.Guid, TTRankingData)
    Private _repositoryID As System.Guid
    Private _responders As System.Collections.Generic.SortedList(Of String, TTResponder)
    Private _runtimeSeatCount As Integer
    Private _tags As System.Collections.Generic.List(Of String)
    Private _unassignedAnonymousResponders As System.Collections.Generic.List(Of TTResponder)
    Private _userFeedBack As System.Collections.Generic.List(Of TTMessage)
    Private _versionList As System.Collections.Generic.List(Of TTVersion)
    Private _versions As System.Collections.Generic.SortedList(Of String, TTVersion)
    Public Function AddAttendance() As TTAttendance
        Throw New NotImplementedException()
    End Function
    Public Sub AddEvent(ByRef p0 As ITTEvent)
        Throw New NotImplementedException()
    End Sub
    Public Sub AddFeedback(ByVal p0 As TTMessage)
        Throw New NotImplementedException()
    End Sub
    Public Function AddGroup() As TTQuestionGroup
        Throw New NotImplementedException()
    End Function
    Public Sub AddNarrative(ByVal p0 As TTNarrative)
        Throw New NotImplementedException()
    End Sub
    Public Function AddQuestion(ByVal p0 As TTQuestionType) As TTQuestion
        Throw New NotImplementedException()
    End Function
    Public Function AddQuestionFromTemplate() As TTQuestion
        Throw New NotImplementedException()
    End Function
    Public Function AddQuestionFromTemplate(ByVal p0 As TTQuestionListTemplate.TTExternalQuestionType) As TTQuestion
        Throw New NotImplementedException()
    End Function
    Public Function AddRankingData(ByVal p0 As TTRankingData) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function AddResponder(ByVal p0 As String) As TTResponder
        Throw New NotImplementedException()
    End Function
    Public Function AddResponder(ByVal p0 As String, ByVal p1 As String, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String) As TTResponder
        Throw New NotImplementedException()
    End Function
    Public Sub AddTag(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Function AddVersion(ByVal p0 As String) As TTVersion
        Throw New NotImplementedException()
    End Function
    Public Shared AlwaysIgnoreResultRestrictions As Boolean
    Public Event AnswersChanged(ByVal p0 As TTQuestion)
    Public Event ApplyInstructorLicense(ByVal p0 As TTSession)
    Public Function ApplyParticipantList(ByVal p0 As TTParticipantList, ByVal p1 As SortedList(Of String, String), ByVal p2 As Boolean) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function Attendance(ByVal p0 As Integer) As TTAttendance
        Throw New NotImplementedException()
    End Function
    Public Function AttendanceCount() As Integer
        Throw New NotImplementedException()
    End Function
    Public Function AttendanceList() As System.Collections.Generic.IEnumerable(Of TTAttendance)
        Throw New NotImplementedException()
    End Function
    Public Function BuildDemographics() As List(Of TTDemographic) Implements ITTQuestionList.BuildDemographics
        Throw New NotImplementedException()
    End Function
    Public Sub BuildHTMLEnd(ByVal p0 As System.Text.StringBuilder)
        Throw New NotImplementedException()
    End Sub
    Public Sub BuildHTMLStart(ByVal p0 As System.Text.StringBuilder)
        Throw New NotImplementedException()
    End Sub
    Public Function BuildTeams() As Dictionary(Of String, TTTeam)
        Throw New NotImplementedException()
    End Function
    Public Sub Clean()
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearInstructorLicenses()
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearResponders()
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearResponses()
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearTags()
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearUserFeedback()
        Throw New NotImplementedException()
    End Sub
    Public Function ContainsQuestion(ByVal p0 As ITTQuestion) As Boolean Implements ITTQuestionList.ContainsQuestion
        Throw New NotImplementedException()
    End Function
    Public Function CopyNarrative(ByVal p0 As TTNarrative) As TTNarrative
        Throw New NotImplementedException()
    End Function
    Public Function CopyQuestion(ByVal p0 As TTQuestion) As TTQuestion
        Throw New NotImplementedException()
    End Function
    Public Function CopyQuestionListSource() As SortedList(Of String, String)
        Throw New NotImplementedException()
    End Function
    Public Function CopySession() As TTSession
        Throw New NotImplementedException()
    End Function
    Public Function CreateMergingSuggestions(ByVal p0 As TTParticipantList) As List(Of List(Of TTParticipant))
        Throw New NotImplementedException()
    End Function
    Public Shared DESCRIPTION_SEPERATOR As String
    Public Event ErrorMessage(ByVal p0 As TTSessionCode, ByVal p1 As String)
    Public Function ExactCopyQuestion(ByVal p0 As TTQuestion) As TTQuestion
        Throw New NotImplementedException()
    End Function
    Public Function ExtractQuestionList(ByVal p0 As String) As TTSession
        Throw New NotImplementedException()
    End Function
    Public Event FeedbackAdded(ByVal p0 As TTMessage)
    Public Function FetchRankingData(ByVal p0 As System.Guid) As TTRankingData
        Throw New NotImplementedException()
    End Function
    Public Function FindNarrative(ByVal p0 As System.Guid) As TTNarrative
        Throw New NotImplementedException()
    End Function
    Public Function FindQuestionByID(ByVal p0 As Guid) As TTQuestion
        Throw New NotImplementedException()
    End Function
    Public Function FindQuestionByRepollID(ByVal p0 As Guid) As TTQuestion
        Throw New NotImplementedException()
    End Function
    Public Sub GetDemographicsFromParticipantList(ByRef p0 As List(Of TTDemographic))
        Throw New NotImplementedException()
    End Sub
    Public Sub GetDemographicsFromQuestions(ByRef p0 As List(Of TTDemographic))
        Throw New NotImplementedException()
    End Sub
    Public Function GetParticipantLeaderboard(ByVal p0 As Integer, ByVal p1 As Integer) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function GetTeamLeaderboard(ByVal p0 As Integer, ByVal p1 As Boolean, ByVal p2 As Boolean) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function GetTeamMVP(ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As Boolean) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Sub GetTeamsFromParticipantList(ByRef p0 As Dictionary(Of String, TTTeam))
        Throw New NotImplementedException()
    End Sub
    Public Sub GetTeamsFromQuestions(ByRef p0 As Dictionary(Of String, TTTeam))
        Throw New NotImplementedException()
    End Sub
    Public Function IndexOf(ByVal p0 As TTQuestion) As Integer
        Throw New NotImplementedException()
    End Function
    Public Function InternalAddResponder(ByVal p0 As String, ByVal p1 As Boolean, ByVal p2 As String, ByVal p3 As String, ByVal p4 As String, ByVal p5 As String) As TTResponder
        Throw New NotImplementedException()
    End Function
    Public Function InternalApplyParticipantList(ByVal p0 As TTParticipantList, ByVal p1 As SortedList(Of String, String), ByVal p2 As Boolean) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Key As Long
    Public Function Load(ByVal p0 As System.IO.Stream, ByVal p1 As QuestionTypeCounts) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub LoadAttendance(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadFeedback(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadLegacyEvents(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadMessages(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadNarratives(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadParticipantEvents(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadProperties(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadQuestionGroups(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Function LoadQuestionList(ByVal p0 As Stream, ByVal p1 As QuestionTypeCounts, ByVal p2 As Boolean) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub LoadQuestionList(ByVal p0 As System.Xml.XmlReader, ByVal p1 As QuestionTypeCounts, ByVal p2 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadQuestions(ByVal p0 As System.Xml.XmlReader, ByVal p1 As QuestionTypeCounts, ByVal p2 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadResponders(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadSessionEvents(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadVersions(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Function MakeAnonymous() As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function MakeAutoList() As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub MakeDirty() Implements ITTQuestionList.MakeDirty
        Throw New NotImplementedException()
    End Sub
    Public Sub MergeAssignedDevices(ByRef p0 As String, ByRef p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub MergeAttendancePolls(ByRef p0 As String, ByRef p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub MergeMessages(ByRef p0 As String, ByRef p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub MergeParticipantEvents(ByRef p0 As String, ByRef p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub MergeParticipantLists(ByVal p0 As List(Of List(Of TTParticipant)))
        Throw New NotImplementedException()
    End Sub
    Public Event MergeProgress()
    Public Sub MergeResponses(ByRef p0 As String, ByRef p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub MergeResponses(ByVal p0 As List(Of TTParticipant))
        Throw New NotImplementedException()
    End Sub
    Public Sub MoveQuestion(ByVal p0 As Integer, ByVal p1 As Integer) Implements ITTQuestionList.MoveQuestion
        Throw New NotImplementedException()
    End Sub
    Public Event ParticipantAdded(ByVal p0 As TTParticipant)
    Public Event ParticipantInfoChanged(ByVal p0 As TTParticipant)
    Public Event ParticipantListChanged()
    Public Event ParticipantRemoved()
    Public Event ParticipantReset(ByVal p0 As TTParticipant)
    Public Function PollQuestion(ByVal p0 As TTQuestion) As TTQuestion
        Throw New NotImplementedException()
    End Function
    Public Function ProcessHTMLForFullPath(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Function ProcessHTMLForResponseWare(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Event ProgressMessage(ByVal p0 As TTSessionCode, ByVal p1 As String)
    Public Event QuestionAdded(ByVal p0 As TTQuestion)
    Public Event QuestionRemoved(ByVal p0 As TTQuestion)
    Public Sub RaiseApplyInstructorLicense()
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseErrorMessage(ByVal p0 As TTSessionCode, ByVal p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseFeedbackAdded(ByVal p0 As Object)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseParticipantAdded(ByVal p0 As TTParticipant)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseParticipantInfoChanged(ByVal p0 As TTParticipant)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseParticipantListChanged()
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseParticipantRemoved()
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseParticipantReset(ByVal p0 As TTParticipant)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseProgressMessage(ByVal p0 As TTSessionCode, ByVal p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseQuestionAdded(ByVal p0 As TTQuestion)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseQuestionChanged(ByVal p0 As TTQuestion)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseQuestionRemoved(ByVal p0 As TTQuestion)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseResponseReceived(ByVal p0 As TTResponse)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseResponsesCleared()
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseSessionLoaded()
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseVersionAdded(ByVal p0 As TTVersion)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseVersionChanged(ByVal p0 As TTVersion)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseVersionRemoved(ByVal p0 As TTVersion)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseWarningMessage(ByVal p0 As TTSessionCode, ByVal p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub ReapplyInstructorLicenses()
        Throw New NotImplementedException()
    End Sub
    Public Sub RemoveGroup(ByVal p0 As TTQuestionGroup)
        Throw New NotImplementedException()
    End Sub
    Public Function RemoveLastQuestion() As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub RemoveNarrative(ByVal p0 As TTNarrative)
        Throw New NotImplementedException()
    End Sub
    Public Sub RemoveParticipantList()
        Throw New NotImplementedException()
    End Sub
    Public Function RemoveRankingData(ByVal p0 As System.Guid) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function RemoveResponder(ByVal p0 As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub RemoveTag(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Function RemoveVersion(ByVal p0 As TTVersion, ByVal p1 As Boolean) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function RenameVersion(ByVal p0 As TTVersion, ByVal p1 As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function ReplaceVersion(ByVal p0 As TTVersion, ByVal p1 As TTVersion, ByVal p2 As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub ResetUserFeedback()
        Throw New NotImplementedException()
    End Sub
    Public Event ResponseReceived(ByVal p0 As TTResponse)
    Public Event ResponsesCleared()
    Public Function Save() As System.IO.MemoryStream
        Throw New NotImplementedException()
    End Function
    Public Sub SaveAttendance(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveEvents(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveMessages(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveNarratives(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveProperties(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveQuestionGroups(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Function SaveQuestionList() As MemoryStream
        Throw New NotImplementedException()
    End Function
    Public Sub SaveQuestionList(ByRef p0 As System.Xml.XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveResponders(ByVal p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Event SaveState(ByVal p0 As Boolean)
    Public Sub SaveVersions(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Event SessionLoaded()
    Public Sub SetInstructorLicense(ByVal p0 As TTParticipant)
        Throw New NotImplementedException()
    End Sub
    Public Sub SetQuestionListSource(ByVal p0 As SortedList(Of String, String))
        Throw New NotImplementedException()
    End Sub
    Public Sub SetTags(ByVal p0 As String, ByVal p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Function SortParticipantsByScore(ByVal p0 As Integer, ByVal p1 As TTQuestion) As TTParticipant()
        Throw New NotImplementedException()
    End Function
    Public TTParticipantEvents As System.Collections.Generic.List(Of TTEvents.TTParticipantEvent)
    Public TTSessionEvents As System.Collections.Generic.List(Of TTEvents.TTSessionEvent)
    Public Event VersionAdded(ByVal p0 As TTVersion)
    Public Event VersionChanged(ByVal p0 As TTVersion)
    Public Event VersionRemoved(ByVal p0 As TTVersion)
    Public Event WarningMessage(ByVal p0 As TTSessionCode, ByVal p1 As String)
    Public Shared XMLVersion As String
    Public Class ParticipantScoreComparer
        Implements IComparer(Of TTParticipant)
        Public Function Compare(ByVal p0 As TTParticipant, ByVal p1 As TTParticipant) As Integer Implements IComparer(Of TTParticipant).Compare
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class TeamScoreComparer
        Implements IComparer(Of TTTeam)
        Private _includeNonResponders As Boolean
        Public Function Compare(ByVal p0 As TTTeam, ByVal p1 As TTTeam) As Integer Implements IComparer(Of TTTeam).Compare
            Throw New NotImplementedException()
        End Function
    End Class
End Class
