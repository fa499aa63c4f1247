Imports System.Xml

Namespace TTEvents
    ''' <summary>
    ''' Something a participant's device (DeviceID) did at TimeStamp. Create builds the event class
    ''' for an EventType from its parameter list; Save writes
    ''' &lt;Event EventType DeviceID Date&gt;&lt;Parameters&gt;...&lt;/Parameters&gt;&lt;/Event&gt;, which Load
    ''' hands back to Create. FirstName and LastName are filled in by the owner for display.
    ''' </summary>
    Public Class TTParticipantEvent
        Implements TTEvents.ITTEvent
        Public Property DeviceID() As String
        Public Property EventType() As TTParticipantEvent.ParticipantEventType
        Public Property FirstName() As String
        Public Property LastName() As String
        Public ReadOnly Property ParticipantName() As String
            Get
                Return (FirstName & " " & LastName).Trim()
            End Get
        End Property
        Public Property TimeStamp() As System.DateTime Implements TTEvents.ITTEvent.TimeStamp
        ''' <summary>An event type outside ParticipantEventType gives an UnknownParticipantEvent.</summary>
        Public Shared Function Create(ByVal eventType As TTParticipantEvent.ParticipantEventType, ByVal deviceID As String, ByVal parametersList As System.Collections.Generic.List(Of String), ByVal timeStamp As System.DateTime) As TTEvents.ITTEvent
            Dim p As List(Of String) = If(parametersList, New List(Of String))
            Dim e As TTParticipantEvent
            Select Case eventType
                Case ParticipantEventType.LEGACY : e = New LegacyParticipantEvent(p)
                Case ParticipantEventType.JOINED_SESSION : e = New JoinedSessionEvent(p)
                Case ParticipantEventType.REJOINED_SESSION : e = New RejoinedSessionEvent(p)
                Case ParticipantEventType.REENTERED_APPLICATION : e = New ReenteredApplicationEvent()
                Case ParticipantEventType.EXITED_SESSION : e = New ExitedSessionEvent()
                Case ParticipantEventType.EXITED_APPLICATION : e = New ExitedApplicationEvent()
                Case ParticipantEventType.JOINED_TEST : e = New JoinedTestEvent(p)
                Case ParticipantEventType.ENTERED_TEST : e = New EnteredTestEvent(p)
                Case ParticipantEventType.SUBMITTED_TEST : e = New SubmittedTestEvent(p)
                Case ParticipantEventType.CLEARED_TEST : e = New ClearedTestEvent()
                Case ParticipantEventType.RECOVERED_TEST : e = New RecoveredTestEvent()
                Case Else : e = New UnknownParticipantEvent(p)
            End Select
            e.EventType = eventType
            e.DeviceID = deviceID
            e.TimeStamp = timeStamp
            Return e
        End Function
        ''' <summary>Reads one &lt;Event&gt; that Save wrote (reader on its start tag) and creates the event.</summary>
        Friend Shared Function Load(ByVal reader As XmlReader) As ITTEvent
            Dim typeName As String = Nothing, deviceId As String = Nothing, time As Date
            Dim p As List(Of String) = TTSessionEvent.ReadEvent(reader, typeName, deviceId, time)
            Dim eventType As ParticipantEventType
            If Not [Enum].TryParse(typeName, eventType) Then eventType = CType(-1, ParticipantEventType)
            Return Create(eventType, deviceId, p, time)
        End Function
        ''' <summary>A message from the participant's device telling what happened.</summary>
        Public Overridable Function CreateEventMessage() As TTMessage Implements TTEvents.ITTEvent.CreateEventMessage
            Return TTSessionEvent.MakeMessage(EventType.ToString(), DeviceID, GetDescription(), TimeStamp)
        End Function
        ''' <summary>
        ''' The message of an event the presenter is alerted to (the participant leaving or coming
        ''' back): its text also says when it happened.
        ''' </summary>
        Protected Function CreateAlertMessage() As TTMessage
            Dim text As String = GetDescription() & " at " & TimeStamp.ToString("T", Globalization.CultureInfo.InvariantCulture)
            Return TTSessionEvent.MakeMessage(EventType.ToString(), DeviceID, text, TimeStamp)
        End Function
        Public Overridable Function GetDescription() As String Implements TTEvents.ITTEvent.GetDescription
            Return GetDisplayName() & ": " & EventType.ToString()
        End Function
        ''' <summary>The participant's name, or the device ID when no name is known.</summary>
        Public Function GetDisplayName() As String
            Dim name As String = ParticipantName
            Return If(name.Length > 0, name, DeviceID)
        End Function
        Public Overridable Sub Save(ByRef xWriter As System.Xml.XmlWriter) Implements TTEvents.ITTEvent.Save
            SaveEvent(xWriter)
        End Sub

        Protected Sub SaveEvent(ByVal xWriter As XmlWriter, ByVal ParamArray parameters() As String)
            TTSessionEvent.WriteEvent(xWriter, EventType.ToString(), If(DeviceID, ""), TimeStamp, parameters)
        End Sub

        Public Enum ParticipantEventType
            LEGACY
            JOINED_SESSION
            REJOINED_SESSION
            REENTERED_APPLICATION
            EXITED_SESSION
            EXITED_APPLICATION
            JOINED_TEST
            ENTERED_TEST
            SUBMITTED_TEST
            CLEARED_TEST
            RECOVERED_TEST
        End Enum
        Public Class TTParticipantEventComparer
            Inherits TTEventComparer(Of TTParticipantEvent)
        End Class
    End Class
End Namespace
