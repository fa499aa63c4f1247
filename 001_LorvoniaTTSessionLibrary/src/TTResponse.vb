Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTResponse
    Implements IComparable(Of TTResponse)
    Public ReadOnly Property Answers(ByVal p0 As Boolean, ByVal p1 As Boolean, ByVal p2 As Boolean, ByVal p3 As Boolean) As String()
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Invalid() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property MultiChoiceAnswers() As System.Collections.Generic.List(Of TTAnswer)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Points() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property RawResponse() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overridable ReadOnly Property ReportResponse() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overridable Property Response() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overridable ReadOnly Property StoredResponse() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property VotingWeight() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _manualPoints As Boolean
    Private _points As Double
    Private _rawResponse As String
    Public AlreadyScored As Boolean
    Public Function CompareTo(ByVal p0 As TTResponse) As Integer Implements IComparable(Of TTResponse).CompareTo
        Throw New NotImplementedException()
    End Function
    Public GoodMatches As Integer
    Public myResponse As String
    Public Question As TTQuestion
    Public Sub Remove()
        Throw New NotImplementedException()
    End Sub
    Public Sub RemoveWithHistory()
        Throw New NotImplementedException()
    End Sub
    Public Responder As TTResponder
    Public Sub SetPoints(ByVal p0 As Double)
        Throw New NotImplementedException()
    End Sub
    Public State As TTValueType
    Public Time As Date
    Public Sub UnsetPoints(ByVal p0 As Double)
        Throw New NotImplementedException()
    End Sub
End Class
