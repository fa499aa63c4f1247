Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTAttendance
    Public ReadOnly Property Absentees() As System.Collections.Generic.List(Of TTParticipant)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Attendees() As System.Collections.Generic.List(Of TTParticipant)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property DidAttend(ByVal p0 As String) As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Id() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _Id As String
    Private _parent As TTSession
    Public Sub Cancel()
        Throw New NotImplementedException()
    End Sub
    Public Function ClosePolling() As Boolean
        Throw New NotImplementedException()
    End Function
    Public EndTime As Date
    Public Sub Load(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Name As String
    Public Sub Save(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public StartTime As Date
End Class
