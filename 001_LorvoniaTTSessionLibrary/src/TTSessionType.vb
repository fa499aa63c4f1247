''' <summary>
''' Names the session kinds; QuestionList is zero, the default, and Unknown is one.
''' </summary>
Public Enum TTSessionType
    QuestionList
    Unknown
    Manual
    DraleZa
    TPAW
    RCAW
    LorvoniaKey
    TestingPoint
    HighStakes
End Enum
