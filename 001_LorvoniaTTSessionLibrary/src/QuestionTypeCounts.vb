''' <summary>
''' Counts the questions of a load by type: the ones taken in and the ones skipped, with the
''' numbers (1-based, in load order) of the skipped ones.
''' </summary>
Public Class QuestionTypeCounts
    Public ReadOnly Property Accepted() As System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
        Get
            Return _accepted
        End Get
    End Property
    ''' <summary>
    ''' This is the total over all types, and it is zero before anything is added.
    ''' </summary>
    Public ReadOnly Property AllAccepted() As Integer
        Get
            Return _accepted.Values.Sum()
        End Get
    End Property
    Public ReadOnly Property AllSkipped() As Integer
        Get
            Return _skipped.Values.Sum()
        End Get
    End Property
    Public ReadOnly Property Skipped() As System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
        Get
            Return _skipped
        End Get
    End Property
    ''' <summary>
    ''' Gives the question numbers joined by ", ", so skipping the 2nd and 5th question of a type
    ''' gives "2, 5"; a type never skipped gives an empty string.
    ''' </summary>
    Public ReadOnly Property SkippedNumbers(ByVal questionType As TTQuestionType) As String
        Get
            Dim numbers As String = Nothing
            If _skippedNumbers.TryGetValue(questionType, numbers) Then Return numbers
            Return String.Empty
        End Get
    End Property
    Private _accepted As New System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
    ''' <summary>
    ''' One running position is shared by accepted and skipped calls, so each question is numbered
    ''' one past the previous call of either kind.
    ''' </summary>
    Private _questionCount As Integer
    Private _skipped As New System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
    Private _skippedNumbers As New System.Collections.Generic.SortedList(Of TTQuestionType, String)
    ''' <summary>
    ''' Each call counts one question, so calls must come in load order for the skipped numbers to
    ''' match positions.
    ''' </summary>
    Public Sub AddAccepted(ByVal questionType As TTQuestionType)
        _questionCount += 1
        Increment(_accepted, questionType)
    End Sub
    Public Sub AddSkipped(ByVal questionType As TTQuestionType)
        _questionCount += 1
        Increment(_skipped, questionType)
        If _skippedNumbers.ContainsKey(questionType) Then
            ' For example, AddAccepted then AddSkipped twice with the same type stores "2" and
            ' then "2, 3".
            _skippedNumbers(questionType) &= ", " & _questionCount.ToString()
        Else
            _skippedNumbers(questionType) = _questionCount.ToString()
        End If
    End Sub
    ''' <summary>
    ''' The first occurrence of a type is stored as 1, because reading an absent key through the
    ''' SortedList indexer would throw.
    ''' </summary>
    Private Shared Sub Increment(ByVal counts As System.Collections.Generic.SortedList(Of TTQuestionType, Integer), ByVal questionType As TTQuestionType)
        If counts.ContainsKey(questionType) Then counts(questionType) += 1 Else counts(questionType) = 1
    End Sub
End Class
