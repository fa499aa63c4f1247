Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Namespace TTEvents
    Public Class TTSessionEvent
        Implements TTEvents.ITTEvent
        Public Property EventType() As TTSessionEvent.SessionEventType
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As TTSessionEvent.SessionEventType)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Property TimeStamp() As Date Implements TTEvents.ITTEvent.TimeStamp
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As Date)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Shared Function Create(ByVal p0 As TTSessionEvent.SessionEventType, ByVal p1 As System.Collections.Generic.List(Of String), ByVal p2 As Date) As ITTEvent
            Throw New NotImplementedException()
        End Function
        Public Function CreateEventMessage() As TTMessage Implements TTEvents.ITTEvent.CreateEventMessage
            Throw New NotImplementedException()
        End Function
        Public Overridable Function GetDescription() As String Implements TTEvents.ITTEvent.GetDescription
            Throw New NotImplementedException()
        End Function
        Public Overridable Sub Save(ByRef p0 As System.Xml.XmlWriter) Implements TTEvents.ITTEvent.Save
            Throw New NotImplementedException()
        End Sub
        Public Enum SessionEventType
            LEGACY
            SLIDESHOW_STARTED
            SLIDESHOW_ENDED
            SLIDE_POLLING_OPENED
            SLIDE_REPOLLING_OPENED
            SLIDE_POLLING_CLOSED
            SLIDE_VIEWED
            QUESTION_POLLING_OPENED
            QUESTION_REPOLLING_OPENED
            QUESTION_POLLING_CLOSED
            QUESTION_REMOVED
            ACCEPTING_TEST_LOGINS
            TEST_STARTED
            TEST_ENDED
            ATTENDANCE_OPEN
            ATTENDANCE_CLOSED
            BAD_DEVICEID
            BAD_FEEDBACK
            BAD_RESPONSE
            BAD_USER_INFO
        End Enum
        Public Class TTSessionEventComparer
            Implements IComparer(Of TTSessionEvent)
            Public Function Compare(ByVal p0 As TTSessionEvent, ByVal p1 As TTSessionEvent) As Integer Implements IComparer(Of TTSessionEvent).Compare
                Throw New NotImplementedException()
            End Function
        End Class
    End Class
End Namespace
