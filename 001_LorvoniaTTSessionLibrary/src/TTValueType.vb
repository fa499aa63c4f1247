''' <summary>
''' Marks an answer as incorrect, as having no value, or as correct.
''' </summary>
Public Enum TTValueType
    Incorrect
    NoValue
    Correct
End Enum
