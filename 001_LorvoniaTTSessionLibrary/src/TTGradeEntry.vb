Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTGradeEntry
    Public Property AssignedDevice() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property CalculatedParticipationPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property CalculatedScore() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property DeviceEmail() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property DeviceFirstName() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property DeviceLastName() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property DeviceUserId() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property DoShowGrade() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HasScore() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsLicensedInSession() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsOverriden() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsParticipationOverriden() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property NeedsUploaded() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Parent() As TTSessionMetaData
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property ParticipantID() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property ParticipationPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ResponseCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Score() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Total() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property UploadedScore() As System.Nullable(Of Double)
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Nullable(Of Double))
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property UseInstructorLicense() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Private _assignedDevice As String
    Private _calculatedScore As Double
    Private _isInstructorLicensed As Boolean
    Private _isParticipantLicensed As Boolean
    Private _overriden As Boolean
    Private _overridenScore As Double
    Private _parent As TTSessionMetaData
    Private _participantID As String
    Private _participation As Double
    Private _participationOverriden As Boolean
    Private _responseCount As Double
    Private _uploadedScore As System.Nullable(Of Double)
    Public Event GradeChanged(ByVal p0 As System.Guid, ByVal p1 As TTGradeEntry)
    Public Sub Load(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub Load(ByVal p0 As TTParticipant)
        Throw New NotImplementedException()
    End Sub
    Public Sub OverrideParticipationPoints(ByVal p0 As Double)
        Throw New NotImplementedException()
    End Sub
    Public Sub RaiseGradeChangedEvent()
        Throw New NotImplementedException()
    End Sub
    Public Sub Save(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SetParticipantLicense(ByVal p0 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SetPointOverride(ByVal p0 As Double)
        Throw New NotImplementedException()
    End Sub
    Public Sub UnsetOverrideParticipationPoints()
        Throw New NotImplementedException()
    End Sub
    Public Sub UnsetPointOverride()
        Throw New NotImplementedException()
    End Sub
End Class
