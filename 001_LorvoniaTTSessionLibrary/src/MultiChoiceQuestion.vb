Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class MultiChoiceQuestion
    Inherits TTQuestion
    Public Property AllOrNothingScoring() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property AllowDuplicates() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property AnswerCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Answers() As System.Collections.Generic.IEnumerable(Of TTAnswer)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Answers(ByVal p0 As Integer) As TTAnswer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Property BulletStyle() As TTBulletStyle
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTBulletStyle)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Shared ReadOnly Property EmptyAnswerText() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides Property FirstResponseOnly() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property GroupName() As String
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As String)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property HasAdvancedPoints() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property HighestResponse() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property IsGraded() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsRandomized() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overrides ReadOnly Property MaxPoints() As Double
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property MCBase() As MultiChoiceQuestion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public Overridable Property ResponseLimit() As Integer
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
    Public Property TrueFalse() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Public ReadOnly Property Valid() As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _allOrNothingScoring As Boolean
    Private _answers As System.Collections.Generic.List(Of TTAnswer)
    Private Shared _bulletLowerAlpha As String()
    Private Shared _bulletLowerRoman As String()
    Private Shared _bulletNormal As String()
    Private Shared _bulletUpperAlpha As String()
    Private Shared _bulletUpperRoman As String()
    Private Shared _emptyAnswerText As String
    Private _highestResponse As Integer
    Private _responseLimit As Integer
    Private _ResponseLock As Semaphore
    Public Function AddAnswer(ByVal p0 As String) As TTAnswer
        Throw New NotImplementedException()
    End Function
    Public Function AddAnswer(ByVal p0 As String, ByVal p1 As TTValueType) As TTAnswer
        Throw New NotImplementedException()
    End Function
    Public Function AddAnswer(ByVal p0 As String, ByVal p1 As TTValueType, ByVal p2 As Double) As TTAnswer
        Throw New NotImplementedException()
    End Function
    Public Function AddAnswer(ByVal p0 As TTAnswer) As TTAnswer
        Throw New NotImplementedException()
    End Function
    Public Overridable Function AddResponse(ByVal p0 As String, ByVal p1 As String, ByVal p2 As Date) As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Function AddSingleResponse(ByVal p0 As String, ByVal p1 As String, ByVal p2 As Date) As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Overrides Sub AddToParticipantList()
        Throw New NotImplementedException()
    End Sub
    Public Function AnswerLookup(ByVal p0 As Integer) As TTAnswer
        Throw New NotImplementedException()
    End Function
    Public Sub BuildHTMLAnswerTable(ByVal p0 As System.Text.StringBuilder, ByVal p1 As TTAnswer(), ByVal p2 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub ClearAnswers()
        Throw New NotImplementedException()
    End Sub
    Public Overridable Function GenerateQuestionHTML(ByVal p0 As Boolean, ByVal p1 As TTAnswer()) As String
        Throw New NotImplementedException()
    End Function
    Public Overridable Function GenerateResponseWareQuestionHTML(ByVal p0 As TTAnswer(), ByVal p1 As Boolean) As String
        Throw New NotImplementedException()
    End Function
    Public Function GetBullet(ByVal p0 As Integer) As String
        Throw New NotImplementedException()
    End Function
    Public Function GetBullet(ByVal p0 As TTAnswer) As String
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetQuestionHTML(ByVal p0 As Boolean) As String
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResponseWareQuestionHTML(ByVal p0 As Boolean) As String
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults() As TTResults
        Throw New NotImplementedException()
    End Function
    Public Overrides Function GetResults(ByVal p0 As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function HasCorrectAnswer(ByVal p0 As Integer) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Overrides Function InternalScore(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
    Public Overrides Sub Load(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Sub LoadAnswers(ByVal p0 As System.Xml.XmlReader)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Function LoadChild(ByVal p0 As System.Xml.XmlReader) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Overrides Function LoadFiles(ByVal p0 As System.Xml.XmlReader) As System.Collections.Generic.List(Of String)
        Throw New NotImplementedException()
    End Function
    Public Sub MoveAnswer(ByVal p0 As Integer, ByVal p1 As Integer)
        Throw New NotImplementedException()
    End Sub
    Public Sub RemoveAnswer(ByVal p0 As Integer)
        Throw New NotImplementedException()
    End Sub
    Public Sub RemoveAnswer(ByVal p0 As TTAnswer)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Sub Save(ByRef p0 As System.Xml.XmlWriter, ByVal p1 As Boolean)
        Throw New NotImplementedException()
    End Sub
    Public Sub SaveAnswers(ByRef p0 As System.Xml.XmlWriter)
        Throw New NotImplementedException()
    End Sub
    Public Overrides Sub Score()
        Throw New NotImplementedException()
    End Sub
    Public Function ScoreSingle(ByVal p0 As TTResponse) As Double
        Throw New NotImplementedException()
    End Function
    Public Sub SetAnswers(ByVal p0 As String())
        Throw New NotImplementedException()
    End Sub
    Public Function VerifyResponse(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
End Class
