Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class NumericResponseQuestion
    Inherits TTQuestion
    Public Property AcceptableValue() As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property IsGraded() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property MaximumValue() As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overrides ReadOnly Property MaxPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property MinimumValue() As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property NumericValueType() As NumericResponseValueType
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As NumericResponseValueType)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _acceptableValue As Double
    Private _maximumValue As Double
    Private _minimumValue As Double
    Private _numericValueType As NumericResponseValueType
    Public Overrides Function AddResponse(ByVal p0 As String, ByVal p1 As String, ByVal p2 As DateTime) As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Function GetKeywordValue(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
    Public Function GetMatchCount(ByVal p0 As TTResults) As Integer
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetNewResponseObject() As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults() As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults(ByVal p0 As ICollection(Of TTParticipant)) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function InternalScore(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
    Public Overrides Sub Load(ByVal p0 As XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Sub Save(ByRef p0 As XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SetAnswers(ByVal p0 As String())
        Throw New NotImplementedException()
    End Sub
End Class
