' A session event saying that logins were opened for a test. Its first parameter, the test name,
' is used in the description and is written back by Save as the event's only parameter.
Imports System.Xml

Namespace TTEvents
    Public Class AcceptingTestLoginsEvent
        Inherits TTEvents.TTSessionEvent
        Private _testName As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _testName = TTSessionEvent.Parameter(parameters, 0)
        End Sub
        Public Overrides Function GetDescription() As String
            Return "Accepting logins for test " & _testName
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _testName)
        End Sub
    End Class
End Namespace
