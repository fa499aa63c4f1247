Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTSessionMetaData
    Public ReadOnly Property ActiveParticipantsCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AveragePoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AverageScore() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property CourseID() As Guid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property DateCreated() As Date
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Date)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Description() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property GradeEntries() As IEnumerable(Of TTGradeEntry)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property GradeEntry(ByVal p0 As Integer) As TTGradeEntry
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property GradeEntry(ByVal p0 As String) As TTGradeEntry
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property GradeEntryCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public WriteOnly Property InstructorSeatCount() As Integer
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property IsDirty() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IsExcluded() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property IsManual() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsOverriden() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property LastUpload() As System.Nullable(Of Date)
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Nullable(Of Date))
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property LMSProperties() As SortedList(Of String, String)
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As SortedList(Of String, String))
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property LMSProperty(ByVal p0 As String) As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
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
    Public Property ParticipationPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property ParticipationThreshold() As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property PerformancePoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Points() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property QuestionCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property QuestionListGUID() As Guid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property QuestionListSource(ByVal p0 As String) As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property RepositoryGUID() As Guid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property ResponderCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property SessionType() As TTSessionType
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTSessionType)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Tags() As List(Of String)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property TotalPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property UpdateableScores() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Private _deviceLookup As SortedList(Of String, TTGradeEntry)
    Private _gradeEntries As List(Of TTGradeEntry)
    Private _idLookup As SortedList(Of String, TTGradeEntry)
    Private _instructorSeatCount As Integer
    Private _isDirty As Boolean
    Private _isExcluded As Boolean
    Private _isManual As Boolean
    Private _isOverriden As Boolean
    Private _lastUploadTime As System.Nullable(Of Date)
    Private _lmsProperties As SortedList(Of String, String)
    Private _overridenPoints As Double
    Private _participationPoints As Double
    Private _participationThreshold As Double
    Private _questionListSource As SortedList(Of String, String)
    Private _tags As List(Of String)
    Private _updatableScores As Integer
    Public Function AddGradeEntry(ByVal p0 As TTGradeEntry) As TTGradeEntry
        Throw New NotImplementedException()
    End Function
    Public Function AddGradeEntry(ByVal p0 As TTParticipant) As TTGradeEntry
        Throw New NotImplementedException()
    End Function
    Public Sub AllocateInstructorSeats(ByVal p0 As TTParticipantList, ByVal p1 As Integer)
        Throw New NotImplementedException()
    End Sub
    Public Function AssignDeviceToParticipant(ByVal p0 As TTGradeEntry, ByVal p1 As TTGradeEntry) As TTGradeEntry
        Throw New NotImplementedException()
    End Function
    Public Function CopyQuestionListSource() As SortedList(Of String, String)
        Throw New NotImplementedException()
    End Function
    Public Function FindGradeEntryByDeviceID(ByVal p0 As String) As TTGradeEntry
        Throw New NotImplementedException()
    End Function
    Public Function FindUnassignedGradeEntry(ByVal p0 As String) As TTGradeEntry
        Throw New NotImplementedException()
    End Function
    Public instructorSeatList As List(Of LicenseSeat)
    Public Sub Load(ByVal p0 As Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Function LoadFile(ByVal p0 As IO.Stream) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub MakeClean()
        Throw New NotImplementedException()
    End Sub
    Public Sub MakeDirty()
        Throw New NotImplementedException()
    End Sub
    Public Event MassChangeEnd(ByVal p0 As Guid)
    Public Event MassChangeStart(ByVal p0 As Guid)
    Public Sub OverrideMaxPoints(ByVal p0 As Double)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseMassChangeEnd()
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseMassChangeStart()
        Throw New NotImplementedException()
    End Sub
    Public Sub RemoveGradeEntry(ByVal p0 As TTGradeEntry)
        Throw New NotImplementedException()
    End Sub
    Public Function Save() As IO.MemoryStream
        Throw New NotImplementedException()
    End Function
    Public Sub Save(ByRef p0 As Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub UnallocateSeat(ByVal p0 As TTGradeEntry)
        Throw New NotImplementedException()
    End Sub
    Public Function UnassignDevice(ByVal p0 As TTGradeEntry) As TTGradeEntry
        Throw New NotImplementedException()
    End Function
    Public Sub UnsetMaxPoints()
        Throw New NotImplementedException()
    End Sub
    Public Sub Update(ByVal p0 As TTSession)
        Throw New NotImplementedException()
    End Sub
    Public Event UploadStatusChanged(ByVal p0 As TTSessionMetaData)
    Public Class LicenseSeat
        Implements IComparable(Of TTSessionMetaData.LicenseSeat)
        Public Property GradeEntry() As TTGradeEntry
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As TTGradeEntry)
                Throw New NotImplementedException()
            End Set
        End Property
        Public Function CompareTo(ByVal p0 As TTSessionMetaData.LicenseSeat) As Integer Implements IComparable(Of TTSessionMetaData.LicenseSeat).CompareTo
            Throw New NotImplementedException()
        End Function
        Public Name As String
        Public SeatType As LicenseSeatType
        Public Enum LicenseSeatType
            Participant
            Unassigned
            Removed
        End Enum
    End Class
End Class
