Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class SessionMergeByQuestionAndParticipant
    Inherits SessionMergeByQuestion
    Public Sub MergeParticipants(ByVal p0 As System.Collections.Generic.SortedList(Of String, TTResponder), ByVal p1 As System.Collections.Generic.SortedList(Of String, TTResponder))
        Throw New NotImplementedException()
    End Sub
    Public Overrides Function MergeSessions(ByVal p0 As String) As Boolean
        Throw New NotImplementedException()
    End Function
End Class
