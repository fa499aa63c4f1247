' Session event recording an invalid device ID. The ID is parameter 0, or empty when absent, and
' it is both shown in the description and saved as the sole parameter.
Imports System.Xml

Namespace TTEvents
    Public Class BadDeviceIdEvent
        Inherits TTEvents.TTSessionEvent
        Private _deviceID As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _deviceID = TTSessionEvent.Parameter(parameters, 0)
        End Sub
        Public Overrides Function GetDescription() As String
            Return "Invalid device ID: " & _deviceID
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _deviceID)
        End Sub
    End Class
End Namespace
