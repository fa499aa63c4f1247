''' <summary>
''' One participant's response to a question. The question creates it (GetNewResponseObject), sets
''' Question, Responder, Time and Response, and scores it; subclasses parse their own response forms.
''' </summary>
Public Class TTResponse
    Implements IComparable(Of TTResponse)

    Private _invalid As Boolean

    ''' <summary>
    ''' The chosen answers of a multi-choice response: their bullets, texts (or HTML), or both.
    ''' </summary>
    Public ReadOnly Property Answers(ByVal adjustBulletsForVersion As Boolean, Optional ByVal htmlFormatted As Boolean = False, Optional ByVal bulletsOnly As Boolean = False, Optional ByVal includeBullets As Boolean = False) As String()
        Get
            Dim mq As MultiChoiceQuestion = TryCast(Question, MultiChoiceQuestion)
            ' With versions, the bullets are those of the responder's version of the question.
            Dim vq As TTVersionedMultiChoiceQuestion = Nothing
            If adjustBulletsForVersion AndAlso mq IsNot Nothing AndAlso Responder IsNot Nothing AndAlso Responder.Version IsNot Nothing Then
                vq = Responder.Version.Questions.OfType(Of TTVersionedMultiChoiceQuestion)().FirstOrDefault(Function(v) v.MCBase Is mq)
            End If
            Dim result As New List(Of String)
            For Each a As TTAnswer In MultiChoiceAnswers
                Dim bullet As String = If(vq IsNot Nothing, vq.GetBullet(a), If(mq Is Nothing, "", mq.GetBullet(a)))
                Dim text As String = If(htmlFormatted, a.HTML, a.Text)
                If bulletsOnly Then
                    result.Add(bullet)
                ElseIf includeBullets Then
                    result.Add(bullet & " " & text)
                Else
                    result.Add(text)
                End If
            Next
            Return result.ToArray()
        End Get
    End Property
    Public Property Invalid() As Boolean
        Get
            Return _invalid
        End Get
        Set(ByVal value As Boolean)
            _invalid = value
        End Set
    End Property
    ''' <summary>
    ''' The answers of a multi-choice question that this response picks: each character of the
    ''' response is one key (1..9, 0 for 10, A..J for 1..10).
    ''' </summary>
    Public ReadOnly Property MultiChoiceAnswers() As System.Collections.Generic.List(Of TTAnswer)
        Get
            Dim list As New List(Of TTAnswer)
            Dim mq As MultiChoiceQuestion = TryCast(Question, MultiChoiceQuestion)
            If mq Is Nothing OrElse String.IsNullOrEmpty(Response) Then Return list
            For Each c As Char In Response
                Dim key As Integer = MultiChoiceQuestion.KeyNumber(c)
                If key <= 0 Then Continue For
                Dim a As TTAnswer = mq.AnswerLookup(key)
                If a IsNot Nothing AndAlso Not list.Contains(a) Then list.Add(a)
            Next
            Return list
        End Get
    End Property
    Public ReadOnly Property Points() As Double
        Get
            Return _points
        End Get
    End Property
    ''' <summary>The response exactly as it came in.</summary>
    Public ReadOnly Property RawResponse() As String
        Get
            Return If(_rawResponse, myResponse)
        End Get
    End Property
    ''' <summary>The response as reports show it.</summary>
    Public Overridable ReadOnly Property ReportResponse() As String
        Get
            Return Response
        End Get
    End Property
    Public Overridable Property Response() As String
        Get
            Return myResponse
        End Get
        Set(ByVal value As String)
            _rawResponse = value
            myResponse = If(value Is Nothing, Nothing, value.Trim())
        End Set
    End Property
    ''' <summary>The response as the session file stores it.</summary>
    Public Overridable ReadOnly Property StoredResponse() As String
        Get
            Return Response
        End Get
    End Property
    ''' <summary>
    ''' The weight of this vote: the participant's voting weight where the participant has one, else 1.
    ''' </summary>
    Public ReadOnly Property VotingWeight() As Double
        Get
            Dim participant As TTParticipant = If(Responder Is Nothing, Nothing, Responder.Participant)
            Return If(participant Is Nothing, 1.0, participant.VotingWeight)
        End Get
    End Property
    ''' <summary>True when the points were set by hand (SetPoints) rather than by scoring.</summary>
    Friend ReadOnly Property ManualPoints() As Boolean
        Get
            Return _manualPoints
        End Get
    End Property
    Private _manualPoints As Boolean
    Private _points As Double
    Private _rawResponse As String
    Public AlreadyScored As Boolean
    ''' <summary>Responses order by the time they came in.</summary>
    Public Function CompareTo(ByVal other As TTResponse) As Integer Implements IComparable(Of TTResponse).CompareTo
        If other Is Nothing Then Return 1
        Return Time.CompareTo(other.Time)
    End Function
    Public GoodMatches As Integer
    Public myResponse As String
    Public Question As TTQuestion
    ''' <summary>The device that sent this response ("" when it has no responder).</summary>
    Friend ReadOnly Property DeviceID() As String
        Get
            Return If(Responder Is Nothing, "", Responder.DeviceID)
        End Get
    End Property
    ''' <summary>Takes this response off its question.</summary>
    Public Sub Remove()
        If Question IsNot Nothing Then Question.RemoveResponse(DeviceID)
    End Sub
    ''' <summary>Takes this response off its question and forgets the device's earlier responses.</summary>
    Public Sub RemoveWithHistory()
        If Question IsNot Nothing Then
            Dim history As ResponseHistory = Question.ResponseHistory(DeviceID)
            If history IsNot Nothing Then history.Clear()
        End If
        Remove()
    End Sub
    Public Responder As TTResponder
    ''' <summary>Gives the response points by hand; scoring leaves them until UnsetPoints.</summary>
    Public Sub SetPoints(ByVal dPts As Double)
        _points = dPts
        _manualPoints = True
        AlreadyScored = True
    End Sub
    ''' <summary>Drops the hand-set points and goes back to the scored points dPts.</summary>
    Public Sub UnsetPoints(ByVal dPts As Double)
        _manualPoints = False
        _points = dPts
    End Sub
    ''' <summary>Scoring's way to set the points: hand-set points stay.</summary>
    Friend Sub SetScore(ByVal dPts As Double)
        If Not _manualPoints Then _points = dPts
        AlreadyScored = True
    End Sub
    Public State As TTValueType
    Public Time As Date
End Class
