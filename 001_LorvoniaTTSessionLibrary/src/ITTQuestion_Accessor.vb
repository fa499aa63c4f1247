''' <summary>
''' Mirrors ITTQuestion member for member, with two differences: it does not inherit
''' INotifyPropertyChanged, so callers get no change events through it. Its three HTML methods also
''' take showCorrectAnswer as an optional argument that defaults to False. It covers the same text,
''' HTML, rationale, key, parent and base links, per-device responses and history, scoring and
''' results.
''' </summary>
Public Interface ITTQuestion_Accessor
    Property Text() As String
    Property HTML() As String
    Property HTMLRationale() As String
    ReadOnly Property HTMLWithFullImagePaths() As String
    ReadOnly Property HTMLRationaleWithFullImagePaths() As String
    Property NarrativeGUID() As System.Guid
    ReadOnly Property TPQuestionType() As TTQuestionType
    Property Key() As String
    Property IsPictureQuestion() As Boolean
    ReadOnly Property ScoringInfo() As TTScoringInfo
    ReadOnly Property Parent() As ITTQuestionList
    ReadOnly Property Base() As TTQuestion
    ReadOnly Property IsVersion() As Boolean
    ReadOnly Property ResponseCount() As Integer
    ReadOnly Property Responses() As IEnumerable(Of TTResponse)
    ReadOnly Property Responses(ByVal responseIndex As Integer) As TTResponse
    ReadOnly Property Responses(ByVal deviceID As String) As TTResponse
    Function GetQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String
    Function GetPresentationHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String
    Function GetResponseWareQuestionHTML(Optional ByVal showCorrectAnswer As Boolean = False) As String
    Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As System.DateTime) As TTResponse
    Function TotalCorrect() As Integer
    Function PercentCorrect() As Double
    Function GetResults() As TTResults
    Function GetResults(ByVal oList As ICollection(Of TTParticipant)) As TTResults
    Sub Remove()
    Sub Score()
    Sub Score(ByVal response As TTResponse)
    ReadOnly Property ResponseHistoryEntries(ByVal sDeviceID As String) As IEnumerable(Of ResponseEntry)
End Interface
