''' <summary>
''' Receives a session's events as they happen: a new question, a new participant, and error,
''' warning or progress messages, each a TTSessionCode with text data.
''' </summary>
Public Interface ITTSessionWatcher_Accessor
    Sub NewQuestion(ByVal question As TTQuestion)
    Sub NewParticipant(ByVal participant As TTParticipant)
    Sub ErrorMessage(ByVal message As TTSessionCode, ByVal data As String)
    Sub WarningMessage(ByVal message As TTSessionCode, ByVal data As String)
    Sub ProgressMessage(ByVal message As TTSessionCode, ByVal data As String)
End Interface
