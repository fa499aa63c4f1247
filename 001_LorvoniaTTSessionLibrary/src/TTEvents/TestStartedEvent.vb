' Session event for the start of a named test: the constructor takes the name from the first
' parameter, the description puts "Test started: " before it, and Save writes the name back
' through SaveEvent.
Imports System.Xml

Namespace TTEvents
    Public Class TestStartedEvent
        Inherits TTEvents.TTSessionEvent
        Private _testName As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _testName = TTSessionEvent.Parameter(parameters, 0)
        End Sub
        Public Overrides Function GetDescription() As String
            Return "Test started: " & _testName
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _testName)
        End Sub
    End Class
End Namespace
