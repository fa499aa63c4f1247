' Stores only the inputs of a grade and works out the rest on each read. Score takes the override
' or the calculated score, ParticipationPoints takes the participation override or the threshold
' rule, and Total adds the two. Setters of grade inputs call RaiseGradeChangedEvent, which marks
' the parent dirty and raises GradeChanged. Changes to the keys (ParticipantID, AssignedDevice)
' and both Load methods call the parent's Reindex instead. Save does not write the licence flags
' and Load does not read them; they change through SetInstructorLicensed, SetParticipantLicense
' and UseInstructorLicense. Until SetParent is called, the entry never reindexes, never marks
' anything dirty and earns no participation points.
Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' One participant's (or one not yet assigned device's) grade in a session's metadata: the
''' calculated score, its overrides, participation points and the upload state. A grade counts
''' (DoShowGrade, NeedsUploaded) only when the entry is licensed in the session: by the
''' participant's own licence or by one of the instructor's seats that the metadata hands out.
''' </summary>
Public Class TTGradeEntry
    Private _firstName As String = ""
    Private _lastName As String = ""
    Private _userId As String = ""
    Private _email As String = ""

    Public Sub New()
    End Sub

    Public Property AssignedDevice() As String
        Get
            Return _assignedDevice
        End Get
        Set(ByVal value As String)
            _assignedDevice = value
            ' The device is a lookup key in the parent, so the parent's index is rebuilt. No
            ' GradeChanged is raised for it.
            If _parent IsNot Nothing Then _parent.Reindex()
        End Set
    End Property
    ''' <summary>Parent's participation points when the entry answered at least the threshold (percent of the questions).</summary>
    Public ReadOnly Property CalculatedParticipationPoints() As Double
        Get
            ' With no parent there is no threshold to check. With no responses there is nothing to
            ' count, so the result is 0.
            If _parent Is Nothing OrElse _responseCount <= 0 Then Return 0
            ' Percent of questions answered. Example: 3 responses out of 4 questions gives 75.
            ' With a QuestionCount of 0, any response counts as 100 percent.
            Dim answered As Double = If(_parent.QuestionCount > 0, _responseCount * 100.0 / _parent.QuestionCount, 100.0)
            ' Example: 75 against a threshold of 70 earns the parent's full ParticipationPoints.
            ' The rule is all or nothing, with no partial points.
            Return If(answered >= _parent.ParticipationThreshold, _parent.ParticipationPoints, 0)
        End Get
    End Property
    Public ReadOnly Property CalculatedScore() As Double
        Get
            Return _calculatedScore
        End Get
    End Property
    Public Property DeviceEmail() As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property
    Public Property DeviceFirstName() As String
        Get
            Return _firstName
        End Get
        Set(ByVal value As String)
            _firstName = value
        End Set
    End Property
    Public Property DeviceLastName() As String
        Get
            Return _lastName
        End Get
        Set(ByVal value As String)
            _lastName = value
        End Set
    End Property
    Public Property DeviceUserId() As String
        Get
            Return _userId
        End Get
        Set(ByVal value As String)
            _userId = value
        End Set
    End Property
    ''' <summary>A grade is shown only for a licensed entry that has a score.</summary>
    Public ReadOnly Property DoShowGrade() As Boolean
        Get
            Return IsLicensedInSession AndAlso HasScore
        End Get
    End Property
    Public ReadOnly Property HasScore() As Boolean
        Get
            ' An override gives a score even with no responses, so an overridden entry with no
            ' answers is still shown.
            Return _overriden OrElse _responseCount > 0
        End Get
    End Property
    Public ReadOnly Property IsLicensedInSession() As Boolean
        Get
            Return _isParticipantLicensed OrElse _isInstructorLicensed
        End Get
    End Property
    Public ReadOnly Property IsOverriden() As Boolean
        Get
            Return _overriden
        End Get
    End Property
    Public ReadOnly Property IsParticipationOverriden() As Boolean
        Get
            Return _participationOverriden
        End Get
    End Property
    ''' <summary>A shown grade whose total differs from the one last uploaded (or was never uploaded).</summary>
    Public ReadOnly Property NeedsUploaded() As Boolean
        Get
            ' The doubles are compared exactly. Example: uploaded 8.5 and Total 8.5 means no
            ' upload is needed. Changing the override to 9 makes the entry need uploading again.
            Return DoShowGrade AndAlso (Not _uploadedScore.HasValue OrElse _uploadedScore.Value <> Total)
        End Get
    End Property
    Public ReadOnly Property Parent() As TTSessionMetaData
        Get
            Return _parent
        End Get
    End Property
    Public Property ParticipantID() As String
        Get
            Return _participantID
        End Get
        Set(ByVal value As String)
            _participantID = value
            ' Same as AssignedDevice: the ID is an index key in the parent.
            If _parent IsNot Nothing Then _parent.Reindex()
        End Set
    End Property
    Public ReadOnly Property ParticipationPoints() As Double
        Get
            ' An override replaces the calculated points, even when the override is 0.
            Return If(_participationOverriden, _participation, CalculatedParticipationPoints)
        End Get
    End Property
    Public ReadOnly Property ResponseCount() As Integer
        Get
            ' CInt rounds to the nearest even number on a tie, so a stored 2.5 reads as 2.
            Return CInt(_responseCount)
        End Get
    End Property
    Public ReadOnly Property Score() As Double
        Get
            Return If(_overriden, _overridenScore, _calculatedScore)
        End Get
    End Property
    Public ReadOnly Property Total() As Double
        Get
            ' Example: Score 7 plus participation points 2 gives 9. This is the value
            ' NeedsUploaded compares with UploadedScore.
            Return Score + ParticipationPoints
        End Get
    End Property
    Public Property UploadedScore() As System.Nullable(Of Double)
        Get
            Return _uploadedScore
        End Get
        Set(ByVal value As System.Nullable(Of Double))
            _uploadedScore = value
            ' Raised even when the value is unchanged, so the parent is marked dirty on every
            ' assignment.
            RaiseGradeChangedEvent()
        End Set
    End Property
    ''' <summary>
    ''' Whether the entry holds one of the instructor's seats. Setting True asks the parent for a
    ''' free seat and stays False when there is none (or no parent); setting False gives the seat back.
    ''' </summary>
    Public Property UseInstructorLicense() As Boolean
        Get
            Return _isInstructorLicensed
        End Get
        Set(ByVal value As Boolean)
            ' Returning early keeps a second seat from being requested or released for the same
            ' state.
            If value = _isInstructorLicensed Then Return
            If value Then
                ' This setter changes the flag itself only when it is cleared and there is no
                ' parent. When there is a parent, the flag is left to the parent's seat calls.
                ' Asking for a seat with no parent changes nothing.
                If _parent IsNot Nothing Then _parent.AllocateSeat(Me)
            ElseIf _parent IsNot Nothing Then
                _parent.UnallocateSeat(Me)
            Else
                _isInstructorLicensed = False
            End If
            ' Raised after any real change request, even when the seat request did not change the
            ' flag.
            RaiseGradeChangedEvent()
        End Set
    End Property
    Private _assignedDevice As String = ""
    Private _calculatedScore As Double
    Private _isInstructorLicensed As Boolean
    Private _isParticipantLicensed As Boolean
    ''' <summary>
    ''' Set only by SetPointOverride, UnsetPointOverride and Load. Save turns it into the presence
    ''' of the overridden-score element.
    ''' </summary>
    Private _overriden As Boolean
    Private _overridenScore As Double
    Private _parent As TTSessionMetaData
    Private _participantID As String = ""
    Private _participation As Double
    Private _participationOverriden As Boolean
    ''' <summary>
    ''' Kept as a Double, because SetCalculated and Load take it as one. The public ResponseCount
    ''' rounds it.
    ''' </summary>
    Private _responseCount As Double
    Private _uploadedScore As System.Nullable(Of Double)
    ''' <summary>
    ''' The first argument is the parent's RepositoryGUID, or Guid.Empty when there is no parent.
    ''' </summary>
    Public Event GradeChanged(ByVal sessionGuid As System.Guid, ByVal entry As TTGradeEntry)

    ''' <summary>Reads a GradeEntry element (reader on its start tag, left after its end).</summary>
    Public Sub Load(ByVal reader As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        ' A missing element converts to Nothing, so If gives "". Entries saved without a field
        ' still load as empty strings.
        _participantID = If(CStr(x.Element(XMLTags.kParticipantId)), "")
        _assignedDevice = If(CStr(x.Element(XMLTags.kAssignedDevice)), "")
        _firstName = If(CStr(x.Element(XMLTags.DEVICE_FIRST_NAME)), "")
        _lastName = If(CStr(x.Element(XMLTags.DEVICE_LAST_NAME)), "")
        _userId = If(CStr(x.Element(XMLTags.DEVICE_USER_ID)), "")
        _email = If(CStr(x.Element(XMLTags.DEVICE_EMAIL)), "")
        _calculatedScore = ReadDouble(x, XMLTags.kCalculatedScore)
        _responseCount = ReadDouble(x, XMLTags.kResponseCount)
        ' Whether the element is present stands for the override flag, matching how Save writes it
        ' only when overridden.
        _overriden = x.Element(XMLTags.kOverriddenScore) IsNot Nothing
        ' ReadDouble gives 0 when the element is missing, the same as what UnsetPointOverride
        ' leaves.
        _overridenScore = ReadDouble(x, XMLTags.kOverriddenScore)
        _participationOverriden = x.Element(XMLTags.kParticipationPoints) IsNot Nothing
        _participation = ReadDouble(x, XMLTags.kParticipationPoints)
        Dim up As XElement = x.Element(XMLTags.kUploadedScore)
        ' With no element the score counts as never uploaded, so NeedsUploaded holds for any shown
        ' grade. Malformed text makes XmlConvert throw.
        _uploadedScore = If(up Is Nothing, New Nullable(Of Double)(), XmlConvert.ToDouble(up.Value))
        ' Loading raises no GradeChanged and does not mark the parent dirty. Only the parent's
        ' index is rebuilt for the new keys.
        If _parent IsNot Nothing Then _parent.Reindex()
    End Sub

    ''' <summary>Takes the participant's ID, names, user ID, email and assigned device.</summary>
    Public Sub Load(ByVal participant As TTParticipant)
        ' A participant with no ID becomes "", the same as a new entry.
        _participantID = If(participant.ID, "")
        _firstName = participant.FirstName
        _lastName = participant.LastName
        _userId = participant.UserID
        _email = participant.Email
        ' An empty DeviceID keeps whatever device the entry already had, rather than clearing it.
        If participant.DeviceID <> "" Then _assignedDevice = participant.DeviceID
        If _parent IsNot Nothing Then _parent.Reindex()
    End Sub

    Public Sub OverrideParticipationPoints(ByVal points As Double)
        _participationOverriden = True
        _participation = points
        RaiseGradeChangedEvent()
    End Sub

    Public Sub RaiseGradeChangedEvent()
        If _parent IsNot Nothing Then _parent.MakeDirty()
        RaiseEvent GradeChanged(If(_parent Is Nothing, Guid.Empty, _parent.RepositoryGUID), Me)
    End Sub

    Public Sub Save(ByRef xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kGradeEntry)
        ' Null text fields are written as empty elements, so Load finds each one and reads "".
        xWriter.WriteElementString(XMLTags.kParticipantId, If(_participantID, ""))
        xWriter.WriteElementString(XMLTags.kAssignedDevice, If(_assignedDevice, ""))
        xWriter.WriteElementString(XMLTags.DEVICE_FIRST_NAME, If(_firstName, ""))
        xWriter.WriteElementString(XMLTags.DEVICE_LAST_NAME, If(_lastName, ""))
        xWriter.WriteElementString(XMLTags.DEVICE_USER_ID, If(_userId, ""))
        xWriter.WriteElementString(XMLTags.DEVICE_EMAIL, If(_email, ""))
        xWriter.WriteElementString(XMLTags.kCalculatedScore, XmlConvert.ToString(_calculatedScore))
        xWriter.WriteElementString(XMLTags.kResponseCount, XmlConvert.ToString(_responseCount))
        ' The three optional elements stand for the override flags and the upload state. Load
        ' treats their presence as the flag, so values survive a round trip.
        If _overriden Then xWriter.WriteElementString(XMLTags.kOverriddenScore, XmlConvert.ToString(_overridenScore))
        If _participationOverriden Then xWriter.WriteElementString(XMLTags.kParticipationPoints, XmlConvert.ToString(_participation))
        If _uploadedScore.HasValue Then xWriter.WriteElementString(XMLTags.kUploadedScore, XmlConvert.ToString(_uploadedScore.Value))
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Records whether the participant holds a licence of his own.</summary>
    Public Sub SetParticipantLicense(ByVal licensed As Boolean)
        ' Returning early avoids a GradeChanged and a dirty mark when nothing changed.
        If licensed = _isParticipantLicensed Then Return
        _isParticipantLicensed = licensed
        RaiseGradeChangedEvent()
    End Sub

    Public Sub SetPointOverride(ByVal points As Double)
        _overriden = True
        _overridenScore = points
        RaiseGradeChangedEvent()
    End Sub

    Public Sub UnsetOverrideParticipationPoints()
        _participationOverriden = False
        ' Reset to 0 so the state matches a reload, where the missing element reads as 0.
        _participation = 0
        RaiseGradeChangedEvent()
    End Sub

    Public Sub UnsetPointOverride()
        _overriden = False
        _overridenScore = 0
        RaiseGradeChangedEvent()
    End Sub

    Friend Sub SetParent(ByVal parent As TTSessionMetaData)
        ' Only the link is set. No reindexing and no event happen here.
        _parent = parent
    End Sub

    Friend Sub SetInstructorLicensed(ByVal licensed As Boolean)
        ' Raises no GradeChanged and makes no dirty mark, unlike UseInstructorLicense.
        _isInstructorLicensed = licensed
    End Sub

    ''' <summary>Sets what the session's responses give: the points and the number of responses.</summary>
    Friend Sub SetCalculated(ByVal score As Double, ByVal responseCount As Double)
        ' Returning early on equal values keeps a recalculation from firing events for every entry
        ' that did not change.
        If score = _calculatedScore AndAlso responseCount = _responseCount Then Return
        _calculatedScore = score
        _responseCount = responseCount
        RaiseGradeChangedEvent()
    End Sub

    Private Shared Function ReadDouble(ByVal x As XElement, ByVal tag As String) As Double
        Dim e As XElement = x.Element(tag)
        ' XmlConvert reads the number the culture-invariant way that Save writes it. A missing
        ' element gives 0.
        Return If(e Is Nothing, 0, XmlConvert.ToDouble(e.Value))
    End Function
End Class
