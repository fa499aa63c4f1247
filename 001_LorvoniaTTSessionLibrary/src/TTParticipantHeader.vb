Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTParticipantHeader
    Public ReadOnly Property Choice(ByVal p0 As Integer) As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ChoiceCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property DisplayName() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Group() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IsHidden() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property IsReadOnly() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Standard() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Team() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _choices As System.Collections.Generic.List(Of String)
    Private _group As Boolean
    Private _standard As Boolean
    Private _team As Boolean
    Public Sub AddChoice(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Shared Function LookupDisplayHeader(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Name As String
End Class
