' Participant event saying the participant's test was recovered. It carries no parameters and
' writes none when saved.
Imports System.Xml

Namespace TTEvents
    Public Class RecoveredTestEvent
        Inherits TTEvents.TTParticipantEvent
        Public Overrides Function GetDescription() As String
            Return GetDisplayName() & "'s test was recovered"
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter)
        End Sub
    End Class
End Namespace
