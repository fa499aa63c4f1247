Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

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
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property CreationDate() As System.DateTime
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.DateTime)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Demographic(ByVal p0 As String) As TTDemographic
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Demographics() As System.Collections.Generic.List(Of TTDemographic)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property EnforceParticipantList() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property GUID() As System.Guid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property HasDemographics() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HasUserInformation() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Header(ByVal p0 As String) As TTParticipantHeader
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HeaderCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HeaderExists(ByVal p0 As String) As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Headers() As System.Collections.Generic.IEnumerable(Of TTParticipantHeader)
        Get
            Return _headers
        End Get
    End Property
    Public ReadOnly Property Headers(ByVal p0 As Integer) As TTParticipantHeader
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsLocked() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsValid() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property LMSSource() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property LmsUrl() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property ModifiedDate() As System.DateTime
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.DateTime)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Name() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property OnTheFly() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property OriginalVersion() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Participants() As System.Collections.Generic.IEnumerable(Of TTParticipant)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal p0 As Integer) As TTParticipant
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participants(ByVal p0 As String) As TTParticipant
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Password() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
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
    Public Event AddedParticipant(ByVal p0 As TTParticipant)
    Public Function AddGroupHeader(ByVal p0 As String, ByVal p1 As Boolean) As TTParticipantHeader
        Throw New NotImplementedException()
    End Function
    Public Function AddHeader(ByVal p0 As String) As TTParticipantHeader
        Throw New NotImplementedException()
    End Function
    Public Function AddParticipant() As TTParticipant
        Throw New NotImplementedException()
    End Function
    Public Function AddParticipant(ByVal p0 As TTResponder, ByVal p1 As Boolean) As TTParticipant
        Throw New NotImplementedException()
    End Function
    Public Function CanAddParticipant(ByVal p0 As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function CheckAddParticipant(ByVal p0 As String) As TTParticipant
        Throw New NotImplementedException()
    End Function
    Public Sub Clear()
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearDeviceAssignments()
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearHeaders()
        Throw New NotImplementedException()
    End Sub
    Public Function CopyHeader(ByVal p0 As TTParticipantHeader) As TTParticipantHeader
        Throw New NotImplementedException()
    End Function
    Public Shared DEFAULT_ORIGINAL_VERSION As String = "1.0"
    Public Shared DEVICE_ID As String = XMLTags.kDeviceID
    Public Sub DisassociateFromAllButAssignedDeviceID(ByVal p0 As TTParticipant)
        Throw New NotImplementedException()
    End Sub
    Public Shared EMAIL_HEADER As String = XMLTags.kEmail
    Public Shared EXPIRATION As String = "Expiration"
    Public Function FindHeader(ByVal p0 As String) As Integer
        Throw New NotImplementedException()
    End Function
    Public Function FindParticipantByDisplayName(ByVal p0 As String) As TTParticipant
        Throw New NotImplementedException()
    End Function
    Public Function FindParticipantByEmail(ByVal p0 As String) As TTParticipant
        Throw New NotImplementedException()
    End Function
    Public Function FindParticipantByID(ByVal p0 As String) As TTParticipant
        Throw New NotImplementedException()
    End Function
    Public Function FindParticipantByUserID(ByVal p0 As String) As TTParticipant
        Throw New NotImplementedException()
    End Function
    Public Shared FIRST_NAME As String = XMLTags.kFirstname
    Public Shared INITIAL_POINTS As String = XMLTags.kInitialPoints
    Public Function InsertParticipant(ByVal p0 As Integer) As TTParticipant
        Throw New NotImplementedException()
    End Function
    Public Shared LAST_NAME As String = XMLTags.kLastname
    Public Shared LMS_ID As String = XMLTags.kLmsId
    Public Shared LMS_USERNAME As String = "LMSUsername"
    Public Function Load(ByVal p0 As System.IO.Stream) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function Load(ByVal p0 As System.Xml.XmlReader, ByVal p1 As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub LoadHeader(ByVal p0 As System.Xml.XmlReader, ByVal p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadHeaders(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadParticipants(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public LongName As String
    Public Shared LORVONIA_ID As String = XMLTags.kLorvoniaId
    Public Function MakeCopy(ByVal p0 As Boolean) As TTParticipantList
        Throw New NotImplementedException()
    End Function
    Public Sub MergeHeaders(ByVal p0 As TTParticipantList)
        Throw New NotImplementedException()
    End Sub
    Public Sub MoveHeader(ByVal p0 As Integer, ByVal p1 As Integer)
        Throw New NotImplementedException()
    End Sub
    Public NextAnonymousIndex As Integer
    Public Event ParticipantInfoChanged(ByVal p0 As TTParticipant)
    Public Sub RaiseEventParticipantAdded(ByVal p0 As TTParticipant)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseEventParticipantInfoChanged(ByVal participant As TTParticipant)
        RaiseEvent ParticipantInfoChanged(participant)
    End Sub
    Public Sub RaiseEventRemovedParticipant(ByVal p0 As TTParticipant)
        Throw New NotImplementedException()
    End Sub
    Public Sub RefreshDemographicData()
        Throw New NotImplementedException()
    End Sub
    Public Event RemovedParticipant(ByVal p0 As TTParticipant)
    Public Function RemoveDuplicateDeviceRegistrations() As System.Collections.Generic.SortedList(Of String, System.Collections.Generic.List(Of TTParticipant))
        Throw New NotImplementedException()
    End Function
    Public Sub RemoveHeader(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub RemoveRegistrationsForDevice(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub RenameHeader(ByVal p0 As String, ByVal p1 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub Save(ByRef p0 As System.Xml.XmlWriter, ByVal p1 As String, ByVal p2 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveDemoHeader(ByVal p0 As System.Xml.XmlWriter, ByVal p1 As TTParticipantHeader)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveHeader(ByRef p0 As System.Xml.XmlWriter, ByVal p1 As TTParticipantHeader)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveHeaders(ByVal p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveParticipants(ByVal p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub StripUnassignedParticipants()
        Throw New NotImplementedException()
    End Sub
    Public Shared USER_ID As String = XMLTags.kUserId
    Public Shared VOTING_WEIGHT As String = XMLTags.kVotingWeight
End Class
