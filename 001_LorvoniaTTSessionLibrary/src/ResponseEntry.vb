''' <summary>One earlier response of a device to a question, with its time.</summary>
Public Class ResponseEntry
    Public ReadOnly Response As String
    Public ReadOnly Time As Date
    Public Sub New(ByVal response As String, ByVal time As Date)
        Me.Response = response
        Me.Time = time
    End Sub
End Class
