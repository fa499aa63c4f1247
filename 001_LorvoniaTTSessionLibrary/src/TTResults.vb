' Keeps a question's answer tallies as an ordered list of TTResult objects, together with the
' figures of the poll: title, correct values, participant, responder, response and correct totals,
' mean, median, deviation, variance, and page offset and size. Every insertion made through the
' class's own methods goes through InsertResult, which stamps the key onto the result. Pages,
' answer-ordered sets and top-N sets are new objects built by copying the figures and copying each
' result, so changing their counts or names leaves this set as it was. Save writes one line of
' XML, and Load reads it back or falls back to the tab-separated format.
Imports System.Xml
Imports System.Xml.Linq
Imports System.Drawing

''' <summary>
''' The counts of a question's answers (one TTResult an answer) with the figures of the poll
''' they come from. Save/Load keep them as an XML string; the old format is one line an answer,
''' "name" TAB "count".
''' </summary>
Public Class TTResults
    ''' <summary>
    ''' Element names of the saved XML: the root, one element for each result, and one for each
    ''' point response inside a result.
    ''' </summary>
    Private Const kResults As String = "Results"
    Private Const kResult As String = "Result"
    Private Const kPoint As String = "Point"
    ''' <summary>Name of the result that sums the answers left out by GenerateResultsFor/ShowTopResults.</summary>
    Public Const OthersName As String = "Others"

    Private _title As String = ""
    Private _correctValues As String = ""
    Private _isCaseSensitive As Boolean
    Private _mean As Double
    Private _median As Double
    Private _standardDeviation As Double
    Private _variance As Double
    ''' <summary>
    ''' Offset and PageSize record which slice FromOffset cut; Save and Load keep both.
    ''' </summary>
    Private _offset As Integer
    Private _pageSize As Integer
    Private _participants As Integer
    Private _responders As Integer
    Private _responses As Integer
    Private _totalCorrect As Integer

    Public Sub New()
        _results = New List(Of TTResult)
    End Sub

    Public Property CorrectValues() As String
        Get
            Return _correctValues
        End Get
        Set(ByVal value As String)
            _correctValues = value
        End Set
    End Property
    ''' <summary>The result with the highest count (EmptyResult when there is none).</summary>
    Public ReadOnly Property Highest() As TTResult
        Get
            ' Rescanned on every read; the strict > keeps the earliest of tied counts, e.g. counts
            ' 5, 7, 7 give the first 7.
            _highest = Nothing
            For Each r As TTResult In _results
                If _highest Is Nothing OrElse r.Count > _highest.Count Then _highest = r
            Next
            ' EmptyResult is one shared instance, so a change made to it is seen by every later
            ' caller of Highest, Lowest or EmptyResult.
            Return If(_highest, EmptyResult)
        End Get
    End Property
    Public Property IsCaseSensitive() As Boolean
        Get
            Return _isCaseSensitive
        End Get
        Set(ByVal value As Boolean)
            _isCaseSensitive = value
        End Set
    End Property
    ''' <summary>The result with the lowest count (EmptyResult when there is none).</summary>
    Public ReadOnly Property Lowest() As TTResult
        Get
            _lowest = Nothing
            For Each r As TTResult In _results
                ' The strict < likewise keeps the earliest of the tied lowest counts.
                If _lowest Is Nothing OrElse r.Count < _lowest.Count Then _lowest = r
            Next
            Return If(_lowest, EmptyResult)
        End Get
    End Property
    Public Property Mean() As Double
        Get
            Return _mean
        End Get
        Set(ByVal value As Double)
            _mean = value
        End Set
    End Property
    Public Property Median() As Double
        Get
            Return _median
        End Get
        Set(ByVal value As Double)
            _median = value
        End Set
    End Property
    Public Property Offset() As Integer
        Get
            Return _offset
        End Get
        Set(ByVal value As Integer)
            _offset = value
        End Set
    End Property
    Public Property PageSize() As Integer
        Get
            Return _pageSize
        End Get
        Set(ByVal value As Integer)
            _pageSize = value
        End Set
    End Property
    Public Property Participants() As Integer
        Get
            Return _participants
        End Get
        Set(ByVal value As Integer)
            _participants = value
        End Set
    End Property
    Public Property Responders() As Integer
        Get
            Return _responders
        End Get
        Set(ByVal value As Integer)
            _responders = value
        End Set
    End Property
    Public Property Responses() As Integer
        Get
            Return _responses
        End Get
        Set(ByVal value As Integer)
            _responses = value
        End Set
    End Property
    Public ReadOnly Property Result(ByVal index As Integer) As TTResult
        Get
            Return _results(index)
        End Get
    End Property
    Public ReadOnly Property Results() As List(Of TTResult)
        Get
            ' Returns the live list, not a copy: adding to it directly skips InsertResult, so the
            ' key and name are not filled in.
            Return _results
        End Get
    End Property
    Public Property StandardDeviation() As Double
        Get
            Return _standardDeviation
        End Get
        Set(ByVal value As Double)
            _standardDeviation = value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property
    Public Property TotalCorrect() As Integer
        Get
            Return _totalCorrect
        End Get
        Set(ByVal value As Integer)
            _totalCorrect = value
        End Set
    End Property
    Public Property Variance() As Double
        Get
            Return _variance
        End Get
        Set(ByVal value As Double)
            _variance = value
        End Set
    End Property
    Private _highest As TTResult
    Private _lowest As TTResult
    Private _results As List(Of TTResult)

    ''' <summary>Results from (name, count) rows in their order, the first top ones (all when top &lt;= 0).</summary>
    Friend Shared Function FromRows(ByVal rows As IEnumerable(Of KeyValuePair(Of String, Double)), ByVal top As Integer) As TTResults
        Dim results As New TTResults()
        Dim n As Integer = 0
        For Each row As KeyValuePair(Of String, Double) In rows
            ' With top 2, rows (a,3), (b,2), (c,1) give a and b; the figures stay at their
            ' defaults.
            If top > 0 AndAlso n >= top Then Exit For
            ' The row's text serves as both key and name.
            results.AddResult(row.Key, New TTResult(row.Key, row.Value))
            n += 1
        Next
        Return results
    End Function

    ''' <summary>Adds a result at the end under the given key (its name too when it has none).</summary>
    Public Sub AddResult(ByVal sKey As String, ByVal oResult As TTResult)
        ' Going through InsertResult keeps the key rule and the empty-name rule in one place.
        InsertResult(sKey, oResult, _results.Count)
    End Sub

    ''' <summary>Copies the figures and a copy of every result into oNewResults.</summary>
    Public Sub CopyTo(ByVal oNewResults As TTResults)
        CopyFiguresTo(oNewResults)
        ' Whatever the target held is dropped, so it ends up with exactly the figures and results
        ' found here.
        oNewResults._results.Clear()
        For Each r As TTResult In _results
            ' Each result is copied, so counts changed on the target leave these untouched.
            oNewResults._results.Add(CopyOf(r))
        Next
    End Sub

    Public Shared EmptyResult As TTResult = New TTResult()

    ''' <summary>A page of the results: at most maximumResults of them, starting at newOffset.</summary>
    Public Function FromOffset(ByVal newOffset As Integer, ByVal maximumResults As Integer) As TTResults
        Dim page As New TTResults()
        ' The figures are copied first and then Offset and PageSize are overwritten, so the page
        ' records its own slice.
        CopyFiguresTo(page)
        page.Offset = newOffset
        page.PageSize = maximumResults
        ' Skip and Take clip at the end: with 10 results, FromOffset(8, 5) holds results 8 and 9,
        ' and an offset past the end gives an empty page.
        For Each r As TTResult In _results.Skip(newOffset).Take(maximumResults)
            page._results.Add(CopyOf(r))
        Next
        Return page
    End Function

    ''' <summary>
    ''' New results holding one result for each of the given answers, in their order, with the
    ''' count found here under that name (0 if none). With includeOthers a last result "Others"
    ''' sums the counts of the answers not named.
    ''' </summary>
    Public Function GenerateResultsFor(ByVal answers As String(), ByVal includeOthers As Boolean) As TTResults
        Dim generated As New TTResults()
        CopyFiguresTo(generated)
        Dim used As New List(Of TTResult)
        For Each answer As String In answers
            ' Looks up by name and then by key, under this set's case rule.
            Dim found As TTResult = ResultByName(answer)
            Dim r As TTResult
            If found Is Nothing Then
                r = New TTResult(answer, 0)
            Else
                ' The copy takes the asked spelling as its name, e.g. asking "yes" with case
                ' ignored gives a result named "yes" even when it is stored as "Yes".
                r = CopyOf(found)
                r.Name = answer
                ' Remembers the matched originals by reference, so Others can leave exactly those
                ' out.
                used.Add(found)
            End If
            generated.AddResult(answer, r)
        Next
        If includeOthers Then
            ' Example: counts A=3, B=2, C=1 and answers {"A","B","D"} give A=3, B=2, D=0 and
            ' Others=1, which is C's count.
            generated.AddResult(OthersName, New TTResult(OthersName, _results.Where(Function(x) Not used.Contains(x)).Sum(Function(x) x.Count)))
        End If
        Return generated
    End Function

    Public Function GetAnswers() As String()
        ' Names and counts come out in list order, so GetAnswers()(i) and GetCounts()(i) describe
        ' the same result.
        Return _results.Select(Function(r) r.Name).ToArray()
    End Function

    Public Function GetCounts() As Double()
        Return _results.Select(Function(r) r.Count).ToArray()
    End Function

    ''' <summary>Inserts a result at position (0..count) under the given key.</summary>
    Public Sub InsertResult(ByVal sKey As String, ByVal oResult As TTResult, ByVal position As Integer)
        ' The key is written onto the caller's object, which is stored as is rather than copied;
        ' an empty name takes the key.
        oResult.Key = sKey
        If String.IsNullOrEmpty(oResult.Name) Then oResult.Name = sKey
        _results.Insert(position, oResult)
    End Sub

    ''' <summary>Reads the old format: one line an answer, name TAB count.</summary>
    Public Sub InternalLoadOldFormat(ByVal sData As String)
        ' Clears only the results; the other figures keep their values, except Responses, which is
        ' reset at the end.
        _results.Clear()
        If String.IsNullOrEmpty(sData) Then Return
        ' CR LF and LF both end a line, and blank lines are skipped.
        For Each line As String In sData.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            ' Splitting at the last tab lets a name contain tabs: "a TAB b TAB 4" gives the name
            ' "a TAB b" and the count 4.
            Dim tab As Integer = line.LastIndexOf(vbTab)
            If tab < 0 Then Throw New FormatException("No count in results line: " & line)
            Dim name As String = line.Substring(0, tab)
            ' Counts are read in the invariant culture, so "2.5" means two and a half on any
            ' machine.
            AddResult(name, New TTResult(name, Double.Parse(line.Substring(tab + 1), Globalization.CultureInfo.InvariantCulture)))
        Next
        ' The old format carries no figures, so Responses is rebuilt from the counts, e.g. counts
        ' 3 and 4 give 7; CInt rounds a fractional total to the nearest whole number, with halves
        ' going to even.
        _responses = CInt(_results.Sum(Function(r) r.Count))
    End Sub

    ''' <summary>Reads results written by Save (or the old format); empty data gives empty results.</summary>
    Public Shared Function Load(ByVal sData As String) As TTResults
        Dim loaded As New TTResults()
        ' Null, empty or whitespace-only data gives an empty set with zero figures.
        If String.IsNullOrWhiteSpace(sData) Then Return loaded
        ' Anything that does not start with "<" after its leading whitespace is read as the old
        ' tab format.
        If Not sData.TrimStart().StartsWith("<") Then
            loaded.InternalLoadOldFormat(sData)
            Return loaded
        End If
        ' Malformed XML makes XElement.Parse throw an XmlException.
        Dim x As XElement = XElement.Parse(sData)
        ' A missing attribute falls back to its default through Attr, so a file lacking some
        ' figures still loads, with zeros for them.
        loaded._title = Attr(x, XMLTags.kText, "")
        loaded._correctValues = Attr(x, XMLTags.kCorrectValue, "")
        loaded._isCaseSensitive = XmlConvert.ToBoolean(Attr(x, XMLTags.kCaseSensitive, "false"))
        loaded._participants = XmlConvert.ToInt32(Attr(x, XMLTags.kParticipants, "0"))
        loaded._responders = XmlConvert.ToInt32(Attr(x, XMLTags.kResponders, "0"))
        loaded._responses = XmlConvert.ToInt32(Attr(x, XMLTags.kResponses, "0"))
        loaded._totalCorrect = XmlConvert.ToInt32(Attr(x, "TotalCorrect", "0"))
        loaded._mean = XmlConvert.ToDouble(Attr(x, "Mean", "0"))
        loaded._median = XmlConvert.ToDouble(Attr(x, "Median", "0"))
        loaded._standardDeviation = XmlConvert.ToDouble(Attr(x, "StandardDeviation", "0"))
        loaded._variance = XmlConvert.ToDouble(Attr(x, "Variance", "0"))
        loaded._offset = XmlConvert.ToInt32(Attr(x, "Offset", "0"))
        loaded._pageSize = XmlConvert.ToInt32(Attr(x, "PageSize", "0"))
        For Each e As XElement In x.Elements(kResult)
            Dim r As New TTResult()
            r.Name = Attr(e, XMLTags.kName, "")
            r.SecondaryName = Attr(e, "SecondaryName", "")
            r.Bullet = Attr(e, XMLTags.kBulletStyle, "")
            ' Enum.Parse is case-sensitive here and throws on a name that is not a TTValueType
            ' member; a missing attribute gives NoValue.
            r.ValueType = CType([Enum].Parse(GetType(TTValueType), Attr(e, XMLTags.kValueType, TTValueType.NoValue.ToString())), TTValueType)
            r.Count = XmlConvert.ToDouble(Attr(e, "Count", "0"))
            For Each p As XElement In e.Elements(kPoint)
                Dim pr As New PointResponse()
                pr.X = XmlConvert.ToSingle(Attr(p, "X", "0"))
                pr.Y = XmlConvert.ToSingle(Attr(p, "Y", "0"))
                ' This is Nothing rather than "" when the attribute is absent, matching Save,
                ' which leaves the attribute out for a Nothing device ID.
                pr.DeviceId = Attr(p, XMLTags.kDeviceID, Nothing)
                r.PointResponses.Add(pr)
            Next
            ' The key falls back to the name when the Key attribute is missing; AddResult then
            ' fills an empty name from the key.
            loaded.AddResult(Attr(e, XMLTags.kKey, r.Name), r)
        Next
        Return loaded
    End Function

    ''' <summary>The first result whose name (or key) is sAnswer, following IsCaseSensitive; Nothing if none.</summary>
    Public Function ResultByName(ByVal sAnswer As String) As TTResult
        ' Case-sensitive sets compare ordinally; otherwise case is ignored, still ordinally and
        ' without culture rules.
        Dim cmp As StringComparison = If(_isCaseSensitive, StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
        For Each r As TTResult In _results
            If String.Equals(r.Name, sAnswer, cmp) Then Return r
        Next
        ' The key pass runs only after every name has failed to match, so a later name match beats
        ' an earlier key match.
        For Each r As TTResult In _results
            If String.Equals(r.Key, sAnswer, cmp) Then Return r
        Next
        Return Nothing
    End Function

    Public Function Save() As String
        ' Nothing strings are written as empty attributes, so Load gives "" back for them; numbers
        ' go through XmlConvert and read back the same under any culture.
        Dim x As New XElement(kResults,
            New XAttribute(XMLTags.kText, If(_title, "")),
            New XAttribute(XMLTags.kCorrectValue, If(_correctValues, "")),
            New XAttribute(XMLTags.kCaseSensitive, XmlConvert.ToString(_isCaseSensitive)),
            New XAttribute(XMLTags.kParticipants, XmlConvert.ToString(_participants)),
            New XAttribute(XMLTags.kResponders, XmlConvert.ToString(_responders)),
            New XAttribute(XMLTags.kResponses, XmlConvert.ToString(_responses)),
            New XAttribute("TotalCorrect", XmlConvert.ToString(_totalCorrect)),
            New XAttribute("Mean", XmlConvert.ToString(_mean)),
            New XAttribute("Median", XmlConvert.ToString(_median)),
            New XAttribute("StandardDeviation", XmlConvert.ToString(_standardDeviation)),
            New XAttribute("Variance", XmlConvert.ToString(_variance)),
            New XAttribute("Offset", XmlConvert.ToString(_offset)),
            New XAttribute("PageSize", XmlConvert.ToString(_pageSize)))
        For Each r As TTResult In _results
            Dim e As New XElement(kResult,
                New XAttribute(XMLTags.kKey, If(r.Key, "")),
                New XAttribute(XMLTags.kName, If(r.Name, "")),
                New XAttribute("SecondaryName", If(r.SecondaryName, "")),
                New XAttribute(XMLTags.kBulletStyle, If(r.Bullet, "")),
                New XAttribute(XMLTags.kValueType, r.ValueType.ToString()),
                New XAttribute("Count", XmlConvert.ToString(r.Count)))
            If r.PointResponses IsNot Nothing Then
                For Each p As PointResponse In r.PointResponses
                    Dim pe As New XElement(kPoint, New XAttribute("X", XmlConvert.ToString(p.X)), New XAttribute("Y", XmlConvert.ToString(p.Y)))
                    If p.DeviceId IsNot Nothing Then pe.Add(New XAttribute(XMLTags.kDeviceID, p.DeviceId))
                    e.Add(pe)
                Next
            End If
            x.Add(e)
        Next
        ' Without formatting, the whole set is one line of XML with no indentation.
        Return x.ToString(SaveOptions.DisableFormatting)
    End Function

    ''' <summary>
    ''' New results with the maximumResults results of highest count; with includeOthers a last
    ''' result "Others" sums the counts of the rest (added only when some were cut).
    ''' </summary>
    Public Function ShowTopResults(ByVal maximumResults As Integer, ByVal includeOthers As Boolean) As TTResults
        Dim top As New TTResults()
        ' Works on a full copy, so sorting and cutting never touch this set.
        CopyTo(top)
        ' Highest counts come first and ties go by name, which decides which results stay when
        ' counts tie at the cut.
        top.SortByCount()
        If top._results.Count > maximumResults Then
            ' Example: counts 5, 3, 2, 1 with maximumResults 2 keep 5 and 3, and Others gets 3.
            Dim rest As Double = top._results.Skip(maximumResults).Sum(Function(r) r.Count)
            top._results.RemoveRange(maximumResults, top._results.Count - maximumResults)
            If includeOthers Then top.AddResult(OthersName, New TTResult(OthersName, rest))
        End If
        Return top
    End Function

    Public Sub SortByCount()
        ' CountSorter orders results fully, down to identical names, so List.Sort's lack of
        ' stability matters only for results with the same name and count.
        _results.Sort(New CountSorter())
    End Sub

    Public Sub SortByName()
        _results.Sort(New NameSorter())
    End Sub

    Private Sub CopyFiguresTo(ByVal target As TTResults)
        ' Copies every figure, but not the results or the fields behind Highest and Lowest.
        target._title = _title
        target._correctValues = _correctValues
        target._isCaseSensitive = _isCaseSensitive
        target._mean = _mean
        target._median = _median
        target._standardDeviation = _standardDeviation
        target._variance = _variance
        target._offset = _offset
        target._pageSize = _pageSize
        target._participants = _participants
        target._responders = _responders
        target._responses = _responses
        target._totalCorrect = _totalCorrect
    End Sub

    Private Shared Function CopyOf(ByVal r As TTResult) As TTResult
        Dim c As New TTResult()
        c.Key = r.Key
        c.Name = r.Name
        c.SecondaryName = r.SecondaryName
        c.Bullet = r.Bullet
        c.ValueType = r.ValueType
        c.Count = r.Count
        ' The copy gets a list of its own holding the same entries, so adding or removing points
        ' on one does not change the other.
        If r.PointResponses IsNot Nothing Then c.PointResponses.AddRange(r.PointResponses)
        Return c
    End Function

    Private Shared Function Attr(ByVal e As XElement, ByVal name As String, ByVal defaultValue As String) As String
        Dim a As XAttribute = e.Attribute(name)
        ' A present but empty attribute returns "", not the default.
        Return If(a Is Nothing, defaultValue, a.Value)
    End Function

    ''' <summary>Highest count first; equal counts by name.</summary>
    Public Class CountSorter
        Implements IComparer(Of TTResult)
        Public Function Compare(ByVal x As TTResult, ByVal y As TTResult) As Integer Implements IComparer(Of TTResult).Compare
            If x Is y Then Return 0
            ' Here Nothing sorts after every result, the reverse of NameSorter and
            ' TTResult.TTResultComparer.
            If x Is Nothing Then Return 1
            If y Is Nothing Then Return -1
            ' Putting y before x reverses the order: counts 7 and 3 put the 7 first.
            Dim c As Integer = y.Count.CompareTo(x.Count)
            If c <> 0 Then Return c
            Return New NameSorter().Compare(x, y)
        End Function
    End Class
    ''' <summary>By name, A to Z, case ignored first.</summary>
    Public Class NameSorter
        Implements IComparer(Of TTResult)
        Public Function Compare(ByVal x As TTResult, ByVal y As TTResult) As Integer Implements IComparer(Of TTResult).Compare
            If x Is y Then Return 0
            If x Is Nothing Then Return -1
            If y Is Nothing Then Return 1
            ' Case is ignored first, then the ordinal pass separates names that differ only in
            ' case, so "Apple" sorts before "apple".
            Dim c As Integer = String.Compare(x.Name, y.Name, StringComparison.CurrentCultureIgnoreCase)
            If c <> 0 Then Return c
            Return String.CompareOrdinal(x.Name, y.Name)
        End Function
    End Class
End Class
