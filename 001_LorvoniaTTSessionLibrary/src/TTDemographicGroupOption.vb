Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTDemographicGroupOption
    Public ReadOnly Property Demographic() As TTDemographic
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property IsSelected() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Name() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Participants() As System.Collections.Generic.List(Of TTParticipant)
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Collections.Generic.List(Of TTParticipant))
            Throw New NotImplementedException()
        End Set
    End Property
    Private _demographic As TTDemographic
    Private _isSelected As Boolean
    Private _name As String
    Private _participants As System.Collections.Generic.List(Of TTParticipant)
    Public Function ToString() As String
        Throw New NotImplementedException()
    End Function
End Class
