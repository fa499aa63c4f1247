''' <summary>
''' Describes a question that raises property-change events as its text, HTML, rationale, key and
''' picture setting change. It links the question to its parent list and its base question.
''' Responses can be reached as a whole, by position or by device ID, and a device's timestamped
''' responses are added one at a time and kept as a history. Scoring works on one response or on all
''' of them, and results, total correct and percent correct summarize it. HTML can be rendered for
''' three views, with or without the correct answer.
''' </summary>
Public Interface ITTQuestion
    Inherits System.ComponentModel.INotifyPropertyChanged
    ReadOnly Property Base() As TTQuestion
    Property HTML() As String
    Property HTMLRationale() As String
    ReadOnly Property HTMLRationaleWithFullImagePaths() As String
    ReadOnly Property HTMLWithFullImagePaths() As String
    Property IsPictureQuestion() As Boolean
    ReadOnly Property IsVersion() As Boolean
    Property Key() As String
    Property NarrativeGUID() As System.Guid
    ReadOnly Property Parent() As ITTQuestionList
    ReadOnly Property ResponseCount() As Integer
    ReadOnly Property ResponseHistoryEntries(ByVal sDeviceID As System.String) As System.Collections.Generic.IEnumerable(Of ResponseEntry)
    ReadOnly Property Responses() As System.Collections.Generic.IEnumerable(Of TTResponse)
    ReadOnly Property Responses(ByVal responseIndex As Integer) As TTResponse
    ReadOnly Property Responses(ByVal deviceID As System.String) As TTResponse
    ReadOnly Property ScoringInfo() As TTScoringInfo
    Property Text() As String
    ReadOnly Property TPQuestionType() As TTQuestionType
    Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As System.DateTime) As TTResponse
    Function GetPresentationHTML(ByVal showCorrectAnswer As Boolean) As String
    Function GetQuestionHTML(ByVal showCorrectAnswer As Boolean) As String
    Function GetResponseWareQuestionHTML(ByVal showCorrectAnswer As Boolean) As String
    Function GetResults() As TTResults
    Function GetResults(ByVal oList As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
    Function PercentCorrect() As Double
    Sub Remove()
    Sub Score()
    Sub Score(ByVal response As TTResponse)
    Function TotalCorrect() As Integer
End Interface
