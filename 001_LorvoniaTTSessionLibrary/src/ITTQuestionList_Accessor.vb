''' <summary>
''' Read-side view of a question list. Questions can be reached by index or key and counted in all
''' or per question type, and the list holds narratives and participants. Participants are found by
''' index or device ID, with an active subset, counts and an average score. The list also gives its
''' owning session, a master-list flag, a membership test, demographics, question reordering and
''' marking the list dirty.
''' </summary>
Public Interface ITTQuestionList_Accessor
    ReadOnly Property Text() As String
    ReadOnly Property QuestionListType() As ITTQuestionList.TTQuestionListType
    ReadOnly Property Questions() As IEnumerable(Of ITTQuestion)
    Default ReadOnly Property Item(ByVal index As Integer) As ITTQuestion
    Default ReadOnly Property Item(ByVal key As String) As ITTQuestion
    ReadOnly Property QuestionCount() As Integer
    ReadOnly Property QuestionCount(ByVal questionType As TTQuestionType) As Integer
    ReadOnly Property HasResponses() As Boolean
    ReadOnly Property Narratives() As List(Of TTNarrative)
    ReadOnly Property Narratives(ByVal index As Integer) As TTNarrative
    ReadOnly Property Participant(ByVal index As Integer) As TTParticipant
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
End Interface
