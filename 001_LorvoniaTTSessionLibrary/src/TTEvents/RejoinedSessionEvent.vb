' Participant event for rejoining the session, with device type, app version and OS version taken
' from parameters 0, 1 and 2 (empty if absent). Save keeps that order, since loading passes them
' back to this constructor by position.
Imports System.Xml

Namespace TTEvents
    Public Class RejoinedSessionEvent
        Inherits TTEvents.TTParticipantEvent
        Private _deviceType As String
        Private _appVersion As String
        Private _osVersion As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _deviceType = TTSessionEvent.Parameter(parameters, 0)
            _appVersion = TTSessionEvent.Parameter(parameters, 1)
            _osVersion = TTSessionEvent.Parameter(parameters, 2)
        End Sub
        Public Overrides Function GetDescription() As String
            Return GetDisplayName() & " rejoined the session (" & _deviceType & ", app " & _appVersion & ", OS " & _osVersion & ")"
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _deviceType, _appVersion, _osVersion)
        End Sub
    End Class
End Namespace
