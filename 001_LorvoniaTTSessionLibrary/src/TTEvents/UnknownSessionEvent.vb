' Keeps a session event whose type has no class of its own. It copies every parameter, describes
' them after the numeric type, and saves them back in the same order.
Imports System.Xml

Namespace TTEvents
    Public Class UnknownSessionEvent
        Inherits TTEvents.TTSessionEvent
        Private _parameterList As System.Collections.Generic.List(Of String)
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _parameterList = New System.Collections.Generic.List(Of String)(parameters)
        End Sub
        Public Overrides Function GetDescription() As String
            ' Example: type 12 with parameters "x" and "y" gives "Unknown session event 12: x, y".
            Return "Unknown session event " & CInt(EventType) & ": " & String.Join(", ", _parameterList)
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, _parameterList.ToArray())
        End Sub
    End Class
End Namespace
