Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class M2MResponse
    Inherits TTResponse
    Public ReadOnly Property AnswerChanges() As String()
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Changes() As System.Collections.Generic.List(Of M2MResponse.M2MChange)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _current As M2MResponse.M2MChange
    Private _head As M2MResponse.M2MChange
    Private _last As M2MResponse.M2MChange
    Public Sub AddChange(ByVal p0 As Integer, ByVal p1 As Integer)
        Throw New NotImplementedException()
    End Sub
    Public dFade As Double
    Public Function ValueAtPeriod(ByVal p0 As Integer) As Double
        Throw New NotImplementedException()
    End Function
    Public Function ValueWithFade(ByVal p0 As M2MResponse.M2MChange, ByVal p1 As Integer) As Double
        Throw New NotImplementedException()
    End Function
    Public Class M2MChange
        Public ReadOnly Property NextChange() As M2MResponse.M2MChange
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property PrevChange() As M2MResponse.M2MChange
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Private _next As M2MResponse.M2MChange
        Private _prev As M2MResponse.M2MChange
        Public Sub CreateNext(ByVal p0 As Integer, ByVal p1 As Integer)
            Throw New NotImplementedException()
        End Sub
        Public Period As Integer
        Public Response As Integer
        Public Sub SetPrev(ByVal p0 As M2MResponse.M2MChange)
            Throw New NotImplementedException()
        End Sub
    End Class
End Class
