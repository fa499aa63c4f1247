' Grades numeric responses against an acceptable value, an inclusive range, both, or nothing, and
' builds result tables with summary statistics. GetKeywordValue turns any response into a number,
' or NaN when it gives none. IsCorrectValue applies the mode held in _numericValueType, and
' InternalScore, GetResults and GetMatchCount all build on these two. The mode and bounds come
' either from SetAnswers, which reads text, or from LoadChild, which reads XML. SaveChildren
' writes them back in the same attribute form that LoadChild reads.
Imports System.Xml

''' <summary>
''' A question answered with a number. NumericValueType says what is correct: the acceptable value
''' (CorrectOnly), any value from MinimumValue to MaximumValue (RangeOnly), either (CorrectAndRange),
''' or nothing (None: not graded).
''' </summary>
Public Class NumericResponseQuestion
    Inherits TTQuestion
    Public Property AcceptableValue() As Double
        Get
            Return _acceptableValue
        End Get
        Set(ByVal value As Double)
            _acceptableValue = value
        End Set
    End Property
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.Numeric
        End Get
    End Property
    Public Overrides ReadOnly Property IsGraded() As Boolean
        Get
            Return _numericValueType <> NumericResponseValueType.None
        End Get
    End Property
    Public Property MaximumValue() As Double
        Get
            Return _maximumValue
        End Get
        Set(ByVal value As Double)
            _maximumValue = value
        End Set
    End Property
    Public Overrides ReadOnly Property MaxPoints() As Double
        Get
            ' The larger of the two scores is the most a response can earn; for example, Correct 2
            ' and Incorrect -1 give 2.
            Return If(IsGraded, Math.Max(ScoringInfo.Correct, ScoringInfo.Incorrect), 0.0)
        End Get
    End Property
    Public Property MinimumValue() As Double
        Get
            Return _minimumValue
        End Get
        Set(ByVal value As Double)
            _minimumValue = value
        End Set
    End Property
    Public Property NumericValueType() As NumericResponseValueType
        Get
            Return _numericValueType
        End Get
        Set(ByVal value As NumericResponseValueType)
            _numericValueType = value
        End Set
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.Numeric
        End Get
    End Property
    Private _acceptableValue As Double
    Private _maximumValue As Double
    Private _minimumValue As Double
    Private _numericValueType As NumericResponseValueType
    ''' <summary>Adds the response; one that is no number stays marked invalid.</summary>
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As DateTime) As TTResponse
        ' Responses are trimmed before storage, so " 4 " and "4" are the same answer.
        Return MyBase.AddResponse(deviceID, If(response, "").Trim(), timeStamp)
    End Function
    ''' <summary>Whether a number is correct under NumericValueType.</summary>
    Friend Function IsCorrectValue(ByVal value As Double) As Boolean
        ' The comparison is exact on the parsed double, so "3.50" and "3,5" both match an
        ' acceptable value of 3.5.
        Dim exact As Boolean = value = _acceptableValue
        ' The range includes both ends. Only SetAnswers puts the bounds in order, so a minimum
        ' above the maximum makes every value out of range.
        Dim inRange As Boolean = value >= _minimumValue AndAlso value <= _maximumValue
        Select Case _numericValueType
            Case NumericResponseValueType.CorrectOnly : Return exact
            Case NumericResponseValueType.RangeOnly : Return inRange
            ' For example, with acceptable value 10 and range 1 to 5, the values 10 and 3 are
            ' correct but 7 is not.
            Case NumericResponseValueType.CorrectAndRange : Return exact OrElse inRange
            ' None, and any other enum value, marks every number as incorrect.
            Case Else : Return False
        End Select
    End Function
    ''' <summary>The number a response gives (NaN when it gives none).</summary>
    Public Function GetKeywordValue(ByVal response As TTResponse) As Double
        Dim nr As NumericResponse = TryCast(response, NumericResponse)
        ' A NumericResponse is already parsed; if it is invalid it becomes NaN, so it drops out of
        ' the statistics and scores as incorrect.
        If nr IsNot Nothing Then Return If(nr.Invalid, Double.NaN, nr.Value)
        Dim d As Double
        ' Other response types fall back to parsing their text, trying a decimal point first and
        ' then a decimal comma.
        Return If(NumericResponse.TryParse(response.Response, Globalization.NumberStyles.Float, d), d, Double.NaN)
    End Function
    ''' <summary>The number of responses in these results whose value is correct.</summary>
    Public Function GetMatchCount(ByVal results As TTResults) As Integer
        Dim n As Double = 0
        For Each r As TTResult In results.Results
            Dim d As Double
            ' Result names are parsed back into numbers, which fits the invariant "R" names that
            ' GetResults writes; rows whose names are not numbers are skipped.
            If NumericResponse.TryParse(r.Name, Globalization.NumberStyles.Float, d) AndAlso IsCorrectValue(d) Then n += r.Count
        Next
        ' The count is added up in a Double, because r.Count is added to it, and CInt turns the
        ' total back into an Integer.
        Return CInt(n)
    End Function
    Public Overrides Function GetNewResponseObject() As TTResponse
        Return New NumericResponse()
    End Function
    Public Overrides Function GetResults() As TTResults
        Return GetResults(Nothing)
    End Function
    ''' <summary>One result per value given, sorted by value, with mean, median, variance and deviation.</summary>
    Public Overrides Function GetResults(ByVal participants As ICollection(Of TTParticipant)) As TTResults
        Dim given As List(Of TTResponse) = GetRestrictedResponseSet(participants)
        ' NaN values are removed and the rest are sorted. Sorting puts the groups in ascending
        ' order and makes the median indexes valid.
        Dim values As List(Of Double) = given.Select(Function(r) GetKeywordValue(r)).Where(Function(d) Not Double.IsNaN(d)).OrderBy(Function(d) d).ToList()
        Dim results As New TTResults()
        Dim correct As Integer = 0
        ' Each distinct value gives one row; for example, the values 2, 2, 5 give row "2" with
        ' count 2 and row "5" with count 1.
        For Each g In values.GroupBy(Function(d) d)
            Dim r As New TTResult()
            ' Round-trip invariant text keeps full precision and a decimal point, so GetMatchCount
            ' can parse the name back.
            r.Name = g.Key.ToString("R", Globalization.CultureInfo.InvariantCulture)
            r.Key = r.Name
            r.Count = g.Count()
            ' When the question is ungraded, each row is NoValue and so adds nothing to the
            ' correct total.
            r.ValueType = If(Not IsGraded, TTValueType.NoValue, If(IsCorrectValue(g.Key), TTValueType.Correct, TTValueType.Incorrect))
            If r.ValueType = TTValueType.Correct Then correct += g.Count()
            results.AddResult(r.Name, r)
        Next
        ' Both counts include responses that gave no number, even though those responses appear in
        ' no value row.
        results.Responses = given.Count
        results.Responders = given.Count
        results.Participants = GetParticipantListCount(participants)
        results.TotalCorrect = correct
        ' With no valid values, the statistics are left as they were.
        If values.Count > 0 Then
            Dim mean As Double = values.Average()
            results.Mean = mean
            Dim mid As Integer = values.Count \ 2
            ' For example, 1, 3, 4, 8 gives mid 2 and a median of (3+4)/2 = 3.5, while 1, 3, 4
            ' gives values(1) = 3.
            results.Median = If(values.Count Mod 2 = 1, values(mid), (values(mid - 1) + values(mid)) / 2)
            ' The sum is divided by n, not n-1; for example, the values 2 and 4 give mean 3,
            ' variance 1 and deviation 1.
            results.Variance = values.Sum(Function(d) (d - mean) * (d - mean)) / values.Count
            results.StandardDeviation = Math.Sqrt(results.Variance)
        End If
        ' None leaves CorrectValues unset, and XmlConvert writes the bounds without regard to
        ' culture.
        Select Case _numericValueType
            Case NumericResponseValueType.CorrectOnly : results.CorrectValues = XmlConvert.ToString(_acceptableValue)
            Case NumericResponseValueType.RangeOnly : results.CorrectValues = XmlConvert.ToString(_minimumValue) & " - " & XmlConvert.ToString(_maximumValue)
            Case NumericResponseValueType.CorrectAndRange : results.CorrectValues = XmlConvert.ToString(_acceptableValue) & ", " & XmlConvert.ToString(_minimumValue) & " - " & XmlConvert.ToString(_maximumValue)
        End Select
        Return results
    End Function
    ''' <summary>ScoringInfo.Correct for a correct number, else ScoringInfo.Incorrect; 0 when not graded.</summary>
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        If Not IsGraded Then
            ' An ungraded question marks every response NoValue and gives it 0 points, whatever it
            ' contains.
            response.State = TTValueType.NoValue
            Return 0.0
        End If
        Dim d As Double = GetKeywordValue(response)
        ' A response that is not a number counts as incorrect and gets ScoringInfo.Incorrect.
        Dim ok As Boolean = Not Double.IsNaN(d) AndAlso IsCorrectValue(d)
        response.State = If(ok, TTValueType.Correct, TTValueType.Incorrect)
        Return If(ok, ScoringInfo.Correct, ScoringInfo.Incorrect)
    End Function
    Public Overrides Function LoadChild(ByVal reader As XmlReader) As Boolean
        ' Only the Numeric element is handled here; any other child goes to the base class.
        If reader.LocalName <> XMLTags.kNumeric Then Return MyBase.LoadChild(reader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        _acceptableValue = XmlConvert.ToDouble(If(CStr(x.Attribute(XMLTags.kAcceptableValue)), "0"))
        _minimumValue = XmlConvert.ToDouble(If(CStr(x.Attribute(XMLTags.kMinValue)), "0"))
        _maximumValue = XmlConvert.ToDouble(If(CStr(x.Attribute(XMLTags.kMaxValue)), "0"))
        Dim t As String = CStr(x.Attribute(XMLTags.kNumericValueType))
        ' Without the attribute, the current mode stays as it is. Enum.Parse takes the names that
        ' SaveChildren writes with ToString and throws on any unknown name.
        If t IsNot Nothing Then _numericValueType = CType([Enum].Parse(GetType(NumericResponseValueType), t), NumericResponseValueType)
        Return True
    End Function
    Public Overrides Sub SaveChildren(ByRef xWriter As XmlWriter, ByVal bQuestionList As Boolean)
        MyBase.SaveChildren(xWriter, bQuestionList)
        xWriter.WriteStartElement(XMLTags.kNumeric)
        ' All four attributes are always written, so reading them back never uses LoadChild's
        ' defaults.
        xWriter.WriteAttributeString(XMLTags.kAcceptableValue, XmlConvert.ToString(_acceptableValue))
        xWriter.WriteAttributeString(XMLTags.kMinValue, XmlConvert.ToString(_minimumValue))
        xWriter.WriteAttributeString(XMLTags.kMaxValue, XmlConvert.ToString(_maximumValue))
        xWriter.WriteAttributeString(XMLTags.kNumericValueType, _numericValueType.ToString())
        xWriter.WriteEndElement()
    End Sub
    ''' <summary>
    ''' Sets the correct answers from text: one value is the acceptable value (CorrectOnly), two are
    ''' a range (RangeOnly), three are the acceptable value and a range (CorrectAndRange).
    ''' </summary>
    Public Sub SetAnswers(ByVal answers As String())
        Dim v As New List(Of Double)
        ' A null array counts as empty, and text that is not a number is skipped; for example,
        ' {"x", "4"} gives CorrectOnly with 4.
        For Each s As String In If(answers, New String() {})
            Dim d As Double
            If NumericResponse.TryParse(s, Globalization.NumberStyles.Float, d) Then v.Add(d)
        Next
        Select Case v.Count
            Case 0
                ' Only the mode changes here; the old acceptable value and bounds stay as they
                ' were.
                _numericValueType = NumericResponseValueType.None
            Case 1
                _acceptableValue = v(0)
                _numericValueType = NumericResponseValueType.CorrectOnly
            Case 2
                ' The two values are put in order, so {"9", "3"} gives the range 3 to 9.
                _minimumValue = Math.Min(v(0), v(1))
                _maximumValue = Math.Max(v(0), v(1))
                _numericValueType = NumericResponseValueType.RangeOnly
            Case Else
                ' The first value is the acceptable value, the next two form the range, and any
                ' values after the third are ignored.
                _acceptableValue = v(0)
                _minimumValue = Math.Min(v(1), v(2))
                _maximumValue = Math.Max(v(1), v(2))
                _numericValueType = NumericResponseValueType.CorrectAndRange
        End Select
    End Sub
End Class
