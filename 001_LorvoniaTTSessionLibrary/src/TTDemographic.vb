Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTDemographic
    Public ReadOnly Property DemographicGroupOptions() As System.Collections.Generic.List(Of TTDemographicGroupOption)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property DemographicGroupOptions(ByVal p0 As Integer) As TTDemographicGroupOption
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property DemographicGroupOptions(ByVal p0 As String) As TTDemographicGroupOption
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property DemographicType() As TTDemographic.TTDemographicType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property DisplayName() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property GroupCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property GroupList(ByVal p0 As Integer) As System.Collections.Generic.List(Of TTParticipant)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property GroupList(ByVal p0 As String) As System.Collections.Generic.List(Of TTParticipant)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property GroupName(ByVal p0 As Integer) As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Name() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _DemographicType As TTDemographic.TTDemographicType
    Private _displayName As String
    Private _groupOptions As System.Collections.Generic.List(Of TTDemographicGroupOption)
    Private _Header As TTParticipantHeader
    Private _names As System.Collections.Generic.List(Of String)
    Private _ParentList As System.Collections.Generic.List(Of TTParticipant)
    Private _participantList As System.Collections.Generic.List(Of System.Collections.Generic.List(Of TTParticipant))
    Private _Question As TTQuestion
    Public Function GetGroup(ByVal p0 As String) As System.Collections.Generic.List(Of TTParticipant)
        Throw New NotImplementedException()
    End Function
    Public Function GetGroupResults(ByVal p0 As Integer, ByVal p1 As ITTQuestion) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function GetGroupResults(ByVal p0 As String, ByVal p1 As ITTQuestion) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function HasSameOrigin(ByVal p0 As TTDemographic) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Shared Function MakeDemographic(ByVal p0 As System.Collections.Generic.List(Of TTParticipant), ByVal p1 As TTParticipantHeader) As TTDemographic
        Throw New NotImplementedException()
    End Function
    Public Shared Function MakeDemographic(ByVal p0 As System.Collections.Generic.List(Of TTParticipant), ByVal p1 As TTQuestion, ByVal p2 As Boolean) As TTDemographic
        Throw New NotImplementedException()
    End Function
    Public Shared Function MergeExclusive(ByVal p0 As System.Collections.Generic.List(Of TTParticipant), ByVal p1 As System.Collections.Generic.List(Of TTParticipant)) As System.Collections.Generic.List(Of TTParticipant)
        Throw New NotImplementedException()
    End Function
    Public Shared Function MergeInclusive(ByVal p0 As System.Collections.Generic.List(Of TTParticipant), ByVal p1 As System.Collections.Generic.List(Of TTParticipant)) As System.Collections.Generic.List(Of TTParticipant)
        Throw New NotImplementedException()
    End Function
    Public Sub RefreshData(ByVal p0 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Enum TTDemographicType
        ParticipantListHeader
        Question
    End Enum
End Class
