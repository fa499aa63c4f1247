' Records a session's history as a list of typed events, each with a timestamp and named
' parameters. History.Add creates an event stamped with the current UTC time and appends it, and
' the event's Add attaches its parameters. Both classes keep JSON properties that have no matching
' field in schemalessData through Json.NET's JsonExtensionData, so those properties are written
' back out when the object is serialized again.
Imports Newtonsoft.Json.Linq

''' <summary>
''' A session's history: the events that happened to it, each with its named parameters.
''' </summary>
Public Class History
    Public events As New List(Of History.HistoryEvent)

    Public Function Add(ByVal eventType As History.EventType) As History.HistoryEvent
        Dim ev As New HistoryEvent() With {.eventType = eventType, .timeStamp = Date.UtcNow}
        events.Add(ev)
        Return ev
    End Function

    Public Enum EventType
        Unknown
        CREATED
        CONTINUED
        ROSTER_CHANGED
        OWNER_CHANGED
    End Enum

    Public Class HistoryEvent
        Public eventType As History.EventType
        Public parameters As New List(Of History.EventParameter)
        <Newtonsoft.Json.JsonExtensionData>
        Public schemalessData As New Dictionary(Of String, JToken)
        Public timeStamp As Date
        ''' <summary>
        ''' The library assembly's version is set when the object is constructed. When stored JSON
        ''' holds a version, deserialization replaces it with that stored value.
        ''' </summary>
        Public version As String = GetType(History).Assembly.GetName().Version.ToString()

        Public Sub Add(ByVal name As String, ByVal value As String, ByVal internalValue As String)
            parameters.Add(New EventParameter() With {.name = name, .value = value, .internalValue = internalValue})
        End Sub
    End Class

    Public Class EventParameter
        ''' <summary>The parameter name under which an event records a changed value.</summary>
        Public Shared NEW_VALUE As String = "newValue"
        Public internalValue As String
        Public name As String
        <Newtonsoft.Json.JsonExtensionData>
        Public schemalessData As New Dictionary(Of String, JToken)
        Public value As String
    End Class
End Class
