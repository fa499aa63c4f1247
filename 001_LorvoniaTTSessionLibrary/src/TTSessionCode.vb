''' <summary>
''' Lists fifteen session codes whose values count up from zero in the order declared, so Success is
''' 0 and UnknownXMLNode is 14.
''' </summary>
Public Enum TTSessionCode
    Success
    Unknown
    LoadingSessionFile
    LoadingParticipantList
    LoadingQuestions
    OnQuestion
    OnParticipant
    Scoring
    CalculatingResults
    LoadingResponses
    NotSessionFile
    UnsupportedVersion
    UnknownQuestionType
    InvalidQuestionStructure
    UnknownXMLNode
End Enum
