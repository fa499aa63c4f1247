''' <summary>
''' The points of one question: Correct for a correct answer, Incorrect otherwise, whether speed
''' counts, and the value of keywords (short answer) with the kind of value they carry.
''' </summary>
Public Class TTScoringInfo
    Public Sub New(ByVal question As TTQuestion)
        _question = question
    End Sub
    Public Property Correct() As System.Double
        Get
            Return _correct
        End Get
        Set(ByVal value As System.Double)
            _correct = value
        End Set
    End Property
    Public Property Incorrect() As System.Double
        Get
            Return _incorrect
        End Get
        Set(ByVal value As System.Double)
            _incorrect = value
        End Set
    End Property
    Public Property KeywordValue() As System.Double
        Get
            Return _keywordValue
        End Get
        Set(ByVal value As System.Double)
            _keywordValue = value
        End Set
    End Property
    Public Property KeywordValueType() As TTValueType
        Get
            Return _keywordValueType
        End Get
        Set(ByVal value As TTValueType)
            _keywordValueType = value
        End Set
    End Property
    Public Property SpeedScoring() As System.Boolean
        Get
            Return _speedscoring
        End Get
        Set(ByVal value As System.Boolean)
            _speedscoring = value
        End Set
    End Property
    Private _correct As Double = 1
    Private _incorrect As Double
    Private _keywordValue As Double = 1
    Private _keywordValueType As TTValueType = TTValueType.Correct
    Private _question As TTQuestion
    Private _speedscoring As Boolean
End Class
