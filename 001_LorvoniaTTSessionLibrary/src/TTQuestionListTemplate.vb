''' <summary>
''' The defaults for questions added from a template (TTSession.AddQuestionFromTemplate): the
''' question type as outside tools name it, the number of choices and the countdown.
''' </summary>
Public Class TTQuestionListTemplate
    Public Enum TTExternalQuestionType
        Unknown
        MultipleChoice
        MultipleResponse
        TrueFalse
        ShortAnswer
        Essay
        Matching
        NumericResponse
    End Enum

    Private _questionType As TTExternalQuestionType = TTExternalQuestionType.MultipleChoice
    Private _numberOfChoices As Integer = 4
    Private _countdownTimer As Integer

    Public Property QuestionType() As TTExternalQuestionType
        Get
            Return _questionType
        End Get
        Set(ByVal value As TTExternalQuestionType)
            _questionType = value
        End Set
    End Property
    ''' <summary>Answers a multiple-choice/-response question gets (a true/false question has two).</summary>
    Public Property NumberOfChoices() As Integer
        Get
            Return If(_questionType = TTExternalQuestionType.TrueFalse, 2, _numberOfChoices)
        End Get
        Set(ByVal value As Integer)
            _numberOfChoices = value
        End Set
    End Property
    ''' <summary>Countdown of a new question in seconds (0: none).</summary>
    Public Property CountdownTimer() As Integer
        Get
            Return _countdownTimer
        End Get
        Set(ByVal value As Integer)
            _countdownTimer = value
        End Set
    End Property
End Class
