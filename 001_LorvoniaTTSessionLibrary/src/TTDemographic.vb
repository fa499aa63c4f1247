' Splits a participant list into named groups, either by the values of one participant-list column
' or by the responses to one question. Each MakeDemographic sets the type, the source and the
' list, then calls RefreshData. RefreshData fills two parallel lists: a group's name and its
' participants share an index. It then wraps each pair in a TTDemographicGroupOption that holds
' the same list object. Group names are looked up ignoring case. GetGroupResults hands one group's
' list to a question to get results restricted to those participants.
Imports System.Linq

''' <summary>
''' A way to split participants into groups: by a group column of the participant list (one group
''' a value of that column, the column's choices first), or by a question (one group a response
''' given as reports show it, plus Correct and Incorrect groups unless suppressed). Results can then be read per group.
''' </summary>
Public Class TTDemographic
    ''' <summary>
    ''' Names of the grade groups. Because group lookup ignores case, a response whose report text
    ''' is "correct" lands in this same group.
    ''' </summary>
    Public Const CorrectGroup As String = "Correct"
    Public Const IncorrectGroup As String = "Incorrect"

    ''' <summary>
    ''' Instances come only from MakeDemographic, which sets the fields RefreshData needs before
    ''' calling it.
    ''' </summary>
    Private Sub New()
    End Sub

    Public ReadOnly Property DemographicGroupOptions() As System.Collections.Generic.List(Of TTDemographicGroupOption)
        Get
            ' RefreshData replaces this list, so a reference held from before a refresh no longer
            ' reflects the groups.
            Return _groupOptions
        End Get
    End Property
    Public ReadOnly Property DemographicGroupOptions(ByVal index As Integer) As TTDemographicGroupOption
        Get
            Return _groupOptions(index)
        End Get
    End Property
    Public ReadOnly Property DemographicGroupOptions(ByVal specificGroup As String) As TTDemographicGroupOption
        Get
            ' The name is matched ignoring case. Returns Nothing when there is no such group.
            Dim i As Integer = IndexOf(specificGroup)
            Return If(i < 0, Nothing, _groupOptions(i))
        End Get
    End Property
    Public ReadOnly Property DemographicType() As TTDemographic.TTDemographicType
        Get
            Return _DemographicType
        End Get
    End Property
    ''' <summary>The name shown: as set, else the header's display name or the question's text.</summary>
    Public Property DisplayName() As String
        Get
            If Not String.IsNullOrEmpty(_displayName) Then Return _displayName
            ' Falls back to the header's display name for column splits and to the question's text
            ' for question splits. Either gives "" when its source is Nothing.
            If _DemographicType = TTDemographicType.ParticipantListHeader Then Return If(_Header Is Nothing, "", _Header.DisplayName)
            Return If(_Question Is Nothing, "", _Question.Text)
        End Get
        Set(ByVal value As String)
            _displayName = value
        End Set
    End Property
    Public ReadOnly Property GroupCount() As Integer
        Get
            Return _names.Count
        End Get
    End Property
    Public ReadOnly Property GroupList(ByVal index As Integer) As System.Collections.Generic.List(Of TTParticipant)
        Get
            Return _participantList(index)
        End Get
    End Property
    Public ReadOnly Property GroupList(ByVal sName As String) As System.Collections.Generic.List(Of TTParticipant)
        Get
            Return GetGroup(sName)
        End Get
    End Property
    Public Property GroupName(ByVal index As Integer) As String
        Get
            Return _names(index)
        End Get
        Set(ByVal value As String)
            _names(index) = value
            ' Keeps the name list and the option in step. A later RefreshData rebuilds the names
            ' from the data, so the rename does not survive it.
            _groupOptions(index).Name = value
        End Set
    End Property
    ''' <summary>The header's name, or the question's GUID.</summary>
    Public ReadOnly Property Name() As String
        Get
            ' HasSameOrigin compares this value for column splits.
            If _DemographicType = TTDemographicType.ParticipantListHeader Then Return If(_Header Is Nothing, "", _Header.Name)
            Return If(_Question Is Nothing, "", _Question.GUID.ToString())
        End Get
    End Property
    Private _DemographicType As TTDemographic.TTDemographicType
    Private _displayName As String
    Private _groupOptions As New System.Collections.Generic.List(Of TTDemographicGroupOption)
    Private _Header As TTParticipantHeader
    Private _names As New System.Collections.Generic.List(Of String)
    Private _ParentList As System.Collections.Generic.List(Of TTParticipant)
    ''' <summary>
    ''' Parallel to _names: entry i holds the participants of group _names(i).
    ''' </summary>
    Private _participantList As New System.Collections.Generic.List(Of System.Collections.Generic.List(Of TTParticipant))
    Private _Question As TTQuestion

    Private Function IndexOf(ByVal groupName As String) As Integer
        ' OrdinalIgnoreCase, so "North" and "north" are one group. Returns -1 when the name is
        ' absent.
        Return _names.FindIndex(Function(n) String.Equals(n, groupName, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>The participants of the named group (any case); Nothing when there is no such group.</summary>
    Public Function GetGroup(ByVal lookupName As String) As System.Collections.Generic.List(Of TTParticipant)
        Dim i As Integer = IndexOf(lookupName)
        Return If(i < 0, Nothing, _participantList(i))
    End Function

    ''' <summary>The question's results counting only the group's participants.</summary>
    Public Function GetGroupResults(ByVal specificGroupIndex As Integer, ByVal oQuestion As ITTQuestion) As TTResults
        ' Passes the group's own list, not a copy, as the participant filter.
        Return oQuestion.GetResults(_participantList(specificGroupIndex))
    End Function

    Public Function GetGroupResults(ByVal specificGroupName As String, ByVal oQuestion As ITTQuestion) As TTResults
        ' The name must exist. Otherwise the index is -1 and the list indexer throws
        ' ArgumentOutOfRangeException.
        Dim i As Integer = IndexOf(specificGroupName)
        Return GetGroupResults(i, oQuestion)
    End Function

    ''' <summary>True when both split by the same header (by name) or the same question.</summary>
    Public Function HasSameOrigin(ByVal demographic As TTDemographic) As Boolean
        ' Demographics of different types are never the same origin.
        If demographic Is Nothing OrElse demographic._DemographicType <> _DemographicType Then Return False
        If _DemographicType = TTDemographicType.Question Then
            ' The same question instance, or two questions with equal GUIDs.
            Return demographic._Question Is _Question OrElse (_Question IsNot Nothing AndAlso demographic._Question IsNot Nothing AndAlso demographic._Question.GUID = _Question.GUID)
        End If
        Return String.Equals(Name, demographic.Name, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Shared Function MakeDemographic(ByVal oList As System.Collections.Generic.List(Of TTParticipant), ByVal oHeader As TTParticipantHeader) As TTDemographic
        ' A Nothing list becomes empty. Column splits never suppress the grade groups.
        Dim d As New TTDemographic() With {._DemographicType = TTDemographicType.ParticipantListHeader, ._Header = oHeader, ._ParentList = If(oList, New List(Of TTParticipant))}
        d.RefreshData(False)
        Return d
    End Function

    Public Shared Function MakeDemographic(ByVal participants As System.Collections.Generic.List(Of TTParticipant), ByVal question As TTQuestion, Optional ByVal suppressGradeGroups As Boolean = False) As TTDemographic
        ' A Nothing participant list becomes empty, giving no groups beyond those the data
        ' creates.
        Dim d As New TTDemographic() With {._DemographicType = TTDemographicType.Question, ._Question = question, ._ParentList = If(participants, New List(Of TTParticipant))}
        d.RefreshData(suppressGradeGroups)
        Return d
    End Function

    ''' <summary>The participants in both lists (a Nothing list does not filter).</summary>
    Public Shared Function MergeExclusive(ByVal oList1 As System.Collections.Generic.List(Of TTParticipant), ByVal oList2 As System.Collections.Generic.List(Of TTParticipant)) As System.Collections.Generic.List(Of TTParticipant)
        ' One Nothing list returns a copy of the other, and two Nothing lists give an empty list.
        If oList1 Is Nothing Then Return If(oList2 Is Nothing, New List(Of TTParticipant), New List(Of TTParticipant)(oList2))
        If oList2 Is Nothing Then Return New List(Of TTParticipant)(oList1)
        ' Keeps the first list's order. For example, [A, B, C] and [B, C, D] give [B, C].
        Return oList1.Where(Function(p) oList2.Contains(p)).Distinct().ToList()
    End Function

    ''' <summary>The participants in either list, each once, those of the first list first.</summary>
    Public Shared Function MergeInclusive(ByVal oList1 As System.Collections.Generic.List(Of TTParticipant), ByVal oList2 As System.Collections.Generic.List(Of TTParticipant)) As System.Collections.Generic.List(Of TTParticipant)
        Dim all As IEnumerable(Of TTParticipant) = If(oList1, New List(Of TTParticipant))
        ' Distinct keeps each first occurrence. For example, [A, B] and [B, C] give [A, B, C].
        Return all.Concat(If(oList2, New List(Of TTParticipant))).Distinct().ToList()
    End Function

    ''' <summary>Rebuilds the groups from the participants; options keep their selection by name.</summary>
    Public Sub RefreshData(Optional ByVal suppressGradeGroups As Boolean = False)
        ' The selection is captured before clearing because the options are rebuilt at the end.
        Dim selected As List(Of String) = _groupOptions.Where(Function(o) o.IsSelected).Select(Function(o) o.Name).ToList()
        _names.Clear()
        _participantList.Clear()
        If _DemographicType = TTDemographicType.ParticipantListHeader Then
            ' The header's choices become groups first, in choice order, even when empty. Values
            ' outside the choices are added after them in first-seen order.
            For i As Integer = 0 To _Header.ChoiceCount - 1
                Group(_Header.Choice(i))
            Next
            For Each p As TTParticipant In _ParentList
                ' The value is trimmed and a blank value is skipped, so that participant is in no
                ' group.
                Dim v As String = p.Value(_Header.Name).Trim()
                If v <> "" Then Join(Group(v), p)
            Next
        Else
            Dim graded As New List(Of KeyValuePair(Of TTParticipant, TTResponse))
            For Each p As TTParticipant In _ParentList
                For Each r As TTResponse In p.Responses(_Question)
                    ' A participant with several responses can join several groups. Responses with
                    ' an empty ReportResponse form no group.
                    If Not String.IsNullOrEmpty(r.ReportResponse) Then Join(Group(r.ReportResponse), p)
                    ' Graded responses are collected here so that Correct and Incorrect come after
                    ' every response group.
                    If r.State <> TTValueType.NoValue Then graded.Add(New KeyValuePair(Of TTParticipant, TTResponse)(p, r))
                Next
            Next
            ' Both grade groups are created together, even when one stays empty, and only if some
            ' response was graded.
            If Not suppressGradeGroups AndAlso graded.Count > 0 Then
                Dim correct As List(Of TTParticipant) = Group(CorrectGroup)
                Dim incorrect As List(Of TTParticipant) = Group(IncorrectGroup)
                For Each g In graded
                    ' A participant with one correct and one incorrect response joins both groups.
                    Join(If(g.Value.State = TTValueType.Correct, correct, incorrect), g.Key)
                Next
            End If
        End If
        ' Index i pairs each name with its list. The selection is restored by an exact,
        ' case-sensitive name match, because List(Of String).Contains uses default string
        ' equality.
        _groupOptions = _names.Select(Function(n, i) New TTDemographicGroupOption(Me, n, _participantList(i)) With {.IsSelected = selected.Contains(n)}).ToList()
    End Sub

    ''' <summary>The participants of the named group, the group added when new.</summary>
    Private Function Group(ByVal groupName As String) As List(Of TTParticipant)
        Dim i As Integer = IndexOf(groupName)
        ' Returns the existing group or creates one. Creation order fixes each group's index.
        If i >= 0 Then Return _participantList(i)
        _names.Add(groupName)
        _participantList.Add(New List(Of TTParticipant))
        Return _participantList(_participantList.Count - 1)
    End Function

    Private Shared Sub Join(ByVal group As List(Of TTParticipant), ByVal p As TTParticipant)
        ' Keeps a participant at most once per group.
        If Not group.Contains(p) Then group.Add(p)
    End Sub

    Public Enum TTDemographicType
        ParticipantListHeader
        Question
    End Enum
End Class
