' Session event for a slide show starting. Parameter 0 holds the show's name (empty if missing);
' it is appended to the description and saved back as the sole parameter.
Imports System.Xml

Namespace TTEvents
    Public Class SlideShowStartedEvent
        Inherits TTEvents.TTSessionEvent
        Private _slideShow As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _slideShow = TTSessionEvent.Parameter(parameters, 0)
        End Sub
        Public Overrides Function GetDescription() As String
            Return "Slide show started: " & _slideShow
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _slideShow)
        End Sub
    End Class
End Namespace
