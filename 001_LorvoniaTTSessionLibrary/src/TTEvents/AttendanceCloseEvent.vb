' A session event for closing an attendance poll. It is built from two parameters, the poll's
' number and its name, and its description reads like "Attendance poll 2 (Morning) closed". Save
' writes the number through XmlConvert and then the name, in the order the constructor reads them.
Imports System.Xml

Namespace TTEvents
    Public Class AttendanceCloseEvent
        Inherits TTEvents.TTSessionEvent
        Private _index As Integer
        Private _attendanceName As String
        Friend Sub New(ByVal parameters As System.Collections.Generic.List(Of String))
            _index = TTSessionEvent.NumberParameter(parameters, 0)
            _attendanceName = TTSessionEvent.Parameter(parameters, 1)
        End Sub
        Public Overrides Function GetDescription() As String
            Return "Attendance poll " & _index & " (" & _attendanceName & ") closed"
        End Function
        Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter)
            SaveEvent(xWriter, XmlConvert.ToString(_index), _attendanceName)
        End Sub
    End Class
End Namespace
