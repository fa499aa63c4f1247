' Participant event for joining a test. The version code is parameter 0 (empty when missing), is
' named after the participant's display name in the description, and is saved as the single
' parameter.
Imports System.Xml

Namespace TTEvents
    Public Class JoinedTestEvent
        Inherits TTEvents.TTParticipantEvent
        Private _versionCode As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _versionCode = TTSessionEvent.Parameter(parameters, 0)
        End Sub
        Public Overrides Function GetDescription() As String
            Return GetDisplayName() & " joined test version " & _versionCode
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _versionCode)
        End Sub
    End Class
End Namespace
