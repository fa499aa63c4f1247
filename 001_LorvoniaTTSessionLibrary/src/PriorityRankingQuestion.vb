Imports System.Xml

''' <summary>
''' A question whose responses rank answers: the first key of a response is the first choice, the
''' next the second, up to ResponseLimit. Each rank carries a weight (first rank heaviest by
''' default), and the results give every answer the sum of the weights of the ranks it got.
''' </summary>
Public Class PriorityRankingQuestion
    Inherits MultiChoiceQuestion

    Shared Sub New()
        MinWeight = 0
        MaxWeight = 100
    End Sub

    Public Sub New()
        MyBase.New()
        iaWeights = New Integer() {1}
    End Sub

    ''' <summary>How many answers a response ranks; changing it gives the ranks their default weights.</summary>
    Public Overrides Property ResponseLimit() As Integer
        Get
            Return MyBase.ResponseLimit
        End Get
        Set(ByVal value As Integer)
            MyBase.ResponseLimit = value
            Dim n As Integer = MyBase.ResponseLimit
            iaWeights = Enumerable.Range(0, n).Select(Function(i) DefaultWeight(i, n)).ToArray()
        End Set
    End Property

    ''' <summary>Default weight of a rank: n for the first of n ranks down to 1 for the last.</summary>
    Private Shared Function DefaultWeight(ByVal rank As Integer, ByVal count As Integer) As Integer
        Return Math.Max(MinWeight, Math.Min(MaxWeight, count - rank))
    End Function

    ''' <summary>The weight of the (0-based) rank, kept within MinWeight..MaxWeight.</summary>
    Public Property ResponseWeight(ByVal weightIndex As Integer) As Integer
        Get
            Return iaWeights(weightIndex)
        End Get
        Set(ByVal value As Integer)
            iaWeights(weightIndex) = Math.Max(MinWeight, Math.Min(MaxWeight, value))
            NotifyPropertyChanged("ResponseWeight")
        End Set
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.PriorityRanking
        End Get
    End Property
    Public Overrides Function GetResults() As TTResults
        Return GetResults(Nothing)
    End Function
    ''' <summary>One result an answer, counting the weights of the ranks the valid responses gave it.</summary>
    Public Overrides Function GetResults(ByVal oList As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Dim results As TTResults = MyBase.GetResults(oList)
        For Each r As TTResult In results.Results
            r.Count = 0
        Next
        For Each resp As TTResponse In GetRestrictedResponseSet(oList)
            If resp.Invalid OrElse resp.Response Is Nothing Then Continue For
            For rank As Integer = 0 To Math.Min(resp.Response.Length, iaWeights.Length) - 1
                Dim n As Integer = KeyNumber(resp.Response(rank))
                If n >= 1 AndAlso n <= results.Results.Count Then results.Results(n - 1).Count += iaWeights(rank)
            Next
        Next
        Return results
    End Function
    ''' <summary>The weights, one a rank.</summary>
    Public iaWeights As Integer()

    ''' <summary>Reads the question; its weights are read from the file (or follow the response limit).</summary>
    Public Overrides Sub Load(ByVal srData As System.Xml.XmlReader)
        iaWeights = New Integer() {}
        MyBase.Load(srData)
        If iaWeights.Length <> MyBase.ResponseLimit Then ResponseLimit = MyBase.ResponseLimit
    End Sub
    ''' <summary>Takes the &lt;ResponseWeights&gt; section; others go to the base.</summary>
    Public Overrides Function LoadChild(ByVal srData As System.Xml.XmlReader) As Boolean
        srData.MoveToContent()
        If srData.LocalName = XMLTags.kResponseWeights Then
            LoadWeights(srData)
            Return True
        End If
        Return MyBase.LoadChild(srData)
    End Function
    ''' <summary>Reads &lt;ResponseWeights&gt; (reader on it): one &lt;Weight&gt; a rank.</summary>
    Public Sub LoadWeights(ByVal srData As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(srData)
        iaWeights = x.Elements(XMLTags.kWeight).Select(Function(e) Math.Max(MinWeight, Math.Min(MaxWeight, XmlConvert.ToInt32(e.Value)))).ToArray()
    End Sub
    ''' <summary>The highest weight a rank may have.</summary>
    Public Shared MaxWeight As Integer
    ''' <summary>The lowest weight a rank may have.</summary>
    Public Shared MinWeight As Integer
    ''' <summary>After the base's sections (answers included): the &lt;ResponseWeights&gt;.</summary>
    Public Overrides Sub SaveChildren(ByRef xWriter As XmlWriter, ByVal bQuestionList As Boolean)
        MyBase.SaveChildren(xWriter, bQuestionList)
        SaveWeights(xWriter)
    End Sub
    ''' <summary>&lt;ResponseWeights&gt; with one &lt;Weight&gt; a rank.</summary>
    Public Sub SaveWeights(ByRef xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kResponseWeights)
        For Each w As Integer In iaWeights
            xWriter.WriteElementString(XMLTags.kWeight, XmlConvert.ToString(w))
        Next
        xWriter.WriteEndElement()
    End Sub
End Class
