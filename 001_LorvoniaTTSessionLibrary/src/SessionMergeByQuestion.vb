Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class SessionMergeByQuestion
    Inherits SessionMerge
    Public Sub MergeParticipants()
        Throw New NotImplementedException()
    End Sub
    Public Overrides Function MergeSessions(ByVal p0 As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Function PrepareQuestionList() As System.Collections.Generic.List(Of System.Collections.Generic.List(Of TTQuestion))
        Throw New NotImplementedException()
    End Function
End Class
