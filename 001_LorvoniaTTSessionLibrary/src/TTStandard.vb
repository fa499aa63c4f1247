Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTStandard
    Implements IEquatable(Of TTStandard)
    Public Shared AcademicBenchmarks As String
    Public Shared Custom As String
    Public Function Equals(ByVal p0 As System.Object) As System.Boolean
        Throw New NotImplementedException()
    End Function
    Public Function Equals(ByVal p0 As TTStandard) As System.Boolean Implements IEquatable(Of TTStandard).Equals
        Throw New NotImplementedException()
    End Function
    Public ID As String
    Public Shared Function op_Equality(ByVal p0 As TTStandard, ByVal p1 As TTStandard) As System.Boolean
        Throw New NotImplementedException()
    End Function
    Public Shared Function op_Inequality(ByVal p0 As TTStandard, ByVal p1 As TTStandard) As System.Boolean
        Throw New NotImplementedException()
    End Function
    Public Source As String
    Public State As String
    Public Text As String
End Class
