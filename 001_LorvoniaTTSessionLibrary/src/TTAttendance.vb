Imports System.Xml

''' <summary>
''' One attendance poll of a session. It is open from StartTime until ClosePolling sets EndTime.
''' Who attended is kept by the session's responders (TTResponder.Attended(poll)); this class reads
''' and sets it by device ID. XML: &lt;AttendancePoll GUID Name StartTime EndTime/&gt;.
''' </summary>
Public Class TTAttendance
    Public Sub New(ByVal parent As TTSession)
        _parent = parent
        _Id = Guid.NewGuid().ToString()
        StartTime = Date.Now
    End Sub
    ''' <summary>The session's participants that are not among the Attendees.</summary>
    Public ReadOnly Property Absentees() As System.Collections.Generic.List(Of TTParticipant)
        Get
            Dim present As System.Collections.Generic.List(Of TTParticipant) = Attendees
            Return _parent.Participants.Where(Function(p) Not present.Contains(p)).ToList()
        End Get
    End Property
    ''' <summary>The participants of the responders that attended this poll.</summary>
    Public ReadOnly Property Attendees() As System.Collections.Generic.List(Of TTParticipant)
        Get
            Return _parent.Responders.Where(Function(r) r.Attended(Me) AndAlso r.Participant IsNot Nothing).Select(Function(r) r.Participant).ToList()
        End Get
    End Property
    ''' <summary>
    ''' Whether the device attended. Setting True for a device without a responder adds one (a
    ''' device the session refuses stays unrecorded).
    ''' </summary>
    Public Property DidAttend(ByVal deviceId As String) As Boolean
        Get
            Dim responder As TTResponder = _parent.Responder(deviceId)
            Return responder IsNot Nothing AndAlso responder.Attended(Me)
        End Get
        Set(ByVal value As Boolean)
            Dim responder As TTResponder = _parent.Responder(deviceId)
            If responder Is Nothing AndAlso value Then responder = _parent.AddResponder(deviceId)
            If responder IsNot Nothing Then responder.Attended(Me) = value
        End Set
    End Property
    Public ReadOnly Property Id() As String
        Get
            Return _Id
        End Get
    End Property
    Private _Id As String
    Private _parent As TTSession
    ''' <summary>Takes back every attendance given in this poll and ends it.</summary>
    Public Sub Cancel()
        For Each responder As TTResponder In _parent.Responders
            If responder.Attended(Me) Then responder.Attended(Me) = False
        Next
        ClosePolling()
    End Sub
    ''' <summary>Ends the poll now; False when it had already ended.</summary>
    Public Function ClosePolling() As Boolean
        If EndTime <> Date.MinValue Then Return False
        EndTime = Date.Now
        Return True
    End Function
    Public EndTime As Date
    Public Sub Load(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        _Id = CStr(x.Attribute(XMLTags.kGUID))
        Name = CStr(x.Attribute(XMLTags.kName))
        StartTime = ReadDate(x, XMLTags.kStartTime)
        EndTime = ReadDate(x, XMLTags.kEndTime)
    End Sub
    Public Name As String
    Public Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.ATTENDANCE_POLL)
        xWriter.WriteAttributeString(XMLTags.kGUID, _Id)
        If Name IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kName, Name)
        xWriter.WriteAttributeString(XMLTags.kStartTime, XmlConvert.ToString(StartTime, XmlDateTimeSerializationMode.RoundtripKind))
        If EndTime <> Date.MinValue Then xWriter.WriteAttributeString(XMLTags.kEndTime, XmlConvert.ToString(EndTime, XmlDateTimeSerializationMode.RoundtripKind))
        xWriter.WriteEndElement()
    End Sub
    Public StartTime As Date

    Private Shared Function ReadDate(ByVal x As XElement, ByVal name As String) As Date
        Dim value As String = CStr(x.Attribute(name))
        If value Is Nothing Then Return Date.MinValue
        Return XmlConvert.ToDateTime(value, XmlDateTimeSerializationMode.RoundtripKind)
    End Function
End Class
