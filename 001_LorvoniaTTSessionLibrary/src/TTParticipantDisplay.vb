''' <summary>
''' Three options, NAME, DEVICE_ID and USER_ID, with the default values 0, 1 and 2.
''' </summary>
Public Enum TTParticipantDisplay
    NAME
    DEVICE_ID
    USER_ID
End Enum
