Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class SessionMerge
    Public ReadOnly Property CourseId() As Guid
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property MergedSession() As TTSession
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _courseId As Guid
    Private _merged As TTSession
    Private _sourceSessions As System.Collections.Generic.List(Of TTSession)
    Private _tempPath As String
    Public Function CreateMergedAttendancePolls(ByVal p0 As TTSession, ByVal p1 As TTSession) As System.Collections.Generic.List(Of TTAttendance)
        Throw New NotImplementedException()
    End Function
    Public Function FindFreeDeviceID(ByVal p0 As TTSession, ByVal p1 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Sub MergeResponderAttendancePolls(ByVal p0 As TTResponder, ByVal p1 As TTResponder, ByVal p2 As TTSession, ByVal p3 As System.Collections.Generic.List(Of TTAttendance))
        Throw New NotImplementedException()
    End Sub
    Public Overridable Function MergeSessions(ByVal p0 As String) As Boolean
        Throw New NotImplementedException()
    End Function
    Public takenDeviceIds As System.Collections.Generic.SortedList(Of String, Integer)
End Class
