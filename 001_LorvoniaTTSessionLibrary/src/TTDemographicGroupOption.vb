''' <summary>One group of a demographic: its name, its participants and whether it is selected (as a filter).</summary>
Public Class TTDemographicGroupOption
    ''' <summary>
    ''' Holds the given list itself, not a copy. In TTDemographic this is the group's own list, so
    ''' changes show on both sides.
    ''' </summary>
    Public Sub New(ByVal demographic As TTDemographic, ByVal name As String, ByVal participants As System.Collections.Generic.List(Of TTParticipant))
        _demographic = demographic
        _name = name
        _participants = participants
    End Sub

    Public ReadOnly Property Demographic() As TTDemographic
        Get
            Return _demographic
        End Get
    End Property
    Public Property IsSelected() As Boolean
        Get
            Return _isSelected
        End Get
        Set(ByVal value As Boolean)
            ' TTDemographic.RefreshData carries this over to the rebuilt option whose name is
            ' equal.
            _isSelected = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' Changes only the option. TTDemographic.GroupName renames both the option and the
            ' demographic's own name list.
            _name = value
        End Set
    End Property
    Public Property Participants() As System.Collections.Generic.List(Of TTParticipant)
        Get
            Return _participants
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of TTParticipant))
            _participants = value
        End Set
    End Property
    Private _demographic As TTDemographic
    Private _isSelected As Boolean
    Private _name As String
    Private _participants As System.Collections.Generic.List(Of TTParticipant)
    ''' <summary>The group's name with its number of participants, e.g. "North (12)".</summary>
    Public Overrides Function ToString() As String
        ' A Nothing list shows as 0, for example "North (0)".
        Return _name & " (" & If(_participants Is Nothing, 0, _participants.Count) & ")"
    End Function
End Class
