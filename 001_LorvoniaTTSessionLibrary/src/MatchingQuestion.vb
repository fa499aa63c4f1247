Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class MatchingQuestion
    Inherits MultiChoiceQuestion
    Public ReadOnly Property EmptyMatchText() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property IsGraded() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Match(ByVal p0 As Integer) As MatchingQuestion.MatchAnswer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property MatchCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Matches() As System.Collections.Generic.IEnumerable(Of MatchingQuestion.MatchAnswer)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property MaxPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides Property ResponseLimit() As Integer
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Integer)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private Shared _emptyMatchText As String
    Private _matches As System.Collections.Generic.List(Of MatchingQuestion.MatchAnswer)
    Public Overrides Function AddResponse(ByVal p0 As String, ByVal p1 As String, ByVal p2 As Date) As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Sub BuildHTMLMatching(ByVal p0 As System.Text.StringBuilder, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearMatches()
        Throw New NotImplementedException()
    End Sub
    Public Function DeleteMatch(ByVal p0 As Integer) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GenerateQuestionHTML(ByVal p0 As Boolean, ByVal p1 As TTAnswer()) As String
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GenerateResponseWareQuestionHTML(ByVal p0 As TTAnswer(), ByVal p1 As Boolean) As String
        Throw New NotImplementedException()
    End Function
    Public Function GetMatchBullet(ByVal p0 As Integer) As String
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetQuestionHTML(ByVal p0 As Boolean) As String
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults() As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults(ByVal p0 As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function InternalScore(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
    Public Overrides Sub Load(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Function LoadChild(ByVal p0 As System.Xml.XmlReader) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub LoadMatches(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public oResponseLock As System.Threading.Semaphore
    Public Overrides Sub Save(ByRef p0 As System.Xml.XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveMatches(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Function SetMatch(ByVal p0 As Integer, ByVal p1 As String, ByVal p2 As String, ByVal p3 As TTAnswer) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Class MatchAnswer
        Public Property Answer() As TTAnswer
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As TTAnswer)
                Throw New NotImplementedException()
            End Set
        End Property
        Public ReadOnly Property Files() As System.Collections.Generic.IEnumerable(Of String)
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public Property HTML() As String
            Get
                Throw New NotImplementedException()
            End Get
            Set(ByVal value As String)
                Throw New NotImplementedException()
            End Set
        End Property
        Public ReadOnly Property IsOverriden() As Boolean
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property Score() As Double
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
        Private _advScore As Double
        Private _answer As TTAnswer
        Private _files As System.Collections.Generic.List(Of String)
        Private _html As String
        Private _isOverridden As Boolean
        Private _parent As TTQuestion
        Private _text As String
        Public Sub AddFile(ByVal p0 As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub DeleteFile(ByVal p0 As String)
            Throw New NotImplementedException()
        End Sub
        Public Sub SetOverride(ByVal p0 As Double)
            Throw New NotImplementedException()
        End Sub
        Public Sub UnsetOverride()
            Throw New NotImplementedException()
        End Sub
    End Class
End Class
