Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO
Imports Newtonsoft.Json.Linq

Public Class History
    Public Function Add(ByVal p0 As History.EventType) As History.HistoryEvent
        Throw New NotImplementedException()
    End Function
    Public events As System.Collections.Generic.List(Of History.HistoryEvent)
    Public Class EventParameter
        Public internalValue As String
        Public name As String
        Public Shared NEW_VALUE As String
        Public schemalessData As System.Collections.Generic.Dictionary(Of String, JToken)
        Public value As String
    End Class
    Public Enum EventType
        Unknown
        CREATED
        CONTINUED
        ROSTER_CHANGED
        OWNER_CHANGED
    End Enum
    Public Class HistoryEvent
        Public Sub Add(ByVal p0 As String, ByVal p1 As String, ByVal p2 As String)
            Throw New NotImplementedException()
        End Sub
        Public eventType As History.EventType
        Public parameters As System.Collections.Generic.List(Of History.EventParameter)
        Public schemalessData As System.Collections.Generic.Dictionary(Of String, JToken)
        Public timeStamp As Date
        Public version As String
    End Class
End Class
