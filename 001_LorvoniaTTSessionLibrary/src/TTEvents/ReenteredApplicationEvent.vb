' Participant event for returning to the application, without parameters. Its message comes from
' CreateAlertMessage, so the text adds the time of day it happened.
Imports System.Xml

Namespace TTEvents
    Public Class ReenteredApplicationEvent
        Inherits TTEvents.TTParticipantEvent
        Public Overrides Function CreateEventMessage() As TTMessage
            Return CreateAlertMessage()
        End Function
        Public Overrides Function GetDescription() As String
            Return GetDisplayName() & " returned to the application"
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter)
        End Sub
    End Class
End Namespace
