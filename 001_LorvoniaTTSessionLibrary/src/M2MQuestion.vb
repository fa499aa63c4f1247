Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class M2MQuestion
    Inherits TTQuestion
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HighestPeriod() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IsLegacy() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property LegacyData() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property M2MResponses(ByVal p0 As String) As M2MResponse
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property PeriodLength() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Tags() As Generic.IEnumerable(Of M2MQuestion.M2MTag)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _loaded As Boolean
    Private _periodLength As Integer
    Private _tags As Generic.List(Of M2MQuestion.M2MTag)
    Public Function AddResponse(ByVal p0 As String, ByVal p1 As String, ByVal p2 As Date) As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Sub AddTag(ByVal p0 As String, ByVal p1 As Integer)
        Throw New NotImplementedException()
    End Sub
    Public Sub CalcResults()
        Throw New NotImplementedException()
    End Sub
    Public Function FindTag(ByVal p0 As Integer) As M2MQuestion.M2MTag
        Throw New NotImplementedException()
    End Function
    Public Function FindTag(ByVal p0 As String) As M2MQuestion.M2MTag
        Throw New NotImplementedException()
    End Function
    Public Function GetM2MResults() As Generic.List(Of Double)
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults() As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults(ByVal p0 As Generic.ICollection(Of TTParticipant)) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function InternalScore(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
    Public Overrides Sub Load(ByVal p0 As Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Function LoadChild(ByVal p0 As Xml.XmlReader) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub LoadM2MHistory(ByVal p0 As Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Shared M2M_VALID_RESPONSES As String
    Public PeriodCount As Integer
    Public Sub RemoveTag(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Results As Generic.List(Of Double)
    Public Sub RunningResults()
        Throw New NotImplementedException()
    End Sub
    Public Overrides Sub Save(ByRef p0 As Xml.XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveM2MHistory(ByRef p0 As Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Class M2MTag
        Public Description As String
        Public Name As String
        Public Period As Integer
    End Class
End Class
