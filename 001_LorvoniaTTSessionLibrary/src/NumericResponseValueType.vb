''' <summary>
''' Grading modes for a numeric question: none, exact value, range, or either.
''' </summary>
Public Enum NumericResponseValueType
    None
    CorrectOnly
    RangeOnly
    CorrectAndRange
End Enum
