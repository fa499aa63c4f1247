''' <summary>
''' Enumerates the question kinds; Unknown, the first member, is the default value.
''' </summary>
Public Enum TTQuestionType
    Unknown
    SingleResponse
    MultiResponse
    M2M
    ShortAnswer
    Essay
    Matching
    Numeric
    PriorityRanking
    HotSpot
    M2MLegacy
End Enum
