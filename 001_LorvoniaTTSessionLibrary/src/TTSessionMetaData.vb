' Holds a session's gradebook metadata in memory and round-trips it through a SessionMetadata XML
' element: Load and LoadFile read it, and the two Save overloads write the same tags back. Grade
' entries live in one list, mirrored by two sorted lookups keyed by participant ID and by device
' ID. Reindex rebuilds those lookups after the list changes, so entries should be added and
' removed through AddGradeEntry, RemoveGradeEntry and the device assignment methods. Instructor
' seats form a separate list in which Removed seats are reused before new ones are appended, and
' AllocateSeat and UnallocateSeat keep each entry's instructor licence flag in step with the seat
' it holds. Setters and mutators call MakeDirty while Load clears the flag, and Update and
' AllocateInstructorSeats wrap their bulk work in MassChangeStart and MassChangeEnd events that
' carry the repository GUID.
Imports System.Xml
Imports System.Xml.Linq
Imports System.Text
Imports System.IO

''' <summary>
''' What the gradebook keeps of a session (under SessionMetadata): its name and LMS properties,
''' the points it is worth, one grade entry a participant or unassigned device, and the seats of
''' the instructor's licence. An entry gets a seat only while fewer than InstructorSeatCount seats
''' are in use; the seat count is not saved with the metadata.
''' </summary>
Public Class TTSessionMetaData
    Private _name As String = ""
    Private _description As String = ""
    Private _courseID As Guid
    Private _repositoryGUID As Guid
    Private _questionListGUID As Guid
    ''' <summary>
    ''' A new instance starts at its construction time, and Load replaces this only when the
    ''' DateCreated element is present.
    ''' </summary>
    Private _dateCreated As Date = Date.Now
    Private _isReadOnly As Boolean
    Private _performancePoints As Double
    Private _questionCount As Integer
    ''' <summary>
    ''' Load also leaves this value untouched when the SessionType element is missing.
    ''' </summary>
    Private _sessionType As TTSessionType = TTSessionType.Unknown

    ''' <summary>
    ''' The entry list and both lookups are created once here and are only cleared afterwards, never
    ''' replaced, so the other members can use them without checking for Nothing.
    ''' </summary>
    Public Sub New()
        _gradeEntries = New List(Of TTGradeEntry)
        _idLookup = New SortedList(Of String, TTGradeEntry)
        _deviceLookup = New SortedList(Of String, TTGradeEntry)
        _lmsProperties = New SortedList(Of String, String)
        _questionListSource = New SortedList(Of String, String)
        _tags = New List(Of String)
        instructorSeatList = New List(Of LicenseSeat)
    End Sub

    ''' <summary>Entries whose grade is shown (licensed, with a score).</summary>
    Public ReadOnly Property ActiveParticipantsCount() As Integer
        Get
            Return _gradeEntries.Where(Function(g) g.DoShowGrade).Count()
        End Get
    End Property
    ''' <summary>Average Total of the shown grades (0 when none).</summary>
    Public ReadOnly Property AveragePoints() As Double
        Get
            Dim shown As List(Of TTGradeEntry) = _gradeEntries.Where(Function(g) g.DoShowGrade).ToList()
            ' Enumerable.Average throws on an empty sequence, so the count is checked first; for
            ' example, shown totals of 8 and 10 give 9.
            Return If(shown.Count = 0, 0, shown.Average(Function(g) g.Total))
        End Get
    End Property
    ''' <summary>Average Score of the shown grades (0 when none).</summary>
    Public ReadOnly Property AverageScore() As Double
        Get
            Dim shown As List(Of TTGradeEntry) = _gradeEntries.Where(Function(g) g.DoShowGrade).ToList()
            Return If(shown.Count = 0, 0, shown.Average(Function(g) g.Score))
        End Get
    End Property
    Public Property CourseID() As Guid
        Get
            Return _courseID
        End Get
        Set(ByVal value As Guid)
            _courseID = value
            MakeDirty()
        End Set
    End Property
    Public Property DateCreated() As Date
        Get
            Return _dateCreated
        End Get
        Set(ByVal value As Date)
            _dateCreated = value
            MakeDirty()
        End Set
    End Property
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            MakeDirty()
        End Set
    End Property
    Public ReadOnly Property GradeEntries() As IEnumerable(Of TTGradeEntry)
        Get
            Return _gradeEntries
        End Get
    End Property
    Public ReadOnly Property GradeEntry(ByVal index As Integer) As TTGradeEntry
        Get
            ' An index outside 0 to GradeEntryCount - 1 throws from the list.
            Return _gradeEntries(index)
        End Get
    End Property
    ''' <summary>The entry of a participant ID (Nothing if none).</summary>
    Public ReadOnly Property GradeEntry(ByVal participantID As String) As TTGradeEntry
        Get
            Dim g As TTGradeEntry = Nothing
            ' A SortedList throws on a Nothing key, hence the check; when several entries share an
            ' ID, Reindex keeps only the first, so that entry is the one returned.
            If participantID IsNot Nothing Then _idLookup.TryGetValue(participantID, g)
            Return g
        End Get
    End Property
    Public ReadOnly Property GradeEntryCount() As Integer
        Get
            Return _gradeEntries.Count
        End Get
    End Property
    ''' <summary>The number of seats the instructor's licence gives; seats beyond it are taken back.</summary>
    Public WriteOnly Property InstructorSeatCount() As Integer
        Set(ByVal value As Integer)
            _instructorSeatCount = value
            ' The in-use seats are copied to a list before the loop, so UnallocateSeat marking
            ' seats Removed cannot shift the indexes. For example, lowering the count from 5 to 3
            ' with 5 seats in use frees inUse(3) and inUse(4), which are the last two seats in
            ' list order; a value at or above the in-use count frees nothing.
            Dim inUse As List(Of LicenseSeat) = instructorSeatList.Where(Function(s) s.SeatType <> LicenseSeat.LicenseSeatType.Removed).ToList()
            For i As Integer = value To inUse.Count - 1
                UnallocateSeat(inUse(i).GradeEntry)
            Next
        End Set
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return _isDirty
        End Get
    End Property
    Public Property IsExcluded() As Boolean
        Get
            Return _isExcluded
        End Get
        Set(ByVal value As Boolean)
            _isExcluded = value
            MakeDirty()
        End Set
    End Property
    Public ReadOnly Property IsManual() As Boolean
        Get
            ' The SessionType setter keeps this in step, but Load reads it from its own element,
            ' independently of the session type element.
            Return _isManual
        End Get
    End Property
    Public ReadOnly Property IsOverriden() As Boolean
        Get
            ' Only OverrideMaxPoints, UnsetMaxPoints and Load change this, and it decides whether
            ' Points and Save use the overridden value.
            Return _isOverriden
        End Get
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Return _isReadOnly
        End Get
        Set(ByVal value As Boolean)
            _isReadOnly = value
            MakeDirty()
        End Set
    End Property
    ''' <summary>When the grades were last uploaded; setting it raises UploadStatusChanged.</summary>
    Public Property LastUpload() As System.Nullable(Of Date)
        Get
            Return _lastUploadTime
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            _lastUploadTime = value
            MakeDirty()
            ' The event is raised after the value is stored and the metadata is marked dirty, so
            ' handlers see the new time.
            RaiseEvent UploadStatusChanged(Me)
        End Set
    End Property
    Public Property LMSProperties() As SortedList(Of String, String)
        Get
            Return _lmsProperties
        End Get
        Set(ByVal value As SortedList(Of String, String))
            ' Nothing becomes an empty list, so PairValue and WritePairs never meet Nothing. Any
            ' other list is kept as given rather than copied, so later changes the caller makes to
            ' it do not mark the metadata dirty.
            _lmsProperties = If(value, New SortedList(Of String, String))
            MakeDirty()
        End Set
    End Property
    ''' <summary>One LMS property ("" when missing); setting Nothing removes it.</summary>
    Public Property LMSProperty(ByVal name As String) As String
        Get
            Return PairValue(_lmsProperties, name)
        End Get
        Set(ByVal value As String)
            SetPairValue(_lmsProperties, name, value)
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            MakeDirty()
        End Set
    End Property
    Public Property ParticipationPoints() As Double
        Get
            Return _participationPoints
        End Get
        Set(ByVal value As Double)
            _participationPoints = value
            MakeDirty()
        End Set
    End Property
    ''' <summary>Percent (0..100) of the questions a participant must answer to earn the participation points.</summary>
    Public Property ParticipationThreshold() As Double
        Get
            Return _participationThreshold
        End Get
        Set(ByVal value As Double)
            _participationThreshold = value
            MakeDirty()
        End Set
    End Property
    Public Property PerformancePoints() As Double
        Get
            Return _performancePoints
        End Get
        Set(ByVal value As Double)
            _performancePoints = value
            MakeDirty()
        End Set
    End Property
    ''' <summary>The performance points the session is worth: the override if set, else PerformancePoints.</summary>
    Public ReadOnly Property Points() As Double
        Get
            ' For example, with PerformancePoints 20 and an override of 15 this returns 15; after
            ' UnsetMaxPoints it returns 20 again.
            Return If(_isOverriden, _overridenPoints, _performancePoints)
        End Get
    End Property
    Public Property QuestionCount() As Integer
        Get
            Return _questionCount
        End Get
        Set(ByVal value As Integer)
            _questionCount = value
            MakeDirty()
        End Set
    End Property
    Public Property QuestionListGUID() As Guid
        Get
            Return _questionListGUID
        End Get
        Set(ByVal value As Guid)
            _questionListGUID = value
            MakeDirty()
        End Set
    End Property
    Public Property QuestionListSource(ByVal name As String) As String
        Get
            ' The question list sources use the same pair rules as LMSProperty: a missing name
            ' reads as "", and setting Nothing removes it.
            Return PairValue(_questionListSource, name)
        End Get
        Set(ByVal value As String)
            SetPairValue(_questionListSource, name, value)
        End Set
    End Property
    Public Property RepositoryGUID() As Guid
        Get
            Return _repositoryGUID
        End Get
        Set(ByVal value As Guid)
            _repositoryGUID = value
            MakeDirty()
        End Set
    End Property
    ''' <summary>Entries that responded at least once.</summary>
    Public ReadOnly Property ResponderCount() As Integer
        Get
            Return _gradeEntries.Where(Function(g) g.ResponseCount > 0).Count()
        End Get
    End Property
    Public Property SessionType() As TTSessionType
        Get
            Return _sessionType
        End Get
        Set(ByVal value As TTSessionType)
            _sessionType = value
            ' Manual is the only session type that sets the manual flag; every other type clears
            ' it.
            _isManual = (value = TTSessionType.Manual)
            MakeDirty()
        End Set
    End Property
    Public ReadOnly Property Tags() As List(Of String)
        Get
            ' The live list is returned, so adding or removing tags through it does not mark the
            ' metadata dirty.
            Return _tags
        End Get
    End Property
    ''' <summary>Points plus participation points.</summary>
    Public ReadOnly Property TotalPoints() As Double
        Get
            ' For example, with Points 15 and participation points 5 this gives 20.
            Return Points + _participationPoints
        End Get
    End Property
    Public Property UpdateableScores() As Integer
        Get
            ' Update recomputes this as the number of entries whose NeedsUploaded is true.
            Return _updatableScores
        End Get
        Set(ByVal value As Integer)
            _updatableScores = value
            MakeDirty()
        End Set
    End Property
    ''' <summary>
    ''' Maps a device ID to the first entry in list order that has that device; Reindex is the only
    ''' method that fills it.
    ''' </summary>
    Private _deviceLookup As SortedList(Of String, TTGradeEntry)
    Private _gradeEntries As List(Of TTGradeEntry)
    ''' <summary>
    ''' Maps a participant ID to the first entry in list order with that ID, which is why
    ''' AddGradeEntry can refuse a second entry for the same participant.
    ''' </summary>
    Private _idLookup As SortedList(Of String, TTGradeEntry)
    ''' <summary>
    ''' The seat count is neither saved nor loaded and starts at 0, so AllocateSeat refuses every
    ''' seat until InstructorSeatCount or AllocateInstructorSeats sets it.
    ''' </summary>
    Private _instructorSeatCount As Integer
    Private _isDirty As Boolean
    Private _isExcluded As Boolean
    Private _isManual As Boolean
    Private _isOverriden As Boolean
    ''' <summary>
    ''' No value means the grades have never been uploaded, and Save then omits the element.
    ''' </summary>
    Private _lastUploadTime As System.Nullable(Of Date)
    Private _lmsProperties As SortedList(Of String, String)
    ''' <summary>
    ''' Points and Save use this only while _isOverriden is set; UnsetMaxPoints resets it to 0.
    ''' </summary>
    Private _overridenPoints As Double
    Private _participationPoints As Double
    Private _participationThreshold As Double
    Private _questionListSource As SortedList(Of String, String)
    Private _tags As List(Of String)
    Private _updatableScores As Integer

    ''' <summary>Adds an entry (a participant's existing entry is returned instead of a second one).</summary>
    Public Function AddGradeEntry(ByVal entry As TTGradeEntry) As TTGradeEntry
        ' Adding an entry that is already in the list changes nothing and returns that same entry.
        If _gradeEntries.Contains(entry) Then Return entry
        ' When an entry for the participant already exists, the passed entry is not added and the
        ' existing entry is returned, so callers must use the return value.
        If Not String.IsNullOrEmpty(entry.ParticipantID) AndAlso _idLookup.ContainsKey(entry.ParticipantID) Then Return _idLookup(entry.ParticipantID)
        ' An entry owned by another metadata object is first taken out of that object, which also
        ' gives back its seat there. Device IDs are not checked for duplicates, so a second entry
        ' for the same device is added but cannot be found through the device lookup.
        If entry.Parent IsNot Nothing AndAlso entry.Parent IsNot Me Then entry.Parent.RemoveGradeEntry(entry)
        entry.SetParent(Me)
        _gradeEntries.Add(entry)
        Reindex()
        MakeDirty()
        Return entry
    End Function

    Public Function AddGradeEntry(ByVal participant As TTParticipant) As TTGradeEntry
        Dim entry As New TTGradeEntry()
        ' The new entry is thrown away when the participant already has an entry, and the existing
        ' entry is returned instead.
        entry.Load(participant)
        Return AddGradeEntry(entry)
    End Function

    ''' <summary>
    ''' Hands out the instructor's seatCount seats anew, in entry order, to the entries of the
    ''' master list's participants that have no active licence of their own on that list (all
    ''' entries without a licence when masterList is Nothing). Entries left over have no seat.
    ''' </summary>
    Public Sub AllocateInstructorSeats(ByVal masterList As TTParticipantList, ByVal seatCount As Integer)
        RaiseMassChangeStart()
        ' Every licence flag is cleared and the seat list is emptied, so seats are handed out from
        ' scratch rather than kept by their previous holders.
        For Each g As TTGradeEntry In _gradeEntries
            g.SetInstructorLicensed(False)
        Next
        instructorSeatList.Clear()
        _instructorSeatCount = seatCount
        For Each g As TTGradeEntry In _gradeEntries
            If masterList IsNot Nothing Then
                ' With a master list, unassigned device entries and participants missing from that
                ' list are skipped entirely and get no seat.
                Dim p As TTParticipant = If(String.IsNullOrEmpty(g.ParticipantID), Nothing, masterList.FindParticipantByID(g.ParticipantID))
                If p Is Nothing Then Continue For
                ' The entry's participant licence is refreshed from the master list before
                ' deciding whether it needs an instructor seat.
                g.SetParticipantLicense(p.HasActiveLicense)
            End If
            If g.IsLicensedInSession Then Continue For
            ' AllocateSeat fails only once every seat is in use, and nothing frees a seat during
            ' this loop, so stopping at the first failure loses nothing. For example, with 3 seats
            ' and 5 unlicensed entries, the first three entries get seats.
            If Not AllocateSeat(g) Then Exit For
        Next
        MakeDirty()
        RaiseMassChangeEnd()
    End Sub

    ''' <summary>
    ''' Moves an unassigned device's entry (its device, responses and score) onto a participant's
    ''' entry and removes the unassigned one; its seat goes with it. Returns the participant's entry.
    ''' </summary>
    Public Function AssignDeviceToParticipant(ByVal unassigned As TTGradeEntry, ByVal participantEntry As TTGradeEntry) As TTGradeEntry
        ' AddGradeEntry may return an existing entry with the same participant ID, and the device
        ' data must go to that entry.
        participantEntry = AddGradeEntry(participantEntry)
        ' The seat is found before the unassigned entry is removed. RemoveEntry is used instead of
        ' RemoveGradeEntry so the seat is not given back and can move to the participant.
        Dim seat As LicenseSeat = SeatOf(unassigned)
        RemoveEntry(unassigned)
        participantEntry.AssignedDevice = unassigned.AssignedDevice
        participantEntry.SetCalculated(unassigned.CalculatedScore, unassigned.ResponseCount)
        ' The seat moves to the participant only when the participant is not licensed otherwise;
        ' in the other case it is freed so no seat is wasted.
        If seat IsNot Nothing AndAlso Not participantEntry.IsLicensedInSession Then
            seat.GradeEntry = participantEntry
            seat.Name = participantEntry.ParticipantID
            seat.SeatType = LicenseSeat.LicenseSeatType.Participant
            participantEntry.SetInstructorLicensed(True)
        ElseIf seat IsNot Nothing Then
            seat.SeatType = LicenseSeat.LicenseSeatType.Removed
            seat.GradeEntry = Nothing
        End If
        unassigned.SetInstructorLicensed(False)
        ' After reindexing, the device lookup points at the participant's entry, since the
        ' unassigned entry is no longer in the list.
        Reindex()
        participantEntry.RaiseGradeChangedEvent()
        Return participantEntry
    End Function

    Private Shared Function PairValue(ByVal pairs As SortedList(Of String, String), ByVal name As String) As String
        ' Returns "" for a name that is not in the list; a Nothing name throws from ContainsKey.
        Return If(pairs.ContainsKey(name), pairs(name), "")
    End Function
    ''' <summary>Sets one of the pairs (LMS properties, question list sources); Nothing removes it.</summary>
    Private Sub SetPairValue(ByVal pairs As SortedList(Of String, String), ByVal name As String, ByVal value As String)
        ' Assigning through the indexer adds a new name or replaces the value of an existing one.
        If value Is Nothing Then pairs.Remove(name) Else pairs(name) = value
        MakeDirty()
    End Sub
    Public Function CopyQuestionListSource() As SortedList(Of String, String)
        ' The copy lets the caller change the returned list without changing this metadata.
        Return New SortedList(Of String, String)(_questionListSource)
    End Function

    Public Function FindGradeEntryByDeviceID(ByVal deviceID As String) As TTGradeEntry
        Dim g As TTGradeEntry = Nothing
        ' The check guards against Nothing because a SortedList throws on a Nothing key.
        If deviceID IsNot Nothing Then _deviceLookup.TryGetValue(deviceID, g)
        Return g
    End Function

    ''' <summary>The entry of a device that is not assigned to a participant (Nothing if none).</summary>
    Public Function FindUnassignedGradeEntry(ByVal deviceID As String) As TTGradeEntry
        Dim g As TTGradeEntry = FindGradeEntryByDeviceID(deviceID)
        ' A device entry that already belongs to a participant is treated as not found.
        Return If(g IsNot Nothing AndAlso String.IsNullOrEmpty(g.ParticipantID), g, Nothing)
    End Function

    ''' <summary>
    ''' Seats are only cleared, by Load and AllocateInstructorSeats, never taken out one by one; a
    ''' freed seat is marked Removed and reused by AllocateSeat.
    ''' </summary>
    Public instructorSeatList As List(Of LicenseSeat)

    ''' <summary>Reads a SessionMetadata element (reader on its start tag, left after its end).</summary>
    Public Sub Load(ByVal reader As Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        ' Missing Name or description elements become "", and missing GUID elements become
        ' Guid.Empty.
        _name = Text(x, XMLTags.kName)
        _description = Text(x, XMLTags.kLMSDescription)
        _courseID = ReadGuid(x, "CourseID")
        _repositoryGUID = ReadGuid(x, XMLTags.kGUID)
        _questionListGUID = ReadGuid(x, XMLTags.kQuestionListGUID)
        If x.Element(XMLTags.kDateCreated) IsNot Nothing Then _dateCreated = XmlConvert.ToDateTime(x.Element(XMLTags.kDateCreated).Value, XmlDateTimeSerializationMode.RoundtripKind)
        ' Enum.Parse throws when the element holds a name that is not a TTSessionType.
        If x.Element(XMLTags.kSessionType) IsNot Nothing Then _sessionType = CType([Enum].Parse(GetType(TTSessionType), x.Element(XMLTags.kSessionType).Value), TTSessionType)
        ' A missing flag element reads as False; text other than an XML boolean throws from
        ' XmlConvert.
        _isManual = x.Element(XMLTags.kIsManual) IsNot Nothing AndAlso XmlConvert.ToBoolean(x.Element(XMLTags.kIsManual).Value)
        _isExcluded = x.Element(XMLTags.kExcluded) IsNot Nothing AndAlso XmlConvert.ToBoolean(x.Element(XMLTags.kExcluded).Value)
        _isReadOnly = x.Element(XMLTags.kReadOnly) IsNot Nothing AndAlso XmlConvert.ToBoolean(x.Element(XMLTags.kReadOnly).Value)
        ' CInt rounds half to even, so a saved 2.5 would load as 2.
        _questionCount = CInt(Number(x, XMLTags.kQuestionCount))
        _performancePoints = Number(x, XMLTags.kCalculatedMaxPoints)
        ' Save writes this element only while overridden, so its presence alone restores the
        ' override flag.
        _isOverriden = x.Element(XMLTags.kOverriddenMaxPoints) IsNot Nothing
        _overridenPoints = Number(x, XMLTags.kOverriddenMaxPoints)
        _participationPoints = Number(x, XMLTags.kParticipationPoints)
        _participationThreshold = Number(x, XMLTags.kParticipationThreshold)
        _updatableScores = CInt(Number(x, XMLTags.kUpdatableScores))
        Dim up As XElement = x.Element(XMLTags.kLastUploadTime)
        _lastUploadTime = If(up Is Nothing, New Nullable(Of Date)(), XmlConvert.ToDateTime(up.Value, XmlDateTimeSerializationMode.RoundtripKind))
        _tags = x.Elements(XMLTags.kTags).Elements(XMLTags.kTag).Select(Function(t) t.Value).ToList()
        _lmsProperties = ReadPairs(x.Element(XMLTags.kProperties))
        _questionListSource = ReadPairs(x.Element(XMLTags.kQuestionListSource))
        _gradeEntries.Clear()
        ' Seats are not saved, so the seat list starts empty after a load even if entries were
        ' seated before.
        instructorSeatList.Clear()
        ' Entries are added directly rather than through AddGradeEntry, so duplicate participant
        ' IDs in the file are all kept and only the first goes into the lookup.
        For Each e As XElement In x.Elements(XMLTags.kGradeEntries).Elements(XMLTags.kGradeEntry)
            Dim g As New TTGradeEntry()
            g.Load(XMLMethods.ElementReader(e))
            g.SetParent(Me)
            _gradeEntries.Add(g)
        Next
        Reindex()
        ' Load does not call the setters, so the freshly read metadata ends up clean.
        _isDirty = False
    End Sub

    ''' <summary>Reads metadata saved by Save(); False (and nothing changed) when the stream holds none.</summary>
    Public Function LoadFile(ByVal stream As IO.Stream) As Boolean
        If stream Is Nothing Then Return False
        Try
            ' An XmlReader created without settings leaves the caller's stream open when it is
            ' disposed.
            Using reader As XmlReader = XmlReader.Create(stream)
                reader.MoveToContent()
                ' A document whose root is not SessionMetadata leaves every field unchanged. Only
                ' XmlException is caught here, so format errors raised by XmlConvert, Guid or
                ' Enum.Parse during Load still propagate.
                If reader.LocalName <> XMLTags.kSessionMetaData Then Return False
                Load(reader)
            End Using
            Return True
        Catch ex As XmlException
            Return False
        End Try
    End Function

    Public Sub MakeClean()
        _isDirty = False
    End Sub

    Public Sub MakeDirty()
        _isDirty = True
    End Sub

    Public Event MassChangeEnd(ByVal sessionGuid As Guid)
    Public Event MassChangeStart(ByVal sessionGuid As Guid)

    Public Sub OverrideMaxPoints(ByVal points As Double)
        ' The override stays until UnsetMaxPoints or a Load of a file without the overridden
        ' element.
        _isOverriden = True
        _overridenPoints = points
        MakeDirty()
    End Sub

    Public Sub RaiseMassChangeEnd()
        RaiseEvent MassChangeEnd(_repositoryGUID)
    End Sub

    Public Sub RaiseMassChangeStart()
        RaiseEvent MassChangeStart(_repositoryGUID)
    End Sub

    ''' <summary>Removes an entry; its seat is given back.</summary>
    Public Sub RemoveGradeEntry(ByVal entry As TTGradeEntry)
        ' Nothing and entries owned by another metadata object are ignored.
        If entry Is Nothing OrElse Not _gradeEntries.Contains(entry) Then Return
        ' The seat is given back before the entry leaves the list, so the entry's instructor
        ' licence flag is cleared as well.
        UnallocateSeat(entry)
        RemoveEntry(entry)
        Reindex()
        MakeDirty()
    End Sub

    ''' <summary>The metadata alone as an XML document in a stream (at position 0).</summary>
    Public Function Save() As IO.MemoryStream
        Dim ms As New IO.MemoryStream()
        Dim settings As New XmlWriterSettings()
        ' UTF8Encoding(False) writes UTF-8 without a byte order mark.
        settings.Encoding = New UTF8Encoding(False)
        ' The writer is flushed but not closed, which leaves the memory stream open for the
        ' caller.
        Dim w As XmlWriter = XmlWriter.Create(ms, settings)
        w.WriteStartDocument()
        Save(w)
        w.WriteEndDocument()
        w.Flush()
        ' Rewinding the stream lets the caller read the document, for example with LoadFile, from
        ' its start.
        ms.Position = 0
        Return ms
    End Function

    Public Sub Save(ByRef xWriter As Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kSessionMetaData)
        xWriter.WriteElementString(XMLTags.kName, If(_name, ""))
        xWriter.WriteElementString(XMLTags.kLMSDescription, If(_description, ""))
        ' This literal tag must match the one ReadGuid reads in Load.
        xWriter.WriteElementString("CourseID", _courseID.ToString())
        xWriter.WriteElementString(XMLTags.kGUID, _repositoryGUID.ToString())
        xWriter.WriteElementString(XMLTags.kQuestionListGUID, _questionListGUID.ToString())
        ' RoundtripKind keeps the date's Kind (local, UTC or unspecified), so Load gets the same
        ' value back.
        xWriter.WriteElementString(XMLTags.kDateCreated, XmlConvert.ToString(_dateCreated, XmlDateTimeSerializationMode.RoundtripKind))
        xWriter.WriteElementString(XMLTags.kSessionType, _sessionType.ToString())
        xWriter.WriteElementString(XMLTags.kIsManual, XmlConvert.ToString(_isManual))
        xWriter.WriteElementString(XMLTags.kExcluded, XmlConvert.ToString(_isExcluded))
        xWriter.WriteElementString(XMLTags.kReadOnly, XmlConvert.ToString(_isReadOnly))
        xWriter.WriteElementString(XMLTags.kQuestionCount, XmlConvert.ToString(_questionCount))
        xWriter.WriteElementString(XMLTags.kCalculatedMaxPoints, XmlConvert.ToString(_performancePoints))
        ' The overridden element is written only while overridden, because Load treats its
        ' presence as the override flag.
        If _isOverriden Then xWriter.WriteElementString(XMLTags.kOverriddenMaxPoints, XmlConvert.ToString(_overridenPoints))
        xWriter.WriteElementString(XMLTags.kParticipationPoints, XmlConvert.ToString(_participationPoints))
        xWriter.WriteElementString(XMLTags.kParticipationThreshold, XmlConvert.ToString(_participationThreshold))
        xWriter.WriteElementString(XMLTags.kUpdatableScores, XmlConvert.ToString(_updatableScores))
        If _lastUploadTime.HasValue Then xWriter.WriteElementString(XMLTags.kLastUploadTime, XmlConvert.ToString(_lastUploadTime.Value, XmlDateTimeSerializationMode.RoundtripKind))
        xWriter.WriteStartElement(XMLTags.kTags)
        For Each t As String In _tags
            xWriter.WriteElementString(XMLTags.kTag, t)
        Next
        xWriter.WriteEndElement()
        WritePairs(xWriter, XMLTags.kProperties, _lmsProperties)
        WritePairs(xWriter, XMLTags.kQuestionListSource, _questionListSource)
        xWriter.WriteStartElement(XMLTags.kGradeEntries)
        ' Each entry writes its own element inside GradeEntries, and Load reads them back in the
        ' same order.
        For Each g As TTGradeEntry In _gradeEntries
            g.Save(xWriter)
        Next
        xWriter.WriteEndElement()
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Gives the entry's seat back (the seat is marked Removed and can be handed out again).</summary>
    Public Sub UnallocateSeat(ByVal entry As TTGradeEntry)
        If entry Is Nothing Then Return
        ' The seat is freed first; the entry's flag is cleared and a change raised only when it
        ' was actually using the instructor licence.
        Dim seat As LicenseSeat = SeatOf(entry)
        If seat IsNot Nothing Then
            seat.SeatType = LicenseSeat.LicenseSeatType.Removed
            seat.GradeEntry = Nothing
        End If
        If entry.UseInstructorLicense Then
            entry.SetInstructorLicensed(False)
            entry.RaiseGradeChangedEvent()
        End If
    End Sub

    ''' <summary>
    ''' Takes the device (with its responses and score) off a participant's entry into a new
    ''' unassigned entry, which is returned; Nothing when the entry has no device.
    ''' </summary>
    Public Function UnassignDevice(ByVal entry As TTGradeEntry) As TTGradeEntry
        ' Entries without a device are left untouched.
        If String.IsNullOrEmpty(entry.AssignedDevice) Then Return Nothing
        Dim device As New TTGradeEntry()
        device.SetCalculated(entry.CalculatedScore, entry.ResponseCount)
        Dim deviceID As String = entry.AssignedDevice
        entry.AssignedDevice = ""
        ' The participant keeps its entry and its seat but loses the device's score and response
        ' count.
        entry.SetCalculated(0, 0)
        device.AssignedDevice = deviceID
        ' The new entry has no participant ID, so AddGradeEntry always adds it, and the reindex
        ' there moves the device lookup onto it.
        Return AddGradeEntry(device)
    End Function

    Public Sub UnsetMaxPoints()
        _isOverriden = False
        _overridenPoints = 0
        MakeDirty()
    End Sub

    ''' <summary>
    ''' Takes the session's figures (name, question count, points) and each responder's points and
    ''' response count into the entry of its device (a new unassigned entry for a new device).
    ''' </summary>
    Public Sub Update(ByVal session As TTSession)
        RaiseMassChangeStart()
        ' Fields are set directly rather than through the setters, and a single MakeDirty after
        ' the loop marks the whole change.
        _name = session.Name
        _questionCount = session.QuestionCount
        _performancePoints = session.PerformancePoints
        _repositoryGUID = session.RepositoryID
        _questionListSource = session.CopyQuestionListSource()
        For Each r As TTResponder In session.Responders
            ' Responders are matched to entries by device, so an assigned device updates its
            ' participant's entry.
            Dim g As TTGradeEntry = FindGradeEntryByDeviceID(r.DeviceID)
            ' An unknown device gets a new unassigned entry carrying the responder's name, user ID
            ' and email.
            If g Is Nothing Then
                g = New TTGradeEntry()
                g.AssignedDevice = r.DeviceID
                g.DeviceFirstName = r.FirstName
                g.DeviceLastName = r.LastName
                g.DeviceUserId = r.UserID
                g.DeviceEmail = r.Email
                AddGradeEntry(g)
            End If
            ' For example, responses worth 1, 0.5 and 1 give a calculated score of 2.5. Entries
            ' whose device did not respond keep their previous score.
            g.SetCalculated(r.Responses.Sum(Function(x) x.Points), r.ResponseCount)
        Next
        _updatableScores = _gradeEntries.Where(Function(g) g.NeedsUploaded).Count()
        MakeDirty()
        RaiseMassChangeEnd()
    End Sub

    Public Event UploadStatusChanged(ByVal metaData As TTSessionMetaData)

    ''' <summary>Gives the entry a free instructor seat while fewer than the seat count are in use.</summary>
    Friend Function AllocateSeat(ByVal entry As TTGradeEntry) As Boolean
        ' An entry that already holds a seat keeps it and never gets a second one.
        If SeatOf(entry) IsNot Nothing Then Return True
        Dim inUse As Integer = instructorSeatList.Where(Function(s) s.SeatType <> LicenseSeat.LicenseSeatType.Removed).Count()
        ' For example, with a seat count of 2 and seats typed Participant, Removed and Unassigned,
        ' two are in use, so no seat is given.
        If inUse >= _instructorSeatCount Then Return False
        ' The first Removed seat is reused, so the list only grows when no freed seat exists.
        Dim seat As LicenseSeat = instructorSeatList.FirstOrDefault(Function(s) s.SeatType = LicenseSeat.LicenseSeatType.Removed)
        If seat Is Nothing Then
            seat = New LicenseSeat()
            instructorSeatList.Add(seat)
        End If
        seat.GradeEntry = entry
        ' A device entry's seat is named by its device ID; a participant's seat is named by its
        ' participant ID.
        If String.IsNullOrEmpty(entry.ParticipantID) Then
            seat.Name = entry.AssignedDevice
            seat.SeatType = LicenseSeat.LicenseSeatType.Unassigned
        Else
            seat.Name = entry.ParticipantID
            seat.SeatType = LicenseSeat.LicenseSeatType.Participant
        End If
        entry.SetInstructorLicensed(True)
        Return True
    End Function

    ''' <summary>Rebuilds the participant ID and device lookups from the entries.</summary>
    Friend Sub Reindex()
        ' Both lookups are rebuilt in list order, and the first entry wins when two entries share
        ' a key.
        _idLookup.Clear()
        _deviceLookup.Clear()
        For Each g As TTGradeEntry In _gradeEntries
            If Not String.IsNullOrEmpty(g.ParticipantID) AndAlso Not _idLookup.ContainsKey(g.ParticipantID) Then _idLookup.Add(g.ParticipantID, g)
            If Not String.IsNullOrEmpty(g.AssignedDevice) AndAlso Not _deviceLookup.ContainsKey(g.AssignedDevice) Then _deviceLookup.Add(g.AssignedDevice, g)
        Next
    End Sub

    Private Function SeatOf(ByVal entry As TTGradeEntry) As LicenseSeat
        ' Removed seats are skipped, so an entry counts as seated only while its seat is in use.
        Return instructorSeatList.FirstOrDefault(Function(s) s.GradeEntry Is entry AndAlso s.SeatType <> LicenseSeat.LicenseSeatType.Removed)
    End Function

    Private Sub RemoveEntry(ByVal entry As TTGradeEntry)
        ' Removing an entry does not touch seats or lookups; callers free the seat and reindex as
        ' they need to.
        _gradeEntries.Remove(entry)
        entry.SetParent(Nothing)
    End Sub

    Private Shared Function Text(ByVal x As XElement, ByVal tag As String) As String
        Dim e As XElement = x.Element(tag)
        Return If(e Is Nothing, "", e.Value)
    End Function

    Private Shared Function Number(ByVal x As XElement, ByVal tag As String) As Double
        Dim e As XElement = x.Element(tag)
        ' A missing element reads as 0, while text that is not an XML number throws a
        ' FormatException.
        Return If(e Is Nothing, 0, XmlConvert.ToDouble(e.Value))
    End Function

    Private Shared Function ReadGuid(ByVal x As XElement, ByVal tag As String) As Guid
        Dim e As XElement = x.Element(tag)
        ' A missing element gives Guid.Empty, while malformed text throws a FormatException from
        ' the Guid constructor.
        Return If(e Is Nothing, Guid.Empty, New Guid(e.Value))
    End Function

    Private Shared Function ReadPairs(ByVal x As XElement) As SortedList(Of String, String)
        Dim list As New SortedList(Of String, String)
        If x Is Nothing Then Return list
        For Each p As XElement In x.Elements(XMLTags.kMetadata)
            ' When keys repeat, the later value wins; a missing value attribute stores Nothing,
            ' which WritePairs writes back as "".
            list(CStr(p.Attribute(XMLTags.kKey))) = CStr(p.Attribute(XMLTags.kValue))
        Next
        Return list
    End Function

    Private Shared Sub WritePairs(ByVal w As XmlWriter, ByVal tag As String, ByVal pairs As SortedList(Of String, String))
        w.WriteStartElement(tag)
        ' The pairs are written in the SortedList's key order, as Metadata elements with key and
        ' value attributes that ReadPairs reads.
        For Each kv As KeyValuePair(Of String, String) In pairs
            w.WriteStartElement(XMLTags.kMetadata)
            w.WriteAttributeString(XMLTags.kKey, kv.Key)
            w.WriteAttributeString(XMLTags.kValue, If(kv.Value, ""))
            w.WriteEndElement()
        Next
        w.WriteEndElement()
    End Sub

    ''' <summary>One seat of the instructor's licence and the entry that holds it.</summary>
    Public Class LicenseSeat
        Implements IComparable(Of TTSessionMetaData.LicenseSeat)
        Private _gradeEntry As TTGradeEntry
        Public Property GradeEntry() As TTGradeEntry
            Get
                Return _gradeEntry
            End Get
            Set(ByVal value As TTGradeEntry)
                ' AllocateSeat, AssignDeviceToParticipant and UnallocateSeat keep this Nothing for
                ' Removed seats.
                _gradeEntry = value
            End Set
        End Property
        ''' <summary>Seats in use first (participants, then unassigned devices), removed ones last; then by name.</summary>
        Public Function CompareTo(ByVal other As TTSessionMetaData.LicenseSeat) As Integer Implements IComparable(Of TTSessionMetaData.LicenseSeat).CompareTo
            ' Nothing sorts before any seat. Otherwise seat types compare by their enum values
            ' Participant 0, Unassigned 1 and Removed 2, and two Participant seats named "A12" and
            ' "B3" then order by an ordinal name comparison.
            If other Is Nothing Then Return 1
            Dim c As Integer = SeatType.CompareTo(other.SeatType)
            If c <> 0 Then Return c
            Return String.CompareOrdinal(Name, other.Name)
        End Function
        Public Name As String = ""
        ''' <summary>
        ''' A new seat starts as Unassigned with an empty name until AllocateSeat sets both.
        ''' </summary>
        Public SeatType As LicenseSeatType = LicenseSeatType.Unassigned
        Public Enum LicenseSeatType
            Participant
            Unassigned
            Removed
        End Enum
    End Class
End Class
