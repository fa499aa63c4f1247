' Session event for invalid feedback. Parameter 0 is the device ID and parameter 1 the feedback
' text, each empty when absent, and Save writes them back in that order so Load rebuilds the same
' event.
Imports System.Xml

Namespace TTEvents
    Public Class BadFeedbackEvent
        Inherits TTEvents.TTSessionEvent
        Private _deviceID As String
        Private _feedback As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _deviceID = TTSessionEvent.Parameter(parameters, 0)
            _feedback = TTSessionEvent.Parameter(parameters, 1)
        End Sub
        Public Overrides Function GetDescription() As String
            Return "Invalid feedback from device " & _deviceID & ": " & _feedback
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _deviceID, _feedback)
        End Sub
    End Class
End Namespace
