Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTQuestionGroup
    Public Property ContentFile() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Files() As System.Collections.Generic.IEnumerable(Of String)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property ID() As System.Guid
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Guid)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Message() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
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
    Public ReadOnly Property QuestionCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _files As System.Collections.Generic.List(Of String)
    Private _questions As System.Collections.Generic.List(Of TTQuestion)
    Private _Session As TTSession
    Public Sub AddFile(ByVal p0 As String)
        Throw New NotImplementedException()
    End Sub
    Public Sub Load(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Function LoadChild(ByVal p0 As System.Xml.XmlReader) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub LoadFiles(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadQuestions(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub Save(ByRef p0 As System.Xml.XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveChildren(ByRef p0 As System.Xml.XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveFiles(ByVal p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveQuestions(ByVal p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
End Class
