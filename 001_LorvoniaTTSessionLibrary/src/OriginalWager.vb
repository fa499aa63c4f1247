Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class OriginalWager
    Inherits TTWager
    Public Overrides ReadOnly Property Name() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides Property Wager(ByVal p0 As String) As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Private _points As System.Collections.Generic.SortedList(Of String, Double)
    Private _wagers As System.Collections.Generic.SortedList(Of String, Double)
    Public Overrides Sub DeleteWager(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Sub Load(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadWagers(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Shared ORIGINAL_WAGER_NAME As String
    Public Overrides Sub Save(ByVal p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Function Score(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
End Class
