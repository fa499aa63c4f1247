''' <summary>
''' Holds one answer's tally for TTResults: display name, lookup key, bullet, secondary name, value
''' type, count and the point responses behind it. The strings start empty and the value type starts
''' as NoValue, so a fresh result has no Nothing text.
''' </summary>
Public Class TTResult
    Private _name As String = ""
    Private _key As String = ""
    Private _bullet As String = ""
    Private _secondaryName As String = ""
    Private _valueType As TTValueType = TTValueType.NoValue

    Public Sub New()
        ' Every constructor passes through here, so a new result always has a list to add point
        ' responses to.
        PointResponses = New List(Of PointResponse)
    End Sub

    Public Sub New(ByVal sName As String, ByVal dCount As Double)
        Me.New()
        Name = sName
        ' The key starts as the name; TTResults.InsertResult overwrites it with the key the result
        ' is stored under.
        Key = sName
        Count = dCount
    End Sub

    Public Property Bullet() As String
        Get
            Return _bullet
        End Get
        Set(ByVal value As String)
            _bullet = value
        End Set
    End Property
    Public Property Key() As String
        Get
            Return _key
        End Get
        Set(ByVal value As String)
            _key = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Public Property SecondaryName() As String
        Get
            Return _secondaryName
        End Get
        Set(ByVal value As String)
            _secondaryName = value
        End Set
    End Property
    Public Property ValueType() As TTValueType
        Get
            Return _valueType
        End Get
        Set(ByVal value As TTValueType)
            _valueType = value
        End Set
    End Property
    Public Count As Double
    Public PointResponses As List(Of PointResponse)

    ''' <summary>Orders results by count, lowest first; equal counts by name.</summary>
    Public Class TTResultComparer
        Implements IComparer(Of TTResult)
        Public Function Compare(ByVal x As TTResult, ByVal y As TTResult) As Integer Implements IComparer(Of TTResult).Compare
            If x Is y Then Return 0
            ' Nothing sorts first here, the reverse of TTResults.CountSorter.
            If x Is Nothing Then Return -1
            If y Is Nothing Then Return 1
            Dim c As Integer = x.Count.CompareTo(y.Count)
            If c <> 0 Then Return c
            ' Equal counts fall back to a culture-aware name order, e.g. two results of count 3
            ' named "b" and "a" put "a" first.
            Return String.Compare(x.Name, y.Name, StringComparison.CurrentCulture)
        End Function
    End Class
End Class
