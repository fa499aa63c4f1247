' Stand-in for the response receivers (clicker hardware) that the add-in polls. It is not the
' real device driver: it hands each (device id, answer) pair to the add-in's polling state, as a
' receiver does when a keypad answers.
Public Class StandInReceiver
    Public Function Send(ByVal deviceID As String, ByVal answer As String) As Boolean
        Return TTPollingController.ResponseDevices.ReceiveResponse(deviceID, answer)
    End Function
End Class
