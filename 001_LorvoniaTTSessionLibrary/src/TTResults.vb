Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTResults
    Public Property CorrectValues() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Highest() As TTResult
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IsCaseSensitive() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Lowest() As TTResult
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Mean() As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Median() As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Offset() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property PageSize() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Participants() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Responders() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Responses() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Result(ByVal p0 As Integer) As TTResult
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Results() As List(Of TTResult)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property StandardDeviation() As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Title() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property TotalCorrect() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Variance() As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Private _highest As TTResult
    Private _lowest As TTResult
    Private _results As List(Of TTResult)
    Public Sub AddResult(ByVal p0 As String, ByVal p1 As TTResult)
        Throw New NotImplementedException()
    End Sub
    Public Sub CopyTo(ByVal p0 As TTResults)
        Throw New NotImplementedException()
    End Sub
    Public Shared EmptyResult As TTResult
    Public Function FromOffset(ByVal p0 As Integer, ByVal p1 As Integer) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function GenerateResultsFor(ByVal p0 As String(), ByVal p1 As Boolean) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function GetAnswers() As String()
        Throw New NotImplementedException()
    End Function
    Public Function GetCounts() As Double()
        Throw New NotImplementedException()
    End Function
    Public Sub InsertResult(ByVal p0 As String, ByVal p1 As TTResult, ByVal p2 As Integer)
        Throw New NotImplementedException()
    End Sub
    Public Sub InternalLoadOldFormat(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Shared Function Load(ByVal p0 As String) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function ResultByName(ByVal p0 As String) As TTResult
        Throw New NotImplementedException()
    End Function
    Public Function Save() As String
        Throw New NotImplementedException()
    End Function
    Public Function ShowTopResults(ByVal p0 As Integer, ByVal p1 As Boolean) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Sub SortByCount()
        Throw New NotImplementedException()
    End Sub
    Public Sub SortByName()
        Throw New NotImplementedException()
    End Sub
    Public Class CountSorter
        Implements IComparer(Of TTResult)
        Public Function Compare(ByVal p0 As TTResult, ByVal p1 As TTResult) As Integer Implements IComparer(Of TTResult).Compare
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class NameSorter
        Implements IComparer(Of TTResult)
        Public Function Compare(ByVal p0 As TTResult, ByVal p1 As TTResult) As Integer Implements IComparer(Of TTResult).Compare
            Throw New NotImplementedException()
        End Function
    End Class
End Class
