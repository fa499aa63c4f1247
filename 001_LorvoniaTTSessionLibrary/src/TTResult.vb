Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTResult
    Public Property Bullet() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Key() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Name() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property SecondaryName() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property ValueType() As TTValueType
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTValueType)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Count As Double
    Public PointResponses As List(Of PointResponse)
    Public Class TTResultComparer
        Implements IComparer(Of TTResult)
        Public Function Compare(ByVal p0 As TTResult, ByVal p1 As TTResult) As Integer Implements IComparer(Of TTResult).Compare
            Throw New NotImplementedException()
        End Function
    End Class
End Class
