' Session event for invalid user information. Parameter 0 is the device ID and parameter 1 the
' information text, each empty if missing, and both are saved back positionally so Load hands them
' to this constructor unchanged.
Imports System.Xml

Namespace TTEvents
    Public Class BadUserInfoEvent
        Inherits TTEvents.TTSessionEvent
        Private _deviceID As String
        Private _userInformation As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _deviceID = TTSessionEvent.Parameter(parameters, 0)
            _userInformation = TTSessionEvent.Parameter(parameters, 1)
        End Sub
        Public Overrides Function GetDescription() As String
            Return "Invalid user information from device " & _deviceID & ": " & _userInformation
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _deviceID, _userInformation)
        End Sub
    End Class
End Namespace
