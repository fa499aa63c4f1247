Namespace Global.TTPollingController
    ''' <summary>
    ''' The add-in's polling state over its response devices. Receivers hand each response to
    ''' ReceiveResponse while polling is open; it goes to the session's current question.
    ''' </summary>
    Public Module ResponseDevices
        Public ReadOnly Property IsPolling As Boolean
        Public ReadOnly Property HasFreshData As Boolean

        Public Sub StartPolling()
            _IsPolling = True
            _HasFreshData = False
        End Sub

        Public Function ReceiveResponse(ByVal deviceID As String, ByVal response As String) As Boolean
            Dim question As TTQuestion = TTResponseWare.ControlModule.m_oSession?.CurrentQuestion
            If Not _IsPolling OrElse question Is Nothing Then Return False
            question.AddResponse(deviceID, response, Date.Now)
            _HasFreshData = True
            Return True
        End Function

        ''' <summary>
        ''' Closes polling. The fresh-data flag stays set unless clearFreshData is True, so the
        ''' caller can still decide whether to gather results.
        ''' </summary>
        Public Sub EndPolling(ByVal clearFreshData As Boolean)
            _IsPolling = False
            If clearFreshData Then _HasFreshData = False
        End Sub
    End Module
End Namespace
