Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTResponder
    Public ReadOnly Property AnonymousID() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property AttendanceOffset(ByVal p0 As String) As Long
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Long)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property AttendanceOffset(ByVal p0 As TTAttendance) As Long
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Long)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Attended(ByVal p0 As TTAttendance) As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property CanReceiveMessages() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property CurrentResponse() As TTResponse
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property DeviceID() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property DeviceTestIndex() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Email() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property FirstName() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property LastName() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Participant() As TTParticipant
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ResponseByIndex(ByVal p0 As Integer) As TTResponse
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ResponseCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Responses() As System.Collections.Generic.IEnumerable(Of TTResponse)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Responses(ByVal p0 As Integer) As TTResponse
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property TestState() As TTResponder.TTTestState
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTResponder.TTTestState)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property UserID() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Version() As TTVersion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _anonymousID As String
    Private Shared _anonymousIndex As Integer
    Private _attendance As System.Collections.Generic.SortedList(Of String, Long)
    Private _responses As System.Collections.Generic.SortedList(Of String, TTResponse)
    Private _session As TTSession
    Private _userData As TTResponder.TTUserData
    Private _version As TTVersion
    Public Sub AddUserData(ByVal p0 As String, ByVal p1 As String, ByVal p2 As String, ByVal p3 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearResponses()
        Throw New NotImplementedException()
    End Sub
    Public Function ClearVersion() As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function SetVersion(ByVal p0 As TTVersion) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub UpdateParticipantInfo(ByVal p0 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Enum TTTestState
        Unknown
        LoggedIn
        Provisional
        Finalized
    End Enum
    Public Class TTUserData
        Public Email As String
        Public FirstName As String
        Public LastName As String
        Public UserId As String
    End Class
End Class
