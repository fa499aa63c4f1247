Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTWager
    Public Overridable ReadOnly Property Name() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property Text() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overridable Property Wager(ByVal p0 As String) As Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Private _question As TTQuestion
    Private _wagerXML As String
    Public Overridable Sub DeleteWager(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Overridable Sub Load(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Shared Function LoadWager(ByVal p0 As System.Xml.XmlReader) As TTWager
        Throw New NotImplementedException()
    End Function
    Public Overridable Sub Save(ByVal p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Overridable Function Score(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
    Public Sub SetQuestion(ByVal p0 As TTQuestion)
        Throw New NotImplementedException()
    End Sub
    Public Shared UNKNOWN_WAGER_NAME As String
End Class
