''' <summary>
''' Lists two choices of score calculation, SESSION and LAST_QUESTION, with no further logic.
''' </summary>
Public Enum TTScoreCalculation
    SESSION
    LAST_QUESTION
End Enum
