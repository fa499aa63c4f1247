Imports System.Xml
Imports System.Text

''' <summary>
''' A multiple-choice question as one version shows it: the base question's answers in the
''' version's own order. Responses come in with the version's keys and are stored on the base
''' question with the base's keys; results, bullets and HTML follow the version's order.
''' </summary>
Public Class TTVersionedMultiChoiceQuestion
    Inherits TTVersionedQuestion
    Implements ITTMultiChoiceQuestion

    ''' <summary>A versioned question whose base (multichoiceBase) is set afterwards.</summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>The base question's answers, first in their own order (until MapAnswers or MoveAnswer reorders them).</summary>
    Public Sub New(ByVal oBase As TTQuestion, ByVal oVersion As TTVersion)
        MyBase.New(oBase, oVersion)
    End Sub

    ''' <summary>The base question: multichoiceBase.</summary>
    Public Overrides Property Base() As TTQuestion
        Get
            Return multichoiceBase
        End Get
        Set(ByVal value As TTQuestion)
            multichoiceBase = DirectCast(value, MultiChoiceQuestion)
        End Set
    End Property

    Public ReadOnly Property AnswerCount() As Integer Implements ITTMultiChoiceQuestion.AnswerCount
        Get
            Return Synced().Count
        End Get
    End Property
    ''' <summary>For every version position, the (0-based) position of that answer in the base question.</summary>
    Public ReadOnly Property AnswerMap() As Integer()
        Get
            Synced()
            Return CType(_answerMap.Clone(), Integer())
        End Get
    End Property
    Public ReadOnly Property Answers() As System.Collections.Generic.IEnumerable(Of TTAnswer)
        Get
            Return Synced()
        End Get
    End Property
    ''' <summary>The answer at the (0-based) version position.</summary>
    Public ReadOnly Property Answers(ByVal answerIndex As Integer) As TTAnswer Implements ITTMultiChoiceQuestion.Answers
        Get
            Return Synced()(answerIndex)
        End Get
    End Property
    Public ReadOnly Property HasAdvancedPoints() As Boolean Implements ITTMultiChoiceQuestion.HasAdvancedPoints
        Get
            Return multichoiceBase.HasAdvancedPoints
        End Get
    End Property
    Public Overrides ReadOnly Property IsGraded() As Boolean Implements ITTMultiChoiceQuestion.IsGraded
        Get
            Return multichoiceBase.IsGraded
        End Get
    End Property
    ''' <summary>True when the version shows the answers in another order than the base question.</summary>
    Public ReadOnly Property IsRandomized() As Boolean Implements ITTMultiChoiceQuestion.IsRandomized
        Get
            Synced()
            For i As Integer = 0 To _answerMap.Length - 1
                If _answerMap(i) <> i Then Return True
            Next
            Return False
        End Get
    End Property
    Public ReadOnly Property MCBase() As MultiChoiceQuestion Implements ITTMultiChoiceQuestion.MultichoiceBase
        Get
            Return multichoiceBase
        End Get
    End Property
    ''' <summary>The device's earlier responses, given with the version's keys.</summary>
    Public Overrides ReadOnly Property ResponseHistoryEntries(ByVal sDeviceID As String) As System.Collections.Generic.IEnumerable(Of ResponseEntry)
        Get
            Return MyBase.ResponseHistoryEntries(sDeviceID).Select(Function(e) New ResponseEntry(ConvertResponseForVersion(e.Response), e.Time)).ToList()
        End Get
    End Property
    Private _answerMap As Integer()
    Private _answers As System.Collections.Generic.List(Of TTAnswer)
    Private _reverseAnswerMap As Integer()

    ''' <summary>
    ''' The version's answers: always the base question's answers (ones new there go to the end,
    ''' ones gone there are dropped), in the version's order; the maps are rebuilt with them.
    ''' </summary>
    Private Function Synced() As List(Of TTAnswer)
        If _answers Is Nothing Then _answers = New List(Of TTAnswer)
        Dim baseAnswers As List(Of TTAnswer) = If(multichoiceBase Is Nothing, New List(Of TTAnswer), multichoiceBase.Answers.ToList())
        _answers.RemoveAll(Function(a) Not baseAnswers.Contains(a))
        For Each a As TTAnswer In baseAnswers
            If Not _answers.Contains(a) Then _answers.Add(a)
        Next
        _answerMap = _answers.Select(Function(a) baseAnswers.IndexOf(a)).ToArray()
        _reverseAnswerMap = baseAnswers.Select(Function(a) _answers.IndexOf(a)).ToArray()
        Return _answers
    End Function

    ''' <summary>Adds the answer to the base question; the version shows it last.</summary>
    Public Sub AddAnswer(ByVal oAnswer As TTAnswer)
        If Not multichoiceBase.Answers.Contains(oAnswer) Then multichoiceBase.AddAnswer(oAnswer)
        Synced()
    End Sub

    ''' <summary>A response with the version's keys: stored on the base question with the base's keys.</summary>
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        Return multichoiceBase.AddResponse(deviceID, ConvertAnswer(response, False), timeStamp)
    End Function

    ''' <summary>The answer for a version key number (1..10; 0 stands for 10); Nothing when there is none.</summary>
    Public Function AnswerLookup(ByVal response As Integer) As TTAnswer
        If response = 0 Then response = 10
        If response < 1 OrElse response > Synced().Count Then Return Nothing
        Return _answers(response - 1)
    End Function

    ''' <summary>
    ''' Rewrites every answer key of the response: version keys to base keys, or with bReverse base
    ''' keys to version keys. Characters that are no answer key stay as they are.
    ''' </summary>
    Public Function ConvertAnswer(ByVal sResponse As String, Optional ByVal bReverse As Boolean = False) As String
        If String.IsNullOrEmpty(sResponse) Then Return sResponse
        Synced()
        Dim map As Integer() = If(bReverse, _reverseAnswerMap, _answerMap)
        Dim sb As New StringBuilder()
        For Each c As Char In sResponse
            Dim n As Integer = MultiChoiceQuestion.KeyNumber(c)
            If n >= 1 AndAlso n <= map.Length AndAlso map(n - 1) >= 0 Then
                sb.Append(MultiChoiceQuestion.KeyOf(map(n - 1)))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>A stored (base) response as this version's participants keyed it.</summary>
    Public Function ConvertResponseForVersion(ByVal sResponse As String) As String
        Return ConvertAnswer(sResponse, True)
    End Function

    ''' <summary>The answer's (0-based) position in the base question; -1 when it is not there.</summary>
    Public Function FindBaseAnswerIndex(ByVal oAnswer As TTAnswer) As Integer
        Return multichoiceBase.Answers.ToList().IndexOf(oAnswer)
    End Function

    ''' <summary>The answer's bullet at its version position.</summary>
    Public Function GetBullet(ByVal oAnswer As TTAnswer) As String Implements ITTMultiChoiceQuestion.GetBullet
        Return multichoiceBase.GetBullet(Synced().IndexOf(oAnswer))
    End Function

    Public Overrides Function GetQuestionHTML(ByVal showCorrectAnswer As Boolean) As String
        Return multichoiceBase.GenerateQuestionHTML(showCorrectAnswer, Synced().ToArray())
    End Function
    Public Overrides Function GetResponseWareQuestionHTML(ByVal showCorrectAnswer As Boolean) As String
        Return multichoiceBase.GenerateResponseWareQuestionHTML(Synced().ToArray(), showCorrectAnswer)
    End Function
    ''' <summary>The base question's results, one an answer in the version's order with the version's keys and bullets.</summary>
    Public Overrides Function GetResults(ByVal oList As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Dim results As TTResults = multichoiceBase.GetResults(oList)
        If TypeOf multichoiceBase Is MatchingQuestion Then Return results
        Synced()
        Dim byBase As List(Of TTResult) = results.Results.ToList()
        results.Results.Clear()
        For i As Integer = 0 To _answers.Count - 1
            If _answerMap(i) < 0 OrElse _answerMap(i) >= byBase.Count Then Continue For
            Dim r As TTResult = byBase(_answerMap(i))
            r.Key = MultiChoiceQuestion.KeyOf(i)
            r.Bullet = multichoiceBase.GetBullet(i)
            results.Results.Add(r)
        Next
        results.CorrectValues = String.Join(",", Enumerable.Range(0, _answers.Count).Where(Function(i) _answers(i).IsCorrect).Select(Function(i) MultiChoiceQuestion.KeyOf(i)))
        Return results
    End Function

    ''' <summary>With answerNumber 0: whether any answer is correct; else whether the answer with that version number is.</summary>
    Public Function HasCorrectAnswer(Optional ByVal answerNumber As Integer = 0) As Boolean
        If answerNumber = 0 Then Return multichoiceBase.HasCorrectAnswer(0)
        Dim a As TTAnswer = AnswerLookup(answerNumber)
        Return a IsNot Nothing AndAlso a.IsCorrect
    End Function

    ''' <summary>
    ''' Sets the version's order: oMap(i) is the (0-based) base position of the answer shown at
    ''' position i. The map must name every base answer once.
    ''' </summary>
    Public Sub MapAnswers(ByVal oMap As Integer())
        Dim baseAnswers As List(Of TTAnswer) = multichoiceBase.Answers.ToList()
        _answers = oMap.Select(Function(i) baseAnswers(i)).ToList()
        Synced()
    End Sub

    ''' <summary>Moves the answer at version position oldIndex to newIndex.</summary>
    Public Sub MoveAnswer(ByVal oldIndex As Integer, ByVal newIndex As Integer) Implements ITTMultiChoiceQuestion.MoveAnswer
        Synced()
        If oldIndex < 0 OrElse oldIndex >= _answers.Count Then Throw New ArgumentOutOfRangeException("oldIndex")
        If newIndex < 0 OrElse newIndex >= _answers.Count Then Throw New ArgumentOutOfRangeException("newIndex")
        Dim a As TTAnswer = _answers(oldIndex)
        _answers.RemoveAt(oldIndex)
        _answers.Insert(newIndex, a)
        Synced()
    End Sub

    ''' <summary>The base question this version shows.</summary>
    Public multichoiceBase As MultiChoiceQuestion

    ''' <summary>Takes the answer off the question (the base's, which every version shows).</summary>
    Public Sub RemoveAnswer(ByVal oAnswer As TTAnswer)
        multichoiceBase.RemoveAnswer(oAnswer)
        Synced()
    End Sub

    ''' <summary>&lt;Question ID&gt; holding the &lt;AnswerMap&gt;: the base positions of the version's answers, comma-separated.</summary>
    Public Overrides Sub Save(ByRef xWriter As XmlWriter)
        Synced()
        xWriter.WriteStartElement(XMLTags.kVersionQuestion)
        xWriter.WriteAttributeString(XMLTags.kQuestionID, multichoiceBase.GUID.ToString())
        xWriter.WriteElementString(XMLTags.kAnswerMap, String.Join(",", _answerMap.Select(Function(i) XmlConvert.ToString(i))))
        xWriter.WriteEndElement()
    End Sub
End Class
