Imports System.Xml

''' <summary>
''' A moment-to-moment question: while polling runs, each device keeps sending a value (a digit of
''' M2M_VALID_RESPONSES). Time is cut into periods of PeriodLength milliseconds from the question's
''' start; Results holds the mean value of all devices in each period. Tags mark named periods.
''' A legacy question (IsLegacy) only carries its old data as text (LegacyData).
''' </summary>
Public Class M2MQuestion
    Inherits TTQuestion
    Private _isLegacy As Boolean
    Private _legacyData As String
    Private _origin As Date
    Private _m2mResponses As New SortedList(Of String, M2MResponse)
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.M2M
        End Get
    End Property
    ''' <summary>The last period that has data: the polled periods or a later change.</summary>
    Public ReadOnly Property HighestPeriod() As Integer
        Get
            Dim highest As Integer = PeriodCount - 1
            For Each r As M2MResponse In _m2mResponses.Values
                Dim ch As List(Of M2MResponse.M2MChange) = r.Changes
                If ch.Count > 0 Then highest = Math.Max(highest, ch(ch.Count - 1).Period)
            Next
            Return highest
        End Get
    End Property
    Public Property IsLegacy() As Boolean
        Get
            Return _isLegacy
        End Get
        Set(ByVal value As Boolean)
            _isLegacy = value
        End Set
    End Property
    Public Property LegacyData() As String
        Get
            Return _legacyData
        End Get
        Set(ByVal value As String)
            _legacyData = value
        End Set
    End Property
    ''' <summary>The device's response, Nothing when it gave none.</summary>
    Public ReadOnly Property M2MResponses(ByVal deviceID As String) As M2MResponse
        Get
            Dim r As M2MResponse = Nothing
            If Not _m2mResponses.TryGetValue(deviceID, r) Then
                ' A response read from the file's Responses section before its M2MData.
                r = TryCast(Responses(deviceID), M2MResponse)
                If r IsNot Nothing Then _m2mResponses(deviceID) = r
            End If
            Return r
        End Get
    End Property
    ''' <summary>Length of one period in milliseconds (more than 0).</summary>
    Public Property PeriodLength() As Integer
        Get
            Return _periodLength
        End Get
        Set(ByVal value As Integer)
            _periodLength = value
        End Set
    End Property
    Public ReadOnly Property Tags() As Generic.IEnumerable(Of M2MQuestion.M2MTag)
        Get
            Return _tags
        End Get
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Return If(_isLegacy, TTQuestionType.M2MLegacy, TTQuestionType.M2M)
        End Get
    End Property
    Private _loaded As Boolean
    Private _periodLength As Integer = 1000
    Private _tags As New Generic.List(Of M2MQuestion.M2MTag)
    ''' <summary>The period a time falls in, counted from the question's start (else the first response).</summary>
    Private Function PeriodOf(ByVal time As Date) As Integer
        Dim start As Date = StartTime
        If start = Date.MinValue Then
            If _origin = Date.MinValue OrElse time < _origin Then _origin = time
            start = _origin
        End If
        Return Math.Max(0, CInt(Math.Floor((time - start).TotalMilliseconds / _periodLength)))
    End Function
    ''' <summary>
    ''' Records the device's new value in the period of timeStamp. A value outside
    ''' M2M_VALID_RESPONSES marks the response invalid and changes nothing.
    ''' </summary>
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        response = If(response, "").Trim()
        Dim valid As Boolean = response.Length = 1 AndAlso M2M_VALID_RESPONSES.Contains(response)
        Dim r As M2MResponse = M2MResponses(deviceID)
        If r Is Nothing Then
            r = CType(MyBase.AddResponse(deviceID, response, timeStamp), M2MResponse)
            If r Is Nothing Then Return Nothing
            _m2mResponses(deviceID) = r
        Else
            r.Response = response
            r.Time = timeStamp
            AddResponseEntry(deviceID, response, timeStamp)
        End If
        r.Invalid = Not valid
        If valid Then
            Dim period As Integer = PeriodOf(timeStamp)
            r.AddChange(CInt(response), period)
            PeriodCount = Math.Max(PeriodCount, period + 1)
        End If
        Return r
    End Function
    Public Overrides Function GetNewResponseObject() As TTResponse
        Return New M2MResponse()
    End Function
    ''' <summary>Adds a tag at a period, or moves the tag of that name there.</summary>
    Public Sub AddTag(ByVal name As String, ByVal period As Integer)
        Dim t As M2MTag = FindTag(name)
        If t Is Nothing Then
            t = New M2MTag()
            t.Name = name
            _tags.Add(t)
        End If
        t.Period = period
    End Sub
    ''' <summary>Results(p) = mean value of all responses in period p, for every period up to HighestPeriod.</summary>
    Public Sub CalcResults()
        Results = PeriodMeans(CountedResponses(Nothing))
    End Sub
    ''' <summary>The responses of the given participants (all when Nothing) that the results count (GetRestrictedResponseSet).</summary>
    Private Function CountedResponses(ByVal participants As Generic.ICollection(Of TTParticipant)) As List(Of M2MResponse)
        Dim devices As New HashSet(Of String)(GetRestrictedResponseSet(participants).Select(Function(r) r.DeviceID))
        Return _m2mResponses.Where(Function(kv) devices.Contains(kv.Key)).Select(Function(kv) kv.Value).ToList()
    End Function
    Private Function PeriodMeans(ByVal responses As ICollection(Of M2MResponse)) As List(Of Double)
        Dim means As New List(Of Double)
        For p As Integer = 0 To HighestPeriod
            Dim sum As Double = 0
            For Each r As M2MResponse In responses
                sum += r.ValueAtPeriod(p)
            Next
            means.Add(If(responses.Count = 0, 0.0, sum / responses.Count))
        Next
        Return means
    End Function
    Public Function FindTag(ByVal period As Integer) As M2MQuestion.M2MTag
        Return _tags.FirstOrDefault(Function(t) t.Period = period)
    End Function
    Public Function FindTag(ByVal name As String) As M2MQuestion.M2MTag
        Return _tags.FirstOrDefault(Function(t) t.Name = name)
    End Function
    ''' <summary>The per-period means, worked out if not yet done.</summary>
    Public Function GetM2MResults() As Generic.List(Of Double)
        If Results Is Nothing Then CalcResults()
        Return Results
    End Function
    Public Overrides Function GetResults() As TTResults
        Return GetResults(Nothing)
    End Function
    ''' <summary>One result per period: its name the period, its count the mean value then.</summary>
    Public Overrides Function GetResults(ByVal participants As Generic.ICollection(Of TTParticipant)) As TTResults
        Dim responses As ICollection(Of M2MResponse) = CountedResponses(participants)
        Dim means As List(Of Double) = PeriodMeans(responses)
        Dim results As New TTResults()
        For p As Integer = 0 To means.Count - 1
            Dim r As New TTResult()
            r.Name = p.ToString(Globalization.CultureInfo.InvariantCulture)
            r.Key = r.Name
            Dim tag As M2MTag = FindTag(p)
            If tag IsNot Nothing Then r.SecondaryName = tag.Name
            r.Count = means(p)
            r.ValueType = TTValueType.NoValue
            results.AddResult(r.Name, r)
        Next
        results.Responses = responses.Count
        results.Responders = responses.Count
        results.Participants = GetParticipantListCount(participants)
        If means.Count > 0 Then results.Mean = means.Average()
        Return results
    End Function
    ''' <summary>An M2M question is not graded.</summary>
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        response.State = TTValueType.NoValue
        Return 0.0
    End Function
    ''' <summary>Reads the question; a stored type M2MLegacy makes it a legacy question.</summary>
    Public Overrides Sub Load(ByVal reader As Xml.XmlReader)
        reader.MoveToContent()
        _isLegacy = reader.GetAttribute(XMLTags.kQuestionType) = TTQuestionType.M2MLegacy.ToString()
        MyBase.Load(reader)
        _loaded = True
        CalcResults()
    End Sub
    Public Overrides Function LoadChild(ByVal reader As Xml.XmlReader) As Boolean
        If reader.LocalName = XMLTags.kM2MData Then
            LoadM2MHistory(reader)
            Return True
        End If
        If reader.LocalName <> XMLTags.kM2M Then Return MyBase.LoadChild(reader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        _periodLength = XmlConvert.ToInt32(If(CStr(x.Attribute(XMLTags.kPeriodLength)), "1000"))
        PeriodCount = XmlConvert.ToInt32(If(CStr(x.Attribute(XMLTags.kPeriodCount)), "0"))
        _tags.Clear()
        Dim tags As XElement = x.Element(XMLTags.kTags)
        If tags IsNot Nothing Then
            For Each t As XElement In tags.Elements(XMLTags.kTag)
                Dim tag As New M2MTag()
                tag.Name = CStr(t.Attribute(XMLTags.kName))
                tag.Period = XmlConvert.ToInt32(If(CStr(t.Attribute(XMLTags.kTime)), "0"))
                tag.Description = CStr(t.Attribute(XMLTags.kDescription))
                _tags.Add(tag)
            Next
        End If
        Return True
    End Function
    ''' <summary>
    ''' Reads an M2MData element (reader on its start tag): each device's changes as "period:value"
    ''' entries, or a legacy question's text.
    ''' </summary>
    Public Sub LoadM2MHistory(ByVal reader As Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        If Not x.HasElements Then
            _legacyData = x.Value
            Return
        End If
        For Each e As XElement In x.Elements(XMLTags.kResponse)
            Dim device As String = CStr(e.Attribute(XMLTags.kDeviceID))
            Dim r As M2MResponse = M2MResponses(device)
            If r Is Nothing Then
                r = New M2MResponse()
                r.Question = Me
                _m2mResponses(device) = r
            End If
            For Each entry As XElement In e.Elements(XMLTags.kEntry)
                Dim parts As String() = entry.Value.Split(":"c)
                r.AddChange(XmlConvert.ToInt32(parts(1)), XmlConvert.ToInt32(parts(0)))
            Next
        Next
    End Sub
    Public Shared M2M_VALID_RESPONSES As String = "0123456789"
    ''' <summary>The number of periods polled so far.</summary>
    Public PeriodCount As Integer
    Public Sub RemoveTag(ByVal name As String)
        _tags.RemoveAll(Function(t) t.Name = name)
    End Sub
    ''' <summary>Mean value of all devices per period (filled by CalcResults).</summary>
    Public Results As Generic.List(Of Double)
    ''' <summary>While polling: counts the periods up to now, then works out the results.</summary>
    Public Sub RunningResults()
        If _m2mResponses.Count > 0 OrElse StartTime <> Date.MinValue Then PeriodCount = Math.Max(PeriodCount, PeriodOf(Date.Now) + 1)
        CalcResults()
    End Sub
    Public Overrides Sub SaveChildren(ByRef xWriter As XmlWriter, ByVal bQuestionList As Boolean)
        MyBase.SaveChildren(xWriter, bQuestionList)
        xWriter.WriteStartElement(XMLTags.kM2M)
        xWriter.WriteAttributeString(XMLTags.kPeriodLength, XmlConvert.ToString(_periodLength))
        xWriter.WriteAttributeString(XMLTags.kPeriodCount, XmlConvert.ToString(PeriodCount))
        xWriter.WriteStartElement(XMLTags.kTags)
        For Each t As M2MTag In _tags
            xWriter.WriteStartElement(XMLTags.kTag)
            xWriter.WriteAttributeString(XMLTags.kName, If(t.Name, ""))
            xWriter.WriteAttributeString(XMLTags.kTime, XmlConvert.ToString(t.Period))
            If t.Description IsNot Nothing Then xWriter.WriteAttributeString(XMLTags.kDescription, t.Description)
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
        xWriter.WriteEndElement()
        If Not bQuestionList Then SaveM2MHistory(xWriter)
    End Sub
    ''' <summary>Writes the M2MData element: the legacy text, or every device's changes.</summary>
    Public Sub SaveM2MHistory(ByRef xWriter As Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kM2MData)
        If _isLegacy Then
            xWriter.WriteString(If(_legacyData, ""))
        Else
            For Each kv As KeyValuePair(Of String, M2MResponse) In _m2mResponses
                xWriter.WriteStartElement(XMLTags.kResponse)
                xWriter.WriteAttributeString(XMLTags.kDeviceID, kv.Key)
                For Each change As String In kv.Value.AnswerChanges
                    xWriter.WriteElementString(XMLTags.kEntry, change)
                Next
                xWriter.WriteEndElement()
            Next
        End If
        xWriter.WriteEndElement()
    End Sub
    ''' <summary>A named mark at a period.</summary>
    Public Class M2MTag
        Public Description As String
        Public Name As String
        Public Period As Integer
    End Class
End Class
