''' <summary>
''' A learning standard a question is aligned to: its ID within its Source (a standards provider
''' such as AcademicBenchmarks, or Custom), the State it belongs to and its Text. Two standards
''' are the same standard when Source and ID match (case-insensitively).
''' </summary>
Public Class TTStandard
    Implements IEquatable(Of TTStandard)
    Public Shared AcademicBenchmarks As String = "AcademicBenchmarks"
    Public Shared Custom As String = "Custom"
    Public Overrides Function Equals(ByVal obj As System.Object) As System.Boolean
        Return Equals(TryCast(obj, TTStandard))
    End Function
    Public Overloads Function Equals(ByVal other As TTStandard) As System.Boolean Implements IEquatable(Of TTStandard).Equals
        If other Is Nothing Then Return False
        Return String.Equals(If(Source, ""), If(other.Source, ""), StringComparison.OrdinalIgnoreCase) AndAlso
               String.Equals(If(ID, ""), If(other.ID, ""), StringComparison.OrdinalIgnoreCase)
    End Function
    Public Overrides Function GetHashCode() As Integer
        Return StringComparer.OrdinalIgnoreCase.GetHashCode(If(Source, "")) Xor StringComparer.OrdinalIgnoreCase.GetHashCode(If(ID, ""))
    End Function
    Public ID As String
    Public Shared Operator =(ByVal first As TTStandard, ByVal second As TTStandard) As System.Boolean
        If first Is Nothing Then Return second Is Nothing
        Return first.Equals(second)
    End Operator
    Public Shared Operator <>(ByVal first As TTStandard, ByVal second As TTStandard) As System.Boolean
        Return Not (first = second)
    End Operator
    Public Source As String
    Public State As String
    Public Text As String
End Class
