Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class SessionMergeByParticipants
    Inherits SessionMerge
    Public Overrides Function MergeSessions(ByVal p0 As String) As Boolean
        Throw New NotImplementedException()
    End Function
End Class
