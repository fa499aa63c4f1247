' Participant event whose only content is free text from parameter 0. It is shown after the
' display name and a colon, so device D1 with no name gives "D1: text", and it is saved unchanged.
Imports System.Xml

Namespace TTEvents
    Public Class LegacyParticipantEvent
        Inherits TTEvents.TTParticipantEvent
        Private _description As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _description = TTSessionEvent.Parameter(parameters, 0)
        End Sub
        Public Overrides Function GetDescription() As String
            Return GetDisplayName() & ": " & _description
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _description)
        End Sub
    End Class
End Namespace
