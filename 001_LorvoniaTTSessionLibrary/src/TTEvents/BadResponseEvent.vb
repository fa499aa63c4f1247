' Session event for an invalid response. Parameter 0 is the device ID and parameter 1 the response
' text, each empty when absent, and Save writes them in the same order so loading restores both
' fields.
Imports System.Xml

Namespace TTEvents
    Public Class BadResponseEvent
        Inherits TTEvents.TTSessionEvent
        Private _deviceID As String
        Private _response As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _deviceID = TTSessionEvent.Parameter(parameters, 0)
            _response = TTSessionEvent.Parameter(parameters, 1)
        End Sub
        Public Overrides Function GetDescription() As String
            Return "Invalid response from device " & _deviceID & ": " & _response
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _deviceID, _response)
        End Sub
    End Class
End Namespace
