Imports System.Linq

''' <summary>
''' One column of a participant list: its name, whether it is one of the standard columns (names,
''' IDs, voting weight ...), whether it groups participants (a demographic, maybe a team) and the
''' choices a group column offers.
''' </summary>
Public Class TTParticipantHeader
    Private Shared ReadOnly _displayNames As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {TTParticipantList.DEVICE_ID, "Device ID"}, {TTParticipantList.FIRST_NAME, "First Name"},
        {TTParticipantList.LAST_NAME, "Last Name"}, {TTParticipantList.USER_ID, "User ID"},
        {TTParticipantList.EMAIL_HEADER, "Email"}, {TTParticipantList.LORVONIA_ID, "Lorvonia ID"},
        {TTParticipantList.LMS_ID, "LMS ID"}, {TTParticipantList.LMS_USERNAME, "LMS Username"},
        {TTParticipantList.VOTING_WEIGHT, "Voting Weight"}, {TTParticipantList.INITIAL_POINTS, "Initial Points"},
        {TTParticipantList.ACTIVE_LICENSE, "Active License"}, {TTParticipantList.EXPIRATION, "Expiration"}}

    Public Sub New(ByVal name As String)
        Me.New(name, False, False)
    End Sub

    Public Sub New(ByVal name As String, ByVal group As Boolean, ByVal team As Boolean)
        Me.Name = name
        _group = group OrElse team
        _team = team
        _standard = _displayNames.ContainsKey(name)
    End Sub

    Public ReadOnly Property Choice(ByVal index As Integer) As String
        Get
            Return _choices(index)
        End Get
    End Property
    Public ReadOnly Property ChoiceCount() As Integer
        Get
            Return _choices.Count
        End Get
    End Property
    Public ReadOnly Property DisplayName() As String
        Get
            Return LookupDisplayHeader(Name)
        End Get
    End Property
    ''' <summary>True for a column that groups participants (a demographic).</summary>
    Public ReadOnly Property Group() As Boolean
        Get
            Return _group
        End Get
    End Property
    Public Property IsHidden() As Boolean
    Public Property IsReadOnly() As Boolean
    ''' <summary>True for one of the list's standard columns (see TTParticipantList's header names).</summary>
    Public ReadOnly Property Standard() As Boolean
        Get
            Return _standard
        End Get
    End Property
    ''' <summary>True for a group column whose groups are teams.</summary>
    Public ReadOnly Property Team() As Boolean
        Get
            Return _team
        End Get
    End Property
    Private _choices As New System.Collections.Generic.List(Of String)
    Private _group As Boolean
    Private _standard As Boolean
    Private _team As Boolean

    ''' <summary>Adds a choice the column offers; empty and repeated choices (any case) are skipped.</summary>
    Public Sub AddChoice(ByVal sText As String)
        If String.IsNullOrEmpty(sText) Then Return
        If _choices.Any(Function(c) String.Equals(c, sText, StringComparison.OrdinalIgnoreCase)) Then Return
        _choices.Add(sText)
    End Sub

    ''' <summary>The text shown for a header name: "First Name" for Firstname etc.; other names as they are.</summary>
    Public Shared Function LookupDisplayHeader(ByVal headerName As String) As String
        Dim display As String = Nothing
        If headerName IsNot Nothing AndAlso _displayNames.TryGetValue(headerName, display) Then Return display
        Return headerName
    End Function

    Friend Shared Function IsStandardName(ByVal headerName As String) As Boolean
        Return headerName IsNot Nothing AndAlso _displayNames.ContainsKey(headerName)
    End Function

    Friend Sub Rename(ByVal newName As String)
        Name = newName
        _standard = IsStandardName(newName)
    End Sub

    Public Name As String
End Class
