Imports System.Xml
Imports System.Globalization
Imports System.Linq
Imports System.Xml.Linq

''' <summary>
''' A person on a session's participant list: an ID, one value per list header (names, user ID,
''' email, team and custom columns), the device assigned to the person (the DeviceID header) and
''' further devices registered to the person while polling. The session's responders of those
''' devices answer for the person.
''' </summary>
Public Class TTParticipant
    Private _id As String
    Private _values As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private _devices As New List(Of String)
    Private _hidden As Boolean
    Private _list As TTParticipantList

    Public Sub New()
        _id = System.Guid.NewGuid().ToString()
    End Sub

    Public Sub New(ByVal list As TTParticipantList)
        Me.New()
        _list = list
    End Sub

    Public Property ID() As String
        Get
            Return _id
        End Get
        Set(ByVal value As String)
            _id = If(value, "")
            Changed()
        End Set
    End Property

    ''' <summary>The list holding this participant (Nothing when not on a list).</summary>
    Public ReadOnly Property ParticipantList() As TTParticipantList
        Get
            Return _list
        End Get
    End Property

    Friend Sub SetList(ByVal list As TTParticipantList)
        _list = list
    End Sub

    ''' <summary>The value under a header name; "" when the participant has none.</summary>
    Public Property Value(ByVal header As String) As String
        Get
            Dim v As String = Nothing
            If header IsNot Nothing AndAlso _values.TryGetValue(header, v) Then Return v
            Return ""
        End Get
        Set(ByVal value As String)
            _values(header) = If(value, "")
            Changed()
        End Set
    End Property

    Friend Sub RemoveValue(ByVal header As String)
        _values.Remove(header)
    End Sub

    Friend Sub RenameValue(ByVal oldHeader As String, ByVal newHeader As String)
        Dim v As String = Nothing
        If Not _values.TryGetValue(oldHeader, v) Then Return
        _values.Remove(oldHeader)
        _values(newHeader) = v
    End Sub

    ''' <summary>The header names this participant has a value under.</summary>
    Public ReadOnly Property ValueNames() As IEnumerable(Of String)
        Get
            Return _values.Keys.ToList()
        End Get
    End Property

    Public Property FirstName() As String
        Get
            Return Value(TTParticipantList.FIRST_NAME)
        End Get
        Set(ByVal value As String)
            Me.Value(TTParticipantList.FIRST_NAME) = value
        End Set
    End Property

    Public Property LastName() As String
        Get
            Return Value(TTParticipantList.LAST_NAME)
        End Get
        Set(ByVal value As String)
            Me.Value(TTParticipantList.LAST_NAME) = value
        End Set
    End Property

    Public Property UserID() As String
        Get
            Return Value(TTParticipantList.USER_ID)
        End Get
        Set(ByVal value As String)
            Me.Value(TTParticipantList.USER_ID) = value
        End Set
    End Property

    Public Property Email() As String
        Get
            Return Value(TTParticipantList.EMAIL_HEADER)
        End Get
        Set(ByVal value As String)
            Me.Value(TTParticipantList.EMAIL_HEADER) = value
        End Set
    End Property

    ''' <summary>"First Last", else the user ID, else the device ID.</summary>
    Public ReadOnly Property DisplayName() As String
        Get
            Dim name As String = (FirstName & " " & LastName).Trim()
            If name <> "" Then Return name
            If UserID <> "" Then Return UserID
            Return DeviceID
        End Get
    End Property

    ''' <summary>Weight of this participant's votes (the VotingWeight header; 1 when unset).</summary>
    Public Property VotingWeight() As Double
        Get
            Return ReadNumber(TTParticipantList.VOTING_WEIGHT, 1)
        End Get
        Set(ByVal value As Double)
            Me.Value(TTParticipantList.VOTING_WEIGHT) = value.ToString(CultureInfo.InvariantCulture)
        End Set
    End Property

    ''' <summary>Points the participant starts with (the InitialPoints header; 0 when unset).</summary>
    Public Property InitialPoints() As Double
        Get
            Return ReadNumber(TTParticipantList.INITIAL_POINTS, 0)
        End Get
        Set(ByVal value As Double)
            Me.Value(TTParticipantList.INITIAL_POINTS) = value.ToString(CultureInfo.InvariantCulture)
        End Set
    End Property

    Private Function ReadNumber(ByVal header As String, ByVal unset As Double) As Double
        Dim d As Double
        If Double.TryParse(Value(header), NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return d
        Return unset
    End Function

    ''' <summary>
    ''' True when the participant's own licence (ActiveLicense header) is set to true and the
    ''' Expiration header, if any, is not past.
    ''' </summary>
    Public ReadOnly Property HasActiveLicense() As Boolean
        Get
            Dim s As String = Value(TTParticipantList.ACTIVE_LICENSE).Trim()
            If Not (s = "1" OrElse s.Equals("true", StringComparison.OrdinalIgnoreCase) OrElse s.Equals("yes", StringComparison.OrdinalIgnoreCase)) Then Return False
            Dim exp As String = Value(TTParticipantList.EXPIRATION).Trim()
            If exp = "" Then Return True
            Dim d As DateTime
            If Not DateTime.TryParse(exp, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return False
            Return d.Date >= DateTime.Today
        End Get
    End Property

    ''' <summary>The team: this participant's value under the list's first team header ("" without one).</summary>
    Public ReadOnly Property Team() As String
        Get
            If _list Is Nothing Then Return ""
            Dim h As TTParticipantHeader = _list.Headers.FirstOrDefault(Function(x) x.Team)
            Return If(h Is Nothing, "", Value(h.Name))
        End Get
    End Property

    Public Property Hidden() As Boolean
        Get
            Return _hidden
        End Get
        Set(ByVal value As Boolean)
            _hidden = value
            Changed()
        End Set
    End Property

    ''' <summary>The device assigned to the participant (the DeviceID header).</summary>
    Public Property DeviceID() As String
        Get
            Return Value(TTParticipantList.DEVICE_ID)
        End Get
        Set(ByVal value As String)
            value = If(value, "").Trim()
            _devices.Remove(value)
            Me.Value(TTParticipantList.DEVICE_ID) = value
        End Set
    End Property

    ''' <summary>All devices of the participant: the assigned one first, then the registered ones.</summary>
    Public ReadOnly Property DeviceIDs() As List(Of String)
        Get
            Dim all As New List(Of String)
            If DeviceID <> "" Then all.Add(DeviceID)
            all.AddRange(_devices)
            Return all
        End Get
    End Property

    Public Function HasDevice(ByVal deviceID As String) As Boolean
        Return Not String.IsNullOrEmpty(deviceID) AndAlso DeviceIDs.Contains(deviceID)
    End Function

    ''' <summary>Registers a further device to the participant; False when it already has it.</summary>
    Public Function AddDevice(ByVal deviceID As String) As Boolean
        If String.IsNullOrEmpty(deviceID) OrElse HasDevice(deviceID) Then Return False
        If Me.DeviceID = "" Then
            Me.DeviceID = deviceID
        Else
            _devices.Add(deviceID)
            Changed()
        End If
        Return True
    End Function

    ''' <summary>Takes a device (assigned or registered) away from the participant.</summary>
    Public Function RemoveDevice(ByVal deviceID As String) As Boolean
        If Not HasDevice(deviceID) Then Return False
        If Me.DeviceID = deviceID Then
            Me.DeviceID = ""
        Else
            _devices.Remove(deviceID)
            Changed()
        End If
        Return True
    End Function

    ''' <summary>Drops the registered devices, and the assigned one too unless keepAssigned.</summary>
    Friend Sub ClearDevices(ByVal keepAssigned As Boolean)
        _devices.Clear()
        If Not keepAssigned Then _values.Remove(TTParticipantList.DEVICE_ID)
    End Sub

    ''' <summary>The session's responders of this participant's devices.</summary>
    Public ReadOnly Property Responders() As List(Of TTResponder)
        Get
            Dim result As New List(Of TTResponder)
            Dim session As TTSession = If(_list Is Nothing, Nothing, _list.Session)
            If session Is Nothing Then Return result
            For Each d As String In DeviceIDs
                Dim r As TTResponder = session.Responder(d)
                If r Is Nothing Then Continue For
                r.AttachSession(session)
                result.Add(r)
            Next
            Return result
        End Get
    End Property

    ''' <summary>True when one of the participant's devices has joined the session as a responder.</summary>
    Public ReadOnly Property IsActive() As Boolean
        Get
            Return Responders.Count > 0
        End Get
    End Property

    ''' <summary>Number of responses the participant's devices gave.</summary>
    Public ReadOnly Property ResponseCount() As Integer
        Get
            Return Responders.Sum(Function(r) r.ResponseCount)
        End Get
    End Property

    ''' <summary>The initial points plus the points of every response of the participant's devices.</summary>
    Public Function Score() As Double
        Return InitialPoints + Responders.SelectMany(Function(r) r.Responses).Sum(Function(x) x.Points)
    End Function

    ''' <summary>The points of the participant's responses to one question.</summary>
    Public Function Score(ByVal question As TTQuestion) As Double
        If question Is Nothing Then Return Score()
        Return Responses(question).Sum(Function(x) x.Points)
    End Function

    ''' <summary>The participant's responses to one question (one per device that answered).</summary>
    Public Function Responses(ByVal question As TTQuestion) As List(Of TTResponse)
        Return DeviceIDs.Select(Function(d) question.Responses(d)).Where(Function(x) x IsNot Nothing).ToList()
    End Function

    Private Sub Changed()
        If _list IsNot Nothing Then _list.OnParticipantChanged(Me)
    End Sub

    ''' <summary>A copy with the same ID, flag and values; with the devices only when keepDevices.</summary>
    Friend Function Copy(ByVal keepDevices As Boolean) As TTParticipant
        Dim p As New TTParticipant()
        p._id = _id
        p._hidden = _hidden
        For Each kv In _values
            p._values(kv.Key) = kv.Value
        Next
        If keepDevices Then p._devices.AddRange(_devices) Else p._values.Remove(TTParticipantList.DEVICE_ID)
        Return p
    End Function

    ''' <summary>Writes one Participant element: ID, hidden flag, assigned and registered devices, header values.</summary>
    Public Sub Save(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kParticipant)
        xWriter.WriteAttributeString(XMLTags.kParticipantId, If(_id, ""))
        If _hidden Then xWriter.WriteAttributeString(XMLTags.kHidden, XmlConvert.ToString(True))
        If DeviceID <> "" Then xWriter.WriteElementString(XMLTags.kAssignedDevice, DeviceID)
        If _devices.Count > 0 Then
            xWriter.WriteStartElement(XMLTags.kDevices)
            For Each d As String In _devices
                xWriter.WriteElementString(XMLTags.kDevice, d)
            Next
            xWriter.WriteEndElement()
        End If
        For Each kv In _values
            If String.Equals(kv.Key, TTParticipantList.DEVICE_ID, StringComparison.OrdinalIgnoreCase) Then Continue For
            xWriter.WriteStartElement(XMLTags.kCustom)
            xWriter.WriteAttributeString(XMLTags.kName, kv.Key)
            xWriter.WriteString(kv.Value)
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Reads a Participant element as Save writes it (reader on its start tag; left after it).</summary>
    Public Sub Load(ByVal reader As XmlReader)
        Load(XMLMethods.ReadElement(reader))
    End Sub

    Friend Sub Load(ByVal x As XElement)
        _id = If(CStr(x.Attribute(XMLTags.kParticipantId)), System.Guid.NewGuid().ToString())
        _hidden = x.Attribute(XMLTags.kHidden) IsNot Nothing AndAlso XmlConvert.ToBoolean(x.Attribute(XMLTags.kHidden).Value)
        _values.Clear()
        _devices.Clear()
        For Each c As XElement In x.Elements(XMLTags.kCustom)
            _values(CStr(c.Attribute(XMLTags.kName))) = c.Value
        Next
        Dim assigned As String = CStr(x.Element(XMLTags.kAssignedDevice))
        If Not String.IsNullOrEmpty(assigned) Then _values(TTParticipantList.DEVICE_ID) = assigned
        If x.Element(XMLTags.kDevices) IsNot Nothing Then
            _devices.AddRange(x.Element(XMLTags.kDevices).Elements(XMLTags.kDevice).Select(Function(d) d.Value))
        End If
    End Sub
End Class
