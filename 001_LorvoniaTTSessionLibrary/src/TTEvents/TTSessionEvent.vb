' Builds session-wide events, writes them as XML and turns them into messages. Create picks a
' subclass from the event type, whose constructor reads positional parameters through Parameter or
' NumberParameter; it then sets EventType and TimeStamp. Each subclass's Save passes the same
' values through SaveEvent to WriteEvent, and Load reverses this with ReadEvent and Create.
' WriteEvent, ReadEvent and MakeMessage are shared with participant events, which pass a device ID
' where session events pass Nothing.
Imports System.Xml

Namespace TTEvents
    ''' <summary>
    ''' Something that happened in the session at TimeStamp. Create builds the event class for an
    ''' EventType from its parameter list; Save writes
    ''' &lt;Event EventType Date&gt;&lt;Parameters&gt;&lt;Parameter/&gt;...&lt;/Parameters&gt;&lt;/Event&gt;
    ''' with the same parameters, which Load hands back to Create.
    ''' </summary>
    Public Class TTSessionEvent
        Implements TTEvents.ITTEvent
        Public Property EventType() As TTSessionEvent.SessionEventType
        Public Property TimeStamp() As Date Implements TTEvents.ITTEvent.TimeStamp
        ''' <summary>An event type outside SessionEventType gives an UnknownSessionEvent.</summary>
        Public Shared Function Create(ByVal eventType As TTSessionEvent.SessionEventType, ByVal parametersList As System.Collections.Generic.List(Of String), ByVal timeStamp As Date) As ITTEvent
            ' A Nothing list becomes an empty one, so constructors can call Parameter, which reads
            ' Count, without a null check.
            Dim p As List(Of String) = If(parametersList, New List(Of String))
            Dim e As TTSessionEvent
            Select Case eventType
                Case SessionEventType.LEGACY : e = New LegacySessionEvent(p)
                Case SessionEventType.SLIDESHOW_STARTED : e = New SlideShowStartedEvent(p)
                Case SessionEventType.SLIDESHOW_ENDED : e = New SlideShowEndedEvent(p)
                Case SessionEventType.SLIDE_POLLING_OPENED : e = New SlidePollingOpenedEvent(p)
                Case SessionEventType.SLIDE_REPOLLING_OPENED : e = New SlideRepollingOpenedEvent(p)
                Case SessionEventType.SLIDE_POLLING_CLOSED : e = New SlidePollingClosedEvent(p)
                Case SessionEventType.SLIDE_VIEWED : e = New SlideViewedEvent(p)
                Case SessionEventType.QUESTION_POLLING_OPENED : e = New QuestionPollingOpenedEvent(p)
                Case SessionEventType.QUESTION_REPOLLING_OPENED : e = New QuestionRepollingOpenedEvent(p)
                Case SessionEventType.QUESTION_POLLING_CLOSED : e = New QuestionPollingClosedEvent(p)
                Case SessionEventType.QUESTION_REMOVED : e = New QuestionRemovedEvent(p)
                Case SessionEventType.ACCEPTING_TEST_LOGINS : e = New AcceptingTestLoginsEvent(p)
                Case SessionEventType.TEST_STARTED : e = New TestStartedEvent(p)
                Case SessionEventType.TEST_ENDED : e = New TestEndedEvent(p)
                Case SessionEventType.ATTENDANCE_OPEN : e = New AttendanceOpenEvent(p)
                Case SessionEventType.ATTENDANCE_CLOSED : e = New AttendanceCloseEvent(p)
                Case SessionEventType.BAD_DEVICEID : e = New BadDeviceIdEvent(p)
                Case SessionEventType.BAD_FEEDBACK : e = New BadFeedbackEvent(p)
                Case SessionEventType.BAD_RESPONSE : e = New BadResponseEvent(p)
                Case SessionEventType.BAD_USER_INFO : e = New BadUserInfoEvent(p)
                ' Any unnamed value, such as -1 from a failed parse in Load, still yields an event
                ' instead of an exception.
                Case Else : e = New UnknownSessionEvent(p)
            End Select
            ' Set after construction because subclass constructors take only the parameters, and
            ' an unknown value is kept as is.
            e.EventType = eventType
            e.TimeStamp = timeStamp
            Return e
        End Function
        ''' <summary>Reads one &lt;Event&gt; that Save wrote (reader on its start tag) and creates the event.</summary>
        Friend Shared Function Load(ByVal reader As XmlReader) As ITTEvent
            Dim typeName As String = Nothing, deviceId As String = Nothing, time As Date
            Dim p As List(Of String) = ReadEvent(reader, typeName, deviceId, time)
            Dim eventType As SessionEventType
            ' Enum.TryParse is case-sensitive and also accepts numeric text. "3" gives
            ' SLIDE_POLLING_OPENED, "99" gives an unnamed value that reaches Case Else, and a
            ' missing or unrecognised name becomes -1.
            If Not [Enum].TryParse(typeName, eventType) Then eventType = CType(-1, SessionEventType)
            Return Create(eventType, p, time)
        End Function
        ''' <summary>A message from the presenter's side (no device) telling what happened.</summary>
        Public Function CreateEventMessage() As TTMessage Implements TTEvents.ITTEvent.CreateEventMessage
            ' A Nothing device ID becomes "" in MakeMessage, marking the presenter as sender;
            ' unlike the participant version, this is not overridable.
            Return MakeMessage(EventType.ToString(), Nothing, GetDescription(), TimeStamp)
        End Function
        Public Overridable Function GetDescription() As String Implements TTEvents.ITTEvent.GetDescription
            Return EventType.ToString()
        End Function
        Public Overridable Sub Save(ByRef xWriter As System.Xml.XmlWriter) Implements TTEvents.ITTEvent.Save
            SaveEvent(xWriter)
        End Sub

        ''' <summary>
        ''' Passing Nothing as the device ID makes WriteEvent omit the DeviceID attribute, which is
        ''' how a saved session event differs from a participant one.
        ''' </summary>
        Protected Sub SaveEvent(ByVal xWriter As XmlWriter, ByVal ParamArray parameters() As String)
            WriteEvent(xWriter, EventType.ToString(), Nothing, TimeStamp, parameters)
        End Sub
        ''' <summary>The parameter at index, or an empty string when the list is shorter.</summary>
        Friend Shared Function Parameter(ByVal parameters As List(Of String), ByVal index As Integer) As String
            ' A short list and a Nothing entry both give "". With {"a"}, index 0 gives "a" and
            ' index 1 gives "".
            Return If(index < parameters.Count, If(parameters(index), ""), "")
        End Function
        ''' <summary>The parameter at index as a number (0 when missing or not a number).</summary>
        Friend Shared Function NumberParameter(ByVal parameters As List(Of String), ByVal index As Integer) As Integer
            Dim value As Integer
            ' On failure TryParse leaves value at 0, and its result is ignored.
            ' NumberStyles.Integer allows surrounding spaces and a sign, so " -2 " gives -2, while
            ' "2.5" or "3000000000" give 0.
            Integer.TryParse(Parameter(parameters, index), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, value)
            Return value
        End Function
        ''' <summary>A message of the event's type from the device ("" for the presenter) with the text and time.</summary>
        Friend Shared Function MakeMessage(ByVal eventTypeName As String, ByVal deviceId As String, ByVal text As String, ByVal time As Date) As TTMessage
            Return New TTMessage(eventTypeName, If(deviceId, ""), text) With {.Time = time}
        End Function
        Friend Shared Sub WriteEvent(ByVal xWriter As XmlWriter, ByVal typeName As String, ByVal deviceId As String, ByVal time As Date, ByVal parameters As IEnumerable(Of String))
            ' The nesting is Event, then Parameters, then one Parameter per value in order;
            ' ReadEvent depends on these tags and this nesting.
            xWriter.WriteStartElement(XMLTags.kEvent)
            xWriter.WriteAttributeString(XMLTags.EVENT_TYPE, typeName)
            If deviceId IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kDeviceID, deviceId)
            ' Round-trip mode keeps the Date's Kind in the text (a UTC time ends in "Z"), so
            ' ReadEvent gets back a value of the same Kind.
            xWriter.WriteAttributeString(XMLTags.kDate, XmlConvert.ToString(time, XmlDateTimeSerializationMode.RoundtripKind))
            xWriter.WriteStartElement(XMLTags.PARAMETERS)
            For Each value As String In parameters
                ' A Nothing value is written as an empty element and reads back as "", so Nothing
                ' and "" cannot be told apart after loading.
                xWriter.WriteElementString(XMLTags.PARAMETER, If(value, ""))
            Next
            xWriter.WriteEndElement()
            xWriter.WriteEndElement()
        End Sub
        Friend Shared Function ReadEvent(ByVal reader As XmlReader, ByRef typeName As String, ByRef deviceId As String, ByRef time As Date) As List(Of String)
            Dim x As XElement = XMLMethods.ReadElement(reader)
            ' CStr of a missing attribute gives Nothing, and Load's TryParse then fails on a
            ' Nothing type name.
            typeName = CStr(x.Attribute(XMLTags.EVENT_TYPE))
            deviceId = CStr(x.Attribute(XMLTags.kDeviceID))
            Dim stamp As String = CStr(x.Attribute(XMLTags.kDate))
            ' A missing date becomes Date.MinValue, while present text that is not a valid date
            ' makes XmlConvert throw.
            time = If(stamp Is Nothing, Date.MinValue, XmlConvert.ToDateTime(stamp, XmlDateTimeSerializationMode.RoundtripKind))
            ' Only Parameter children of Parameters count, in document order. With no Parameters
            ' element the list is empty, and every parameter then reads as empty or 0.
            Return x.Elements(XMLTags.PARAMETERS).Elements(XMLTags.PARAMETER).Select(Function(e) e.Value).ToList()
        End Function

        ''' <summary>
        ''' SaveEvent writes these names and Load parses them, so renaming a member makes its old
        ''' saved events load as unknown.
        ''' </summary>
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
            Inherits TTEventComparer(Of TTSessionEvent)
        End Class
    End Class

    ''' <summary>Orders session or participant events by TimeStamp (Nothing first).</summary>
    Public Class TTEventComparer(Of T As {Class, ITTEvent})
        Implements IComparer(Of T)
        Public Function Compare(ByVal x As T, ByVal y As T) As Integer Implements IComparer(Of T).Compare
            ' Nothing sorts below any event and equals another Nothing. If x is Nothing and y is
            ' not, the result is 0 - 1 = -1; the reverse gives 1 - 0 = 1.
            If x Is Nothing OrElse y Is Nothing Then Return If(x Is Nothing, 0, 1) - If(y Is Nothing, 0, 1)
            Return x.TimeStamp.CompareTo(y.TimeStamp)
        End Function
    End Class
End Namespace
