Imports System.Xml

''' <summary>
''' A question as it stands in one version of a session: the session's (base) question seen through
''' the version. Responses and results go to and come from the base question; results are those
''' of the version's participants. Create gives the kind of versioned question the base needs.
''' As an ITTQuestion (the version's question list) it gives the base question's texts and responses.
''' </summary>
Public Class TTVersionedQuestion
    Implements ITTQuestion

    ''' <summary>A versioned question whose Base (and Version) are set afterwards.</summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal oBase As TTQuestion, ByVal oVersion As TTVersion)
        Base = oBase
        _version = oVersion
    End Sub

    ''' <summary>A versioned question for the base question: a multiple-choice one for a MultiChoiceQuestion.</summary>
    Public Shared Function Create(ByVal oBase As TTQuestion, ByVal oVersion As TTVersion) As TTVersionedQuestion
        If TypeOf oBase Is MultiChoiceQuestion Then Return New TTVersionedMultiChoiceQuestion(oBase, oVersion)
        Return New TTVersionedQuestion(oBase, oVersion)
    End Function

    ''' <summary>The session's question this one shows.</summary>
    Public Overridable Property Base() As TTQuestion
        Get
            Return _base
        End Get
        Set(ByVal value As TTQuestion)
            _base = value
        End Set
    End Property
    Public Property Version() As TTVersion
        Get
            Return _version
        End Get
        Set(ByVal value As TTVersion)
            _version = value
        End Set
    End Property
    Public Overridable ReadOnly Property IsGraded() As Boolean
        Get
            Return Base.IsGraded
        End Get
    End Property
    Public Overridable ReadOnly Property ResponseHistoryEntries(ByVal sDeviceID As String) As IEnumerable(Of ResponseEntry) Implements ITTQuestion.ResponseHistoryEntries
        Get
            Return Base.ResponseHistoryEntries(sDeviceID)
        End Get
    End Property
    Private _base As TTQuestion
    Private _version As TTVersion

#Region "ITTQuestion: the base question's"
    Private ReadOnly Property BaseQuestion() As TTQuestion Implements ITTQuestion.Base
        Get
            Return Base
        End Get
    End Property
    Public Property HTML() As String Implements ITTQuestion.HTML
        Get
            Return Base.HTML
        End Get
        Set(ByVal value As String)
            Base.HTML = value
        End Set
    End Property
    Public Property HTMLRationale() As String Implements ITTQuestion.HTMLRationale
        Get
            Return Base.HTMLRationale
        End Get
        Set(ByVal value As String)
            Base.HTMLRationale = value
        End Set
    End Property
    Public ReadOnly Property HTMLRationaleWithFullImagePaths() As String Implements ITTQuestion.HTMLRationaleWithFullImagePaths
        Get
            Return Base.HTMLRationaleWithFullImagePaths
        End Get
    End Property
    Public ReadOnly Property HTMLWithFullImagePaths() As String Implements ITTQuestion.HTMLWithFullImagePaths
        Get
            Return Base.HTMLWithFullImagePaths
        End Get
    End Property
    Public Property IsPictureQuestion() As Boolean Implements ITTQuestion.IsPictureQuestion
        Get
            Return Base.IsPictureQuestion
        End Get
        Set(ByVal value As Boolean)
            Base.IsPictureQuestion = value
        End Set
    End Property
    ''' <summary>True while the question stands in a version.</summary>
    Public ReadOnly Property IsVersion() As Boolean Implements ITTQuestion.IsVersion
        Get
            Return _version IsNot Nothing
        End Get
    End Property
    Public Property Key() As String Implements ITTQuestion.Key
        Get
            Return Base.Key
        End Get
        Set(ByVal value As String)
            Base.Key = value
        End Set
    End Property
    Public Property NarrativeGUID() As System.Guid Implements ITTQuestion.NarrativeGUID
        Get
            Return Base.NarrativeGUID
        End Get
        Set(ByVal value As System.Guid)
            Base.NarrativeGUID = value
        End Set
    End Property
    ''' <summary>The version as question list.</summary>
    Private ReadOnly Property QuestionListParent() As ITTQuestionList Implements ITTQuestion.Parent
        Get
            Return _version
        End Get
    End Property
    Public ReadOnly Property ResponseCount() As Integer Implements ITTQuestion.ResponseCount
        Get
            Return Base.ResponseCount
        End Get
    End Property
    Public ReadOnly Property Responses() As IEnumerable(Of TTResponse) Implements ITTQuestion.Responses
        Get
            Return Base.Responses
        End Get
    End Property
    Public ReadOnly Property Responses(ByVal responseIndex As Integer) As TTResponse Implements ITTQuestion.Responses
        Get
            Return Base.Responses(responseIndex)
        End Get
    End Property
    Public ReadOnly Property Responses(ByVal deviceID As String) As TTResponse Implements ITTQuestion.Responses
        Get
            Return Base.Responses(deviceID)
        End Get
    End Property
    Public ReadOnly Property ScoringInfo() As TTScoringInfo Implements ITTQuestion.ScoringInfo
        Get
            Return Base.ScoringInfo
        End Get
    End Property
    Public Property Text() As String Implements ITTQuestion.Text
        Get
            Return Base.Text
        End Get
        Set(ByVal value As String)
            Base.Text = value
        End Set
    End Property
    Public ReadOnly Property TPQuestionType() As TTQuestionType Implements ITTQuestion.TPQuestionType
        Get
            Return Base.TPQuestionType
        End Get
    End Property
    Public Function GetPresentationHTML(ByVal showCorrectAnswer As Boolean) As String Implements ITTQuestion.GetPresentationHTML
        Return Base.GetPresentationHTML(showCorrectAnswer)
    End Function
    Public Function PercentCorrect() As Double Implements ITTQuestion.PercentCorrect
        Return Base.PercentCorrect()
    End Function
    Public Function TotalCorrect() As Integer Implements ITTQuestion.TotalCorrect
        Return Base.TotalCorrect()
    End Function
    ''' <summary>Takes the question off the session (and so off every version).</summary>
    Public Sub Remove() Implements ITTQuestion.Remove
        Base.Remove()
    End Sub
    Public Sub Score() Implements ITTQuestion.Score
        Base.Score()
    End Sub
    Public Sub Score(ByVal response As TTResponse) Implements ITTQuestion.Score
        Base.Score(response)
    End Sub
    ''' <summary>The base question's PropertyChanged.</summary>
    Public Custom Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        AddHandler(ByVal value As System.ComponentModel.PropertyChangedEventHandler)
            AddHandler Base.PropertyChanged, value
        End AddHandler
        RemoveHandler(ByVal value As System.ComponentModel.PropertyChangedEventHandler)
            RemoveHandler Base.PropertyChanged, value
        End RemoveHandler
        RaiseEvent(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
            Base.NotifyPropertyChanged(e.PropertyName)
        End RaiseEvent
    End Event
#End Region

    ''' <summary>A response given in this version; it is stored on the base question.</summary>
    Public Overridable Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse Implements ITTQuestion.AddResponse
        Return Base.AddResponse(deviceID, response, timeStamp)
    End Function
    ''' <summary>The results of the version's participants (all responses without a version).</summary>
    Public Overridable Function GetResults() As TTResults Implements ITTQuestion.GetResults
        If _version Is Nothing Then Return GetResults(Nothing)
        Return GetResults(New List(Of TTParticipant)(_version.Participants))
    End Function
    Public Overridable Function GetResults(ByVal oList As ICollection(Of TTParticipant)) As TTResults Implements ITTQuestion.GetResults
        Return Base.GetResults(oList)
    End Function
    Public Overridable Function GetQuestionHTML(ByVal showCorrectAnswer As Boolean) As String Implements ITTQuestion.GetQuestionHTML
        Return Base.GetQuestionHTML(showCorrectAnswer)
    End Function
    Public Overridable Function GetResponseWareQuestionHTML(ByVal showCorrectAnswer As Boolean) As String Implements ITTQuestion.GetResponseWareQuestionHTML
        Return Base.GetResponseWareQuestionHTML(showCorrectAnswer)
    End Function

    ''' <summary>Writes &lt;Question ID="base question's GUID"/&gt;.</summary>
    Public Overridable Sub Save(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kVersionQuestion)
        xWriter.WriteAttributeString(XMLTags.kQuestionID, Base.GUID.ToString())
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Reads what Save wrote (reader on the &lt;Question&gt; element; left after it): the versioned
    ''' question of the version's session question with that ID, with its answer order (AnswerMap)
    ''' for a multiple-choice question; Nothing when the session has no such question.
    ''' </summary>
    Public Shared Function Load(ByVal srData As XmlReader, ByVal oVersion As TTVersion) As TTVersionedQuestion
        Dim x As XElement = XMLMethods.ReadElement(srData)
        Dim sID As String = CStr(x.Attribute(XMLTags.kQuestionID))
        If String.IsNullOrEmpty(sID) OrElse oVersion Is Nothing OrElse oVersion.BaseSession Is Nothing Then Return Nothing
        Dim oBase As TTQuestion = oVersion.BaseSession.FindQuestionByID(New System.Guid(sID))
        If oBase Is Nothing Then Return Nothing
        Dim vq As TTVersionedQuestion = Create(oBase, oVersion)
        Dim map As XElement = x.Element(XMLTags.kAnswerMap)
        If map IsNot Nothing AndAlso map.Value <> "" AndAlso TypeOf vq Is TTVersionedMultiChoiceQuestion Then
            DirectCast(vq, TTVersionedMultiChoiceQuestion).MapAnswers(map.Value.Split(","c).Select(Function(s) XmlConvert.ToInt32(s)).ToArray())
        End If
        Return vq
    End Function
End Class
