' Session event for removing a question. The question number is parameter 0 read as an integer (0
' when absent or unparsable), and it is saved back in XML integer form as the sole parameter.
Imports System.Xml

Namespace TTEvents
    Public Class QuestionRemovedEvent
        Inherits TTEvents.TTSessionEvent
        Private _index As Integer
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _index = TTSessionEvent.NumberParameter(parameters, 0)
        End Sub
        Public Overrides Function GetDescription() As String
            Return "Question " & _index & " removed"
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, XmlConvert.ToString(_index))
        End Sub
    End Class
End Namespace
