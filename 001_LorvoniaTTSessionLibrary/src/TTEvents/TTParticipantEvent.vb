Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Namespace TTEvents
    Public Class TTParticipantEvent
        Implements TTEvents.ITTEvent
        Public Property DeviceID() As String
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Property EventType() As TTParticipantEvent.ParticipantEventType
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As TTParticipantEvent.ParticipantEventType)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Property FirstName() As String
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Property LastName() As String
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Public ReadOnly Property ParticipantName() As String
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Property TimeStamp() As System.DateTime Implements TTEvents.ITTEvent.TimeStamp
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As System.DateTime)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Shared Function Create(ByVal p0 As TTParticipantEvent.ParticipantEventType, ByVal p1 As String, ByVal p2 As System.Collections.Generic.List(Of String), ByVal p3 As System.DateTime) As TTEvents.ITTEvent
            Throw New NotImplementedException()
        End Function
        Public Overridable Function CreateEventMessage() As TTMessage Implements TTEvents.ITTEvent.CreateEventMessage
            Throw New NotImplementedException()
        End Function
        Public Overridable Function GetDescription() As String Implements TTEvents.ITTEvent.GetDescription
            Throw New NotImplementedException()
        End Function
        Public Function GetDisplayName() As String
            Throw New NotImplementedException()
        End Function
        Public Overridable Sub Save(ByRef p0 As System.Xml.XmlWriter) Implements TTEvents.ITTEvent.Save
            Throw New NotImplementedException()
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
            Implements IComparer(Of TTParticipantEvent)
            Public Function Compare(ByVal p0 As TTParticipantEvent, ByVal p1 As TTParticipantEvent) As Integer Implements IComparer(Of TTParticipantEvent).Compare
                Throw New NotImplementedException()
            End Function
        End Class
    End Class
End Namespace
