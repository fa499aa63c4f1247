''' <summary>
''' A moment-to-moment response: the chain of a device's changes of value, each from a period on.
''' A value holds until the next change; with dFade above 0 it fades toward 0 by that share each
''' period after its change.
''' </summary>
Public Class M2MResponse
    Inherits TTResponse
    ''' <summary>The changes as "period:value" texts, oldest first.</summary>
    Public ReadOnly Property AnswerChanges() As String()
        Get
            Return Changes.Select(Function(c) c.Period.ToString(Globalization.CultureInfo.InvariantCulture) & ":" & c.Response.ToString(Globalization.CultureInfo.InvariantCulture)).ToArray()
        End Get
    End Property
    Public ReadOnly Property Changes() As System.Collections.Generic.List(Of M2MResponse.M2MChange)
        Get
            Dim list As New List(Of M2MChange)
            Dim c As M2MChange = _head
            While c IsNot Nothing
                list.Add(c)
                c = c.NextChange
            End While
            Return list
        End Get
    End Property
    Private _current As M2MResponse.M2MChange
    Private _head As M2MResponse.M2MChange
    Private _last As M2MResponse.M2MChange
    ''' <summary>
    ''' Records that the value became response at period. A change in the last change's period
    ''' replaces it; changes must come in period order.
    ''' </summary>
    Public Sub AddChange(ByVal response As Integer, ByVal period As Integer)
        If _head Is Nothing Then
            _head = New M2MChange(period, response)
            _last = _head
            _current = _head
        ElseIf period = _last.Period Then
            _last.Response = response
        Else
            _last.CreateNext(response, period)
            _last = _last.NextChange
        End If
    End Sub
    Public dFade As Double
    ''' <summary>The value at a period (0 before the first change).</summary>
    Public Function ValueAtPeriod(ByVal period As Integer) As Double
        If _head Is Nothing OrElse period < _head.Period Then Return 0.0
        ' Walk from the last place looked at: periods are mostly asked in order.
        If _current Is Nothing OrElse _current.Period > period Then _current = _head
        While _current.NextChange IsNot Nothing AndAlso _current.NextChange.Period <= period
            _current = _current.NextChange
        End While
        Return ValueWithFade(_current, period)
    End Function
    ''' <summary>The change's value at a later period, faded by dFade per period since the change.</summary>
    Public Function ValueWithFade(ByVal oCurrent As M2MResponse.M2MChange, ByVal period As Integer) As Double
        If oCurrent Is Nothing Then Return 0.0
        If dFade <= 0 OrElse period <= oCurrent.Period Then Return oCurrent.Response
        Return oCurrent.Response * Math.Pow(1 - Math.Min(dFade, 1.0), period - oCurrent.Period)
    End Function
    ''' <summary>One change in the chain.</summary>
    Public Class M2MChange
        Public Sub New(ByVal period As Integer, ByVal response As Integer)
            Me.Period = period
            Me.Response = response
        End Sub
        Public ReadOnly Property NextChange() As M2MResponse.M2MChange
            Get
                Return _next
            End Get
        End Property
        Public ReadOnly Property PrevChange() As M2MResponse.M2MChange
            Get
                Return _prev
            End Get
        End Property
        Private _next As M2MResponse.M2MChange
        Private _prev As M2MResponse.M2MChange
        ''' <summary>Links a new change after this one.</summary>
        Public Sub CreateNext(ByVal response As Integer, ByVal period As Integer)
            Dim n As New M2MChange(period, response)
            n._next = _next
            If _next IsNot Nothing Then _next.SetPrev(n)
            n.SetPrev(Me)
            _next = n
        End Sub
        Public Period As Integer
        Public Response As Integer
        Public Sub SetPrev(ByVal prev As M2MResponse.M2MChange)
            _prev = prev
        End Sub
    End Class
End Class
