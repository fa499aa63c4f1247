Imports System.Xml
Imports System.IO
Imports System.Linq
Imports System.Xml.Linq

''' <summary>
''' A session's participant list: its columns (headers), its participants with their values and
''' devices, lookups by ID, device and user ID, the demographics its group columns make, and the
''' ParticipantList XML it is saved to and loaded (imported) from. Adding, removing and changing
''' participants raise AddedParticipant, RemovedParticipant and ParticipantInfoChanged; the session's
''' own list hands them on to its session.
''' </summary>
Public Class TTParticipantList
    Public Sub New()
    End Sub

    Public Sub New(ByVal session As TTSession)
        _session = session
    End Sub

    ''' <summary>The session this list belongs to (Nothing for a stand-alone list).</summary>
    Public Property Session() As TTSession
        Get
            Return _session
        End Get
        Set(ByVal value As TTSession)
            _session = value
        End Set
    End Property

    ''' <summary>Called by a participant of this list when its ID, values or devices change.</summary>
    Friend Sub OnParticipantChanged(ByVal participant As TTParticipant)
        Reindex()
        _demographics.Clear()
        RaiseEventParticipantInfoChanged(participant)
    End Sub

    ''' <summary>Rebuilds the ID, device and user ID lookups from the participants.</summary>
    Private Sub Reindex()
        _participantIDLookup.Clear()
        _participantDeviceLookup.Clear()
        _multiParticipantLookup.Clear()
        _existingDeviceIDCounts.Clear()
        _userIdLookup.Clear()
        For Each p As TTParticipant In _participants
            _participantIDLookup(p.ID) = p
            For Each d As String In p.DeviceIDs
                If Not _participantDeviceLookup.ContainsKey(d) Then _participantDeviceLookup(d) = p
                If Not _multiParticipantLookup.ContainsKey(d) Then _multiParticipantLookup(d) = New List(Of TTParticipant)
                _multiParticipantLookup(d).Add(p)
                _existingDeviceIDCounts(d) = _multiParticipantLookup(d).Count
            Next
            If p.UserID <> "" Then
                If Not _userIdLookup.ContainsKey(p.UserID) Then _userIdLookup(p.UserID) = New List(Of TTParticipant)
                _userIdLookup(p.UserID).Add(p)
            End If
        Next
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return _participants.Count
        End Get
    End Property
    Public Property CreationDate() As System.DateTime = DateTime.Now
    ''' <summary>The demographic of the group column of that name (Nothing when none).</summary>
    Public ReadOnly Property Demographic(ByVal sName As String) As TTDemographic
        Get
            Return Demographics.FirstOrDefault(Function(d) String.Equals(d.Name, sName, StringComparison.OrdinalIgnoreCase))
        End Get
    End Property
    ''' <summary>One demographic a group column, built on first use (RefreshDemographicData rebuilds them).</summary>
    Public ReadOnly Property Demographics() As System.Collections.Generic.List(Of TTDemographic)
        Get
            If _demographics.Count = 0 AndAlso HasDemographics Then RefreshDemographicData()
            Return _demographics
        End Get
    End Property
    ''' <summary>When True, only devices of listed participants take part: none is added on the fly.</summary>
    Public Property EnforceParticipantList() As Boolean
    Public Property GUID() As System.Guid = System.Guid.NewGuid()
    Public ReadOnly Property HasDemographics() As Boolean
        Get
            Return _headers.Any(Function(h) h.Group)
        End Get
    End Property
    ''' <summary>True when some participant has a name, user ID or email.</summary>
    Public ReadOnly Property HasUserInformation() As Boolean
        Get
            Return _participants.Any(Function(p) p.FirstName <> "" OrElse p.LastName <> "" OrElse p.UserID <> "" OrElse p.Email <> "")
        End Get
    End Property
    Public ReadOnly Property Header(ByVal lookupName As String) As TTParticipantHeader
        Get
            Dim i As Integer = FindHeader(lookupName)
            Return If(i < 0, Nothing, _headers(i))
        End Get
    End Property
    Public ReadOnly Property HeaderCount() As Integer
        Get
            Return _headers.Count
        End Get
    End Property
    Public ReadOnly Property HeaderExists(ByVal headerKey As String) As Boolean
        Get
            Return FindHeader(headerKey) >= 0
        End Get
    End Property
    Public ReadOnly Property Headers() As System.Collections.Generic.IEnumerable(Of TTParticipantHeader)
        Get
            Return _headers
        End Get
    End Property
    Public ReadOnly Property Headers(ByVal index As Integer) As TTParticipantHeader
        Get
            Return _headers(index)
        End Get
    End Property
    ''' <summary>A password-protected list is locked: it takes no participants on the fly.</summary>
    Public ReadOnly Property IsLocked() As Boolean
        Get
            Return Not String.IsNullOrEmpty(Password)
        End Get
    End Property
    ''' <summary>True when the participant IDs and header names are unique and no device belongs to two participants.</summary>
    Public ReadOnly Property IsValid() As Boolean
        Get
            Return _participants.Select(Function(p) p.ID).Distinct().Count() = _participants.Count _
                AndAlso _headers.Select(Function(h) h.Name.ToUpperInvariant()).Distinct().Count() = _headers.Count _
                AndAlso _existingDeviceIDCounts.Values.All(Function(n) n = 1)
        End Get
    End Property
    Public Property LMSSource() As String = ""
    Public Property LmsUrl() As String
        Get
            Return If(_lmsurl, "")
        End Get
        Set(ByVal value As String)
            _lmsurl = If(value, "").Trim()
        End Set
    End Property
    Public Property ModifiedDate() As System.DateTime = DateTime.Now
    Public Property Name() As String = ""
    ''' <summary>True once a device was added to the list on the fly (CheckAddParticipant).</summary>
    Public ReadOnly Property OnTheFly() As Boolean
        Get
            Return _onThefly
        End Get
    End Property
    Public Property OriginalVersion() As String = DEFAULT_ORIGINAL_VERSION
    Public ReadOnly Property Participants() As System.Collections.Generic.IEnumerable(Of TTParticipant)
        Get
            Return _participants
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal index As Integer) As TTParticipant
        Get
            Return _participants(index)
        End Get
    End Property
    ''' <summary>The participant a device belongs to (Nothing when none).</summary>
    Public ReadOnly Property Participants(ByVal deviceID As String) As TTParticipant
        Get
            Dim p As TTParticipant = Nothing
            If deviceID IsNot Nothing Then _participantDeviceLookup.TryGetValue(deviceID, p)
            Return p
        End Get
    End Property
    Public Property Password() As String = ""
    Private _anonymousList As Boolean
    Private _autoList As Boolean
    Private _demographics As New System.Collections.Generic.List(Of TTDemographic)
    Private _existingDeviceIDCounts As New System.Collections.Generic.Dictionary(Of String, Integer)
    Private _headers As New System.Collections.Generic.List(Of TTParticipantHeader)
    Private _lmsurl As String
    Private _multiParticipantLookup As New System.Collections.Generic.Dictionary(Of String, System.Collections.Generic.List(Of TTParticipant))
    Private _onThefly As Boolean
    Private _participantDeviceLookup As New System.Collections.Generic.Dictionary(Of String, TTParticipant)
    Private _participantIDLookup As New System.Collections.Generic.Dictionary(Of String, TTParticipant)
    Private _participants As New System.Collections.Generic.List(Of TTParticipant)
    Private _session As TTSession
    Private _userIdLookup As New System.Collections.Generic.SortedList(Of String, System.Collections.Generic.List(Of TTParticipant))
    Public Shared ACTIVE_LICENSE As String = XMLTags.kActiveLicense
    Public Event AddedParticipant(ByVal participant As TTParticipant)

    ''' <summary>Adds a group column (a demographic); checked makes its groups teams.</summary>
    Public Function AddGroupHeader(ByVal headerName As String, Optional ByVal [checked] As Boolean = False) As TTParticipantHeader
        Dim i As Integer = FindHeader(headerName)
        If i >= 0 Then _headers.RemoveAt(i)
        Dim h As New TTParticipantHeader(headerName, True, [checked])
        _headers.Insert(If(i < 0, _headers.Count, i), h)
        RefreshDemographicData()
        Return h
    End Function

    ''' <summary>Adds a column, or returns the one of that name (any case) already there.</summary>
    Public Function AddHeader(ByVal headerName As String) As TTParticipantHeader
        Dim h As TTParticipantHeader = Header(headerName)
        If h Is Nothing Then
            h = New TTParticipantHeader(headerName)
            _headers.Add(h)
        End If
        Return h
    End Function

    ''' <summary>Adds an empty participant at the end.</summary>
    Public Function AddParticipant() As TTParticipant
        Return InsertParticipant(_participants.Count)
    End Function

    ''' <summary>
    ''' The participant for a responder's device: the one already holding the device, else (unless
    ''' ignoreMatching) the one with the responder's user ID, which then gets the device, else a new
    ''' participant with the device and the responder's names, user ID and email.
    ''' </summary>
    Public Function AddParticipant(ByVal responder As TTResponder, Optional ByVal ignoreMatching As Boolean = False) As TTParticipant
        Dim p As TTParticipant = Participants(responder.DeviceID)
        If p IsNot Nothing Then Return p
        If Not ignoreMatching AndAlso responder.UserID <> "" Then
            p = FindParticipantByUserID(responder.UserID)
            If p IsNot Nothing Then
                p.AddDevice(responder.DeviceID)
                Return p
            End If
        End If
        p = New TTParticipant(Nothing)
        SetValue(p, DEVICE_ID, responder.DeviceID)
        SetValue(p, FIRST_NAME, responder.FirstName)
        SetValue(p, LAST_NAME, responder.LastName)
        SetValue(p, USER_ID, responder.UserID)
        SetValue(p, EMAIL_HEADER, responder.Email)
        _autoList = True
        Return Add(p, _participants.Count)
    End Function

    ''' <summary>Sets a non-empty value on a participant, adding its column when the list lacks it.</summary>
    Private Sub SetValue(ByVal p As TTParticipant, ByVal headerName As String, ByVal value As String)
        If String.IsNullOrEmpty(value) Then Return
        AddHeader(headerName)
        If headerName = DEVICE_ID Then p.DeviceID = value Else p.Value(headerName) = value
    End Sub

    Private Function Add(ByVal p As TTParticipant, ByVal index As Integer) As TTParticipant
        p.SetList(Me)
        _participants.Insert(index, p)
        Reindex()
        _demographics.Clear()
        RaiseEventParticipantAdded(p)
        Return p
    End Function

    ''' <summary>Whether a device may be added on the fly: not empty, not on the list yet, the list neither enforced nor locked.</summary>
    Public Function CanAddParticipant(ByVal deviceID As String) As Boolean
        If String.IsNullOrEmpty(deviceID) OrElse _participantDeviceLookup.ContainsKey(deviceID) Then Return False
        Return Not EnforceParticipantList AndAlso Not IsLocked
    End Function

    ''' <summary>The participant of the device; a new one is added on the fly when the list allows it, else Nothing.</summary>
    Public Function CheckAddParticipant(ByVal deviceID As String) As TTParticipant
        Dim p As TTParticipant = Participants(deviceID)
        If p IsNot Nothing OrElse Not CanAddParticipant(deviceID) Then Return p
        p = New TTParticipant(Nothing)
        SetValue(p, DEVICE_ID, deviceID)
        _onThefly = True
        Return Add(p, _participants.Count)
    End Function

    ''' <summary>Removes every participant (RemovedParticipant for each); the columns stay.</summary>
    Public Sub Clear()
        For Each p As TTParticipant In _participants.ToList()
            RemoveParticipant(p)
        Next
    End Sub

    ''' <summary>Takes every device, assigned and registered, away from every participant.</summary>
    Public Sub ClearDeviceAssignments()
        For Each p As TTParticipant In _participants
            p.ClearDevices(False)
        Next
        Reindex()
    End Sub

    Public Sub ClearHeaders()
        _headers.Clear()
        _demographics.Clear()
    End Sub

    ''' <summary>Adds a copy of another list's column (flags and choices); a column of that name gets the missing choices.</summary>
    Public Function CopyHeader(ByVal oSource As TTParticipantHeader) As TTParticipantHeader
        Dim h As TTParticipantHeader = Header(oSource.Name)
        If h Is Nothing Then
            h = New TTParticipantHeader(oSource.Name, oSource.Group, oSource.Team) With {.IsHidden = oSource.IsHidden, .IsReadOnly = oSource.IsReadOnly}
            _headers.Add(h)
        End If
        For i As Integer = 0 To oSource.ChoiceCount - 1
            h.AddChoice(oSource.Choice(i))
        Next
        _demographics.Clear()
        Return h
    End Function

    Public Shared DEFAULT_ORIGINAL_VERSION As String = "1.0"
    Public Shared DEVICE_ID As String = XMLTags.kDeviceID

    ''' <summary>Leaves the participant only its assigned device; the devices registered to it are dropped.</summary>
    Public Sub DisassociateFromAllButAssignedDeviceID(ByVal oPart As TTParticipant)
        oPart.ClearDevices(True)
        OnParticipantChanged(oPart)
    End Sub

    Public Shared EMAIL_HEADER As String = XMLTags.kEmail
    Public Shared EXPIRATION As String = "Expiration"

    ''' <summary>The index of the column of that name (any case); -1 when none.</summary>
    Public Function FindHeader(ByVal headerName As String) As Integer
        Return _headers.FindIndex(Function(h) String.Equals(h.Name, headerName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function FindParticipantByDisplayName(ByVal sDisplayName As String) As TTParticipant
        Return _participants.FirstOrDefault(Function(p) String.Equals(p.DisplayName, sDisplayName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function FindParticipantByEmail(ByVal email As String) As TTParticipant
        If String.IsNullOrEmpty(email) Then Return Nothing
        Return _participants.FirstOrDefault(Function(p) String.Equals(p.Email, email, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Function FindParticipantByID(ByVal sID As String) As TTParticipant
        Dim p As TTParticipant = Nothing
        If sID IsNot Nothing Then _participantIDLookup.TryGetValue(sID, p)
        Return p
    End Function

    ''' <summary>The first participant with that user ID (exact); Nothing when none.</summary>
    Public Function FindParticipantByUserID(ByVal sUserID As String) As TTParticipant
        Dim found As List(Of TTParticipant) = Nothing
        If sUserID IsNot Nothing AndAlso _userIdLookup.TryGetValue(sUserID, found) Then Return found(0)
        Return Nothing
    End Function

    Public Shared FIRST_NAME As String = XMLTags.kFirstname
    Public Shared INITIAL_POINTS As String = XMLTags.kInitialPoints

    ''' <summary>Inserts an empty participant at the position (0 .. Count).</summary>
    Public Function InsertParticipant(ByVal position As Integer) As TTParticipant
        Return Add(New TTParticipant(Nothing), position)
    End Function

    ''' <summary>Removes a participant (RemovedParticipant); False when it is not on the list.</summary>
    Public Function RemoveParticipant(ByVal participant As TTParticipant) As Boolean
        If Not _participants.Remove(participant) Then Return False
        participant.SetList(Nothing)
        Reindex()
        _demographics.Clear()
        RaiseEventRemovedParticipant(participant)
        Return True
    End Function

    Public Shared LAST_NAME As String = XMLTags.kLastname
    Public Shared LMS_ID As String = XMLTags.kLmsId
    Public Shared LMS_USERNAME As String = "LMSUsername"

    ''' <summary>Imports a list file (root ParticipantList); False when the stream holds no participant list.</summary>
    Public Function Load(ByVal sData As System.IO.Stream) As Boolean
        Try
            Using reader As XmlReader = XmlReader.Create(sData)
                Return Load(reader, Nothing)
            End Using
        Catch ex As XmlException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the list from the element named sNodeName (ParticipantList when Nothing), the reader
    ''' on its start tag; False, reading nothing, when the reader is on another element.
    ''' </summary>
    Public Function Load(ByVal srData As System.Xml.XmlReader, Optional ByVal sNodeName As String = Nothing) As Boolean
        If srData.MoveToContent() <> XmlNodeType.Element OrElse srData.LocalName <> If(sNodeName, XMLTags.kParticipantList) Then Return False
        Dim x As XElement = XMLMethods.ReadElement(srData)
        Clear()
        ClearHeaders()
        GUID = If(x.Attribute(XMLTags.kGUID) Is Nothing, System.Guid.NewGuid(), New Guid(x.Attribute(XMLTags.kGUID).Value))
        Name = If(CStr(x.Attribute(XMLTags.kName)), "")
        LMSSource = If(CStr(x.Attribute(XMLTags.kLMSSource)), "")
        LmsUrl = CStr(x.Attribute(XMLTags.kLMSURL))
        OriginalVersion = If(CStr(x.Attribute(XMLTags.kProductVersion)), DEFAULT_ORIGINAL_VERSION)
        If x.Attribute(XMLTags.kCreated) IsNot Nothing Then CreationDate = XmlConvert.ToDateTime(x.Attribute(XMLTags.kCreated).Value, XmlDateTimeSerializationMode.RoundtripKind)
        If x.Attribute(XMLTags.kModified) IsNot Nothing Then ModifiedDate = XmlConvert.ToDateTime(x.Attribute(XMLTags.kModified).Value, XmlDateTimeSerializationMode.RoundtripKind)
        _autoList = x.Attribute(XMLTags.kAuto) IsNot Nothing AndAlso XmlConvert.ToBoolean(x.Attribute(XMLTags.kAuto).Value)
        If x.Element(XMLTags.kHeaders) IsNot Nothing Then LoadHeaders(XMLMethods.ElementReader(x.Element(XMLTags.kHeaders)))
        If x.Element(XMLTags.kParticipants) IsNot Nothing Then LoadParticipants(XMLMethods.ElementReader(x.Element(XMLTags.kParticipants)))
        Return True
    End Function

    ''' <summary>Reads one column element (reader on it) as the column headerName: flags, and the choices of a group column.</summary>
    Public Sub LoadHeader(ByVal srData As System.Xml.XmlReader, ByVal headerName As String)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        Dim h As TTParticipantHeader
        If x.Name.LocalName = XMLTags.kDemographic Then
            h = AddGroupHeader(headerName, x.Attribute(XMLTags.kTeam) IsNot Nothing AndAlso XmlConvert.ToBoolean(x.Attribute(XMLTags.kTeam).Value))
        Else
            h = AddHeader(headerName)
        End If
        h.IsHidden = x.Attribute(XMLTags.kHidden) IsNot Nothing AndAlso XmlConvert.ToBoolean(x.Attribute(XMLTags.kHidden).Value)
        h.IsReadOnly = x.Attribute(XMLTags.kReadOnly) IsNot Nothing AndAlso XmlConvert.ToBoolean(x.Attribute(XMLTags.kReadOnly).Value)
        If x.Element(XMLTags.kOptions) IsNot Nothing Then
            For Each o As XElement In x.Element(XMLTags.kOptions).Elements(XMLTags.kOption)
                h.AddChoice(o.Value)
            Next
        End If
    End Sub

    ''' <summary>Reads the Headers element (reader on it): each Custom or Demographic child is a column named by its Name.</summary>
    Public Sub LoadHeaders(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each e As XElement In x.Elements()
            Dim headerName As String = If(CStr(e.Attribute(XMLTags.kName)), e.Name.LocalName)
            LoadHeader(XMLMethods.ElementReader(e), headerName)
        Next
    End Sub

    ''' <summary>Reads the Participants element (reader on it), adding each participant.</summary>
    Public Sub LoadParticipants(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        For Each e As XElement In x.Elements(XMLTags.kParticipant)
            Dim p As New TTParticipant(Nothing)
            p.Load(e)
            Add(p, _participants.Count)
        Next
    End Sub

    Public LongName As String
    Public Shared LORVONIA_ID As String = XMLTags.kLorvoniaId

    ''' <summary>A copy of the list: same GUID, properties, columns and participants; devices only when keepAssignments.</summary>
    Public Function MakeCopy(ByVal keepAssignments As Boolean) As TTParticipantList
        Dim c As New TTParticipantList(_session) With {.GUID = GUID, .Name = Name, .LMSSource = LMSSource, .LmsUrl = LmsUrl,
            .CreationDate = CreationDate, .ModifiedDate = ModifiedDate, .OriginalVersion = OriginalVersion, .Password = Password,
            .EnforceParticipantList = EnforceParticipantList, .LongName = LongName, .NextAnonymousIndex = NextAnonymousIndex}
        c.MergeHeaders(Me)
        For Each p As TTParticipant In _participants
            c.Add(p.Copy(keepAssignments), c._participants.Count)
        Next
        Return c
    End Function

    ''' <summary>Adds the other list's columns this list lacks (and their missing choices).</summary>
    Public Sub MergeHeaders(ByVal oSource As TTParticipantList)
        For Each h As TTParticipantHeader In oSource._headers
            CopyHeader(h)
        Next
    End Sub

    Public Sub MoveHeader(ByVal oldIndex As Integer, ByVal newIndex As Integer)
        Dim h As TTParticipantHeader = _headers(oldIndex)
        _headers.RemoveAt(oldIndex)
        _headers.Insert(newIndex, h)
    End Sub

    Public NextAnonymousIndex As Integer
    Public Event ParticipantInfoChanged(ByVal participant As TTParticipant)

    Public Sub RaiseEventParticipantAdded(ByVal oParticipant As TTParticipant)
        RaiseEvent AddedParticipant(oParticipant)
        If _session IsNot Nothing AndAlso _session.ParticipantList Is Me Then _session.RaiseParticipantAdded(oParticipant)
    End Sub
    Public Sub RaiseEventParticipantInfoChanged(ByVal participant As TTParticipant)
        RaiseEvent ParticipantInfoChanged(participant)
        If _session IsNot Nothing AndAlso _session.ParticipantList Is Me Then _session.RaiseParticipantInfoChanged(participant)
    End Sub
    Public Sub RaiseEventRemovedParticipant(ByVal participant As TTParticipant)
        RaiseEvent RemovedParticipant(participant)
        If _session IsNot Nothing AndAlso _session.ParticipantList Is Me Then _session.RaiseParticipantRemoved()
    End Sub

    ''' <summary>Rebuilds one demographic a group column from the participants.</summary>
    Public Sub RefreshDemographicData()
        _demographics.Clear()
        For Each h As TTParticipantHeader In _headers.Where(Function(x) x.Group)
            _demographics.Add(TTDemographic.MakeDemographic(_participants, h))
        Next
    End Sub

    Public Event RemovedParticipant(ByVal participant As TTParticipant)

    ''' <summary>
    ''' Takes every device that several participants hold away from those it is only registered to
    ''' (from all of them when none has it assigned). Returns, per device, the participants it was
    ''' taken from.
    ''' </summary>
    Public Function RemoveDuplicateDeviceRegistrations() As System.Collections.Generic.SortedList(Of String, System.Collections.Generic.List(Of TTParticipant))
        Dim removed As New SortedList(Of String, List(Of TTParticipant))
        For Each kv In _multiParticipantLookup.Where(Function(x) x.Value.Count > 1).ToList()
            Dim owner As TTParticipant = kv.Value.FirstOrDefault(Function(p) p.DeviceID = kv.Key)
            Dim losers As List(Of TTParticipant) = kv.Value.Where(Function(p) p IsNot owner).ToList()
            For Each p As TTParticipant In losers
                p.RemoveDevice(kv.Key)
            Next
            removed(kv.Key) = losers
        Next
        Reindex()
        Return removed
    End Function

    ''' <summary>Removes the column and every participant's value under it.</summary>
    Public Sub RemoveHeader(ByVal headerName As String)
        Dim i As Integer = FindHeader(headerName)
        If i < 0 Then Return
        Dim name As String = _headers(i).Name
        _headers.RemoveAt(i)
        For Each p As TTParticipant In _participants
            p.RemoveValue(name)
        Next
        If name = DEVICE_ID Then Reindex()
        _demographics.Clear()
    End Sub

    ''' <summary>Takes the device from every participant it is registered to (assignments stay), so it can be registered anew.</summary>
    Public Sub RemoveRegistrationsForDevice(ByVal newDeviceId As String)
        Dim holders As List(Of TTParticipant) = Nothing
        If newDeviceId Is Nothing OrElse Not _multiParticipantLookup.TryGetValue(newDeviceId, holders) Then Return
        For Each p As TTParticipant In holders.Where(Function(x) x.DeviceID <> newDeviceId).ToList()
            p.RemoveDevice(newDeviceId)
        Next
    End Sub

    ''' <summary>Renames a column, the participants' values moving with it; the new name must be free.</summary>
    Public Sub RenameHeader(ByVal oldName As String, ByVal newName As String)
        Dim h As TTParticipantHeader = Header(oldName)
        For Each p As TTParticipant In _participants
            p.RenameValue(h.Name, newName)
        Next
        h.Rename(newName)
        Reindex()
        _demographics.Clear()
    End Sub

    ''' <summary>
    ''' Writes the list as one element (sNodeName, ParticipantList when Nothing): properties as
    ''' attributes, Headers, and unless bSaveAsTemplate the Participants.
    ''' </summary>
    Public Sub Save(ByRef xWriter As System.Xml.XmlWriter, Optional ByVal sNodeName As String = Nothing, Optional ByVal bSaveAsTemplate As Boolean = False)
        xWriter.WriteStartElement(If(sNodeName, XMLTags.kParticipantList))
        xWriter.WriteAttributeString(XMLTags.kGUID, GUID.ToString())
        xWriter.WriteAttributeString(XMLTags.kName, Name)
        If LMSSource <> "" Then xWriter.WriteAttributeString(XMLTags.kLMSSource, LMSSource)
        If LmsUrl <> "" Then xWriter.WriteAttributeString(XMLTags.kLMSURL, LmsUrl)
        xWriter.WriteAttributeString(XMLTags.kProductVersion, If(OriginalVersion, DEFAULT_ORIGINAL_VERSION))
        xWriter.WriteAttributeString(XMLTags.kCreated, XmlConvert.ToString(CreationDate, XmlDateTimeSerializationMode.RoundtripKind))
        xWriter.WriteAttributeString(XMLTags.kModified, XmlConvert.ToString(ModifiedDate, XmlDateTimeSerializationMode.RoundtripKind))
        If _autoList Then xWriter.WriteAttributeString(XMLTags.kAuto, XmlConvert.ToString(True))
        SaveHeaders(xWriter)
        If Not bSaveAsTemplate Then SaveParticipants(xWriter)
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Writes a group column: Demographic element with Name, Team and its Options.</summary>
    Public Sub SaveDemoHeader(ByVal xWriter As System.Xml.XmlWriter, ByVal oHeader As TTParticipantHeader)
        xWriter.WriteStartElement(XMLTags.kDemographic)
        xWriter.WriteAttributeString(XMLTags.kName, oHeader.Name)
        If oHeader.Team Then xWriter.WriteAttributeString(XMLTags.kTeam, XmlConvert.ToString(True))
        WriteFlags(xWriter, oHeader)
        xWriter.WriteStartElement(XMLTags.kOptions)
        For i As Integer = 0 To oHeader.ChoiceCount - 1
            xWriter.WriteElementString(XMLTags.kOption, oHeader.Choice(i))
        Next
        xWriter.WriteEndElement()
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Writes one column: a group column as SaveDemoHeader does, any other as Custom with its Name and flags.</summary>
    Public Sub SaveHeader(ByRef xWriter As System.Xml.XmlWriter, ByVal header As TTParticipantHeader)
        If header.Group Then
            SaveDemoHeader(xWriter, header)
            Return
        End If
        xWriter.WriteStartElement(XMLTags.kCustom)
        xWriter.WriteAttributeString(XMLTags.kName, header.Name)
        WriteFlags(xWriter, header)
        xWriter.WriteEndElement()
    End Sub

    Private Shared Sub WriteFlags(ByVal xWriter As XmlWriter, ByVal header As TTParticipantHeader)
        If header.IsHidden Then xWriter.WriteAttributeString(XMLTags.kHidden, XmlConvert.ToString(True))
        If header.IsReadOnly Then xWriter.WriteAttributeString(XMLTags.kReadOnly, XmlConvert.ToString(True))
    End Sub

    Public Sub SaveHeaders(ByVal xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kHeaders)
        For Each h As TTParticipantHeader In _headers
            SaveHeader(xWriter, h)
        Next
        xWriter.WriteEndElement()
    End Sub

    Public Sub SaveParticipants(ByVal xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kParticipants)
        For Each p As TTParticipant In _participants
            p.Save(xWriter)
        Next
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Removes the participants that have no device.</summary>
    Public Sub StripUnassignedParticipants()
        For Each p As TTParticipant In _participants.Where(Function(x) x.DeviceIDs.Count = 0).ToList()
            RemoveParticipant(p)
        Next
    End Sub

    Public Shared USER_ID As String = XMLTags.kUserId
    Public Shared VOTING_WEIGHT As String = XMLTags.kVotingWeight
End Class
