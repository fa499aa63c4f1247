' Declares a view of an ordered list of questions, tied to a base session, with its narratives,
' participants, average score and demographics. Questions and participants can be looked up by
' index or by key. Beyond lookups, it offers MoveQuestion to reorder and MakeDirty.
Partial Public Interface ITTQuestionList
    ReadOnly Property Text() As String
    ReadOnly Property QuestionListType() As ITTQuestionList.TTQuestionListType
    ReadOnly Property Questions() As IEnumerable(Of ITTQuestion)
    ReadOnly Property Question(ByVal index As Integer) As ITTQuestion
    ReadOnly Property Question(ByVal key As String) As ITTQuestion
    ReadOnly Property QuestionCount() As Integer
    ''' <summary>
    ''' This overload counts only questions of the given type.
    ''' </summary>
    ReadOnly Property QuestionCount(ByVal questionType As TTQuestionType) As Integer

    ReadOnly Property HasResponses() As Boolean
    ReadOnly Property Narratives() As List(Of TTNarrative)
    ReadOnly Property Narratives(ByVal index As Integer) As TTNarrative
    ReadOnly Property Participant(ByVal index As Integer) As TTParticipant
    ''' <summary>
    ''' Participants are keyed by a device ID string as well as by position.
    ''' </summary>
    ReadOnly Property Participant(ByVal deviceID As String) As TTParticipant
    ReadOnly Property Participants() As IEnumerable(Of TTParticipant)
    ReadOnly Property ParticipantCount() As Integer

    ReadOnly Property ActiveParticipants() As IEnumerable(Of TTParticipant)
    ReadOnly Property ActiveParticipantsCount() As Integer

    ReadOnly Property AverageScore() As Double

    ReadOnly Property BaseSession() As TTSession
    ReadOnly Property IsMasterList() As Boolean

    Function ContainsQuestion(ByVal oQuestion As ITTQuestion) As Boolean
    Function BuildDemographics() As List(Of TTDemographic)

    Sub MoveQuestion(ByVal originalIndex As Integer, ByVal newIndex As Integer)
    Sub MakeDirty()

    ''' <summary>
    ''' Enum nested in the interface; Unknown, the first member, is its default zero value.
    ''' </summary>
    Enum TTQuestionListType
        Unknown
        Session
        Version
    End Enum

End Interface
