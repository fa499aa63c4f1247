Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTQuestion
    Implements ITTQuestion
    Implements System.ComponentModel.INotifyPropertyChanged
    Public Property Anonymous() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Asked() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Base() As TTQuestion Implements ITTQuestion.Base
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overridable ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property CountdownTime() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property CountdownTimer() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property EmptyQuestionText() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property EndTime() As DateTime
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As DateTime)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property ExceedsSeatCount(ByVal p0 As Boolean) As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Files() As IEnumerable(Of String)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property FilesRational() As IEnumerable(Of String)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overridable Property FirstResponseOnly() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Group() As TTQuestionGroup
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTQuestionGroup)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property GroupAssignment() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property GUID() As System.Guid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property HasScreenshot() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HasStandard(ByVal p0 As TTStandard) As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property HTML() As String Implements ITTQuestion.HTML
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property HTMLRationale() As String Implements ITTQuestion.HTMLRationale
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property HTMLRationaleWithFullImagePaths() As String Implements ITTQuestion.HTMLRationaleWithFullImagePaths
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HTMLWithFullImagePaths() As String Implements ITTQuestion.HTMLWithFullImagePaths
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IncludeinParticipantList() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Index() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overridable ReadOnly Property IsGraded() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IsPictureQuestion() As Boolean Implements ITTQuestion.IsPictureQuestion
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property IsVersion() As Boolean Implements ITTQuestion.IsVersion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Key() As String Implements ITTQuestion.Key
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overridable ReadOnly Property MaxPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property NarrativeGUID() As System.Guid Implements ITTQuestion.NarrativeGUID
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Parent() As TTSession
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTSession)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Picture() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property QuestionListParent() As ITTQuestionList Implements ITTQuestion.Parent
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property RepollGUID() As System.Guid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property ResponseCount() As Integer Implements ITTQuestion.ResponseCount
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property ResponseGrid() As TTQuestion.TTResponseGrid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTQuestion.TTResponseGrid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property ResponseHistory(ByVal p0 As String) As ResponseHistory
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ResponseHistoryEntries(ByVal p0 As String) As IEnumerable(Of ResponseEntry) Implements ITTQuestion.ResponseHistoryEntries
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Responses() As IEnumerable(Of TTResponse) Implements ITTQuestion.Responses
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Responses(ByVal p0 As Integer) As TTResponse Implements ITTQuestion.Responses
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Responses(ByVal p0 As String) As TTResponse Implements ITTQuestion.Responses
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ScoringInfo() As TTScoringInfo Implements ITTQuestion.ScoringInfo
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property ShowResults() As Boolean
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
    Public Property Standards() As List(Of TTStandard)
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As List(Of TTStandard))
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property StartTime() As DateTime
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As DateTime)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Team() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Text() As String Implements ITTQuestion.Text
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property TextRationale() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overridable ReadOnly Property TPQuestionType() As TTQuestionType Implements ITTQuestion.TPQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property TTProperty(ByVal p0 As String) As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property UseCorrectAnswerIndicator() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property VersionList() As List(Of TTVersion)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Wager() As TTWager
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTWager)
            Throw New NotImplementedException()
        End Set
    End Property
    Private _anonymous As Boolean
    Private _asked As Boolean
    Private _countdownTime As Integer
    Private _demographicAssignment As Boolean
    Private Shared _emptyQuestionText As String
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
    Private _properties As SortedList(Of String, String)
    Private _responseGrid As TTQuestion.TTResponseGrid
    Private _responseHistory As SortedList(Of String, ResponseHistory)
    Private _responses As SortedList(Of String, TTResponse)
    Private _scored As Boolean
    Private _scoringInfo As TTScoringInfo
    Private _showResults As Boolean
    Private _startTime As DateTime
    Private _team As Boolean
    Private _text As String
    Private _textRationale As String
    Private _useCorrectAnswerIndicator As Boolean
    Public Function AddAnonymousResponse(ByVal p0 As String, ByVal p1 As String, ByVal p2 As DateTime) As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Sub AddFile(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub AddRationaleFile(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Function AddResponder(ByVal p0 As String) As TTResponder
        Throw New NotImplementedException()
    End Function
    Public Overridable Function AddResponse(ByVal p0 As String, ByVal p1 As String, ByVal p2 As DateTime) As TTResponse Implements ITTQuestion.AddResponse
        Throw New NotImplementedException()
    End Function
    Public Sub AddResponseEntry(ByVal p0 As String, ByVal p1 As String, ByVal p2 As DateTime)
        Throw New NotImplementedException()
    End Sub
    Public Overridable Sub AddToParticipantList()
        Throw New NotImplementedException()
    End Sub
    Public Sub ApplyTemplate()
        Throw New NotImplementedException()
    End Sub
    Public Sub BuildHTMLQuestion(ByVal p0 As StringBuilder)
        Throw New NotImplementedException()
    End Sub
    Public categoryList As List(Of String)
    Public Sub ClearFiles()
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearResponses()
        Throw New NotImplementedException()
    End Sub
    Public Function DealWithInvalid(ByVal p0 As String, ByVal p1 As String, ByVal p2 As DateTime) As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Sub DeleteFile(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub DeleteRationaleFile(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub ExactCopyQuestion(ByVal p0 As TTQuestion)
        Throw New NotImplementedException()
    End Sub
    Public Function GetFastestResponders(ByVal p0 As Boolean) As List(Of TTParticipant)
        Throw New NotImplementedException()
    End Function
    Public Function GetFastestResponders2(ByVal p0 As Integer, ByVal p1 As Boolean, ByVal p2 As Integer) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overridable Function GetNewResponseObject() As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Function GetParticipantLeaderboard(ByVal p0 As Integer, ByVal p1 As Integer) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function GetParticipantListCount(ByVal p0 As ICollection(Of TTParticipant)) As Integer
        Throw New NotImplementedException()
    End Function
    Public Function GetPresentationHTML(ByVal p0 As Boolean) As String Implements ITTQuestion.GetPresentationHTML
        Throw New NotImplementedException()
    End Function
    Public Overridable Function GetQuestionHTML(ByVal p0 As Boolean) As String Implements ITTQuestion.GetQuestionHTML
        Throw New NotImplementedException()
    End Function
    Public Overridable Function GetResponseWareQuestionHTML(ByVal p0 As Boolean) As String Implements ITTQuestion.GetResponseWareQuestionHTML
        Throw New NotImplementedException()
    End Function
    Public Function GetRestrictedResponseSet(ByVal p0 As ICollection(Of TTParticipant)) As List(Of TTResponse)
        Throw New NotImplementedException()
    End Function
    Public Overridable Function GetResults() As TTResults Implements ITTQuestion.GetResults
        Throw New NotImplementedException()
    End Function
    Public Overridable Function GetResults(ByVal p0 As ICollection(Of TTParticipant)) As TTResults Implements ITTQuestion.GetResults
        Throw New NotImplementedException()
    End Function
    Public Function GetTeamLeaderboard(ByVal p0 As Integer, ByVal p1 As Boolean, ByVal p2 As Boolean) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function GetTeamMVP(ByVal p0 As Integer, ByVal p1 As Integer, ByVal p2 As Boolean) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overridable Function InternalScore(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
    Public IsValid As Boolean
    Public Overridable Sub Load(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Overridable Function LoadChild(ByVal p0 As XmlReader) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Overridable Function LoadFiles(ByVal p0 As XmlReader) As System.Collections.Generic.List(Of String)
        Throw New NotImplementedException()
    End Function
    Public Sub LoadMetaData(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadMetaDataAndStandards(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadRationale(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadResponseHistory(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadResponses(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadStandards(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub MakeAnonymous()
        Throw New NotImplementedException()
    End Sub
    Public Sub NotifyPropertyChanged(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Function PercentCorrect() As Double Implements ITTQuestion.PercentCorrect
        Throw New NotImplementedException()
    End Function
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
    Public Sub Remove() Implements ITTQuestion.Remove
        Throw New NotImplementedException()
    End Sub
    Public Function RemoveResponse(ByVal p0 As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Overridable Sub Save(ByRef p0 As XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveChildren(ByRef p0 As XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveFiles(ByVal p0 As XmlWriter, ByVal p1 As List(Of String))
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveMetadata(ByRef p0 As XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveResponseHistory(ByRef p0 As XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveResponses(ByRef p0 As XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveStandards(ByVal p0 As XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveWager(ByRef p0 As XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Overridable Sub Score() Implements ITTQuestion.Score
        Throw New NotImplementedException()
    End Sub
    Public Sub Score(ByVal p0 As TTResponse) Implements ITTQuestion.Score
        Throw New NotImplementedException()
    End Sub
    Public Sub SetWager(ByVal p0 As TTWager)
        Throw New NotImplementedException()
    End Sub
    Public Function TotalCorrect() As Integer Implements ITTQuestion.TotalCorrect
        Throw New NotImplementedException()
    End Function
    Public Event TTPropertyChanged(ByVal p0 As String)
    Public UnknownAttributes As Dictionary(Of String, String)
    Public UnknownChildren As Dictionary(Of String, XmlNode)
    Public Enum TTResponseGrid
        NONE
        TABLE
        RESPONSE
        NONRESPONSE
    End Enum
End Class
