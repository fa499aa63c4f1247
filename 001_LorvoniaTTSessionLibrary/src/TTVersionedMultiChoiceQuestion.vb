Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTVersionedMultiChoiceQuestion
    Inherits TTVersionedQuestion
    Public ReadOnly Property AnswerCount() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AnswerMap() As Integer()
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
    Public ReadOnly Property HasAdvancedPoints() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsGraded() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property IsRandomized() As Boolean
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property MCBase() As MultiChoiceQuestion
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property ResponseHistoryEntries(ByVal p0 As String) As System.Collections.Generic.IEnumerable(Of ResponseEntry)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _answerMap As Integer()
    Private _answers As System.Collections.Generic.List(Of TTAnswer)
    Private _reverseAnswerMap As Integer()
    Public Sub AddAnswer(ByVal p0 As TTAnswer)
        Throw New NotImplementedException()
    End Sub
    Public Function AddResponse(ByVal p0 As String, ByVal p1 As String, ByVal p2 As Date) As TTResponse
        Throw New NotImplementedException()
    End Function
    Public Function AnswerLookup(ByVal p0 As Integer) As TTAnswer
        Throw New NotImplementedException()
    End Function
    Public Function ConvertAnswer(ByVal p0 As String, ByVal p1 As Boolean) As String
        Throw New NotImplementedException()
    End Function
    Public Function ConvertResponseForVersion(ByVal p0 As String) As String
        Throw New NotImplementedException()
    End Function
    Public Function FindBaseAnswerIndex(ByVal p0 As TTAnswer) As Integer
        Throw New NotImplementedException()
    End Function
    Public Function GetBullet(ByVal p0 As TTAnswer) As String
        Throw New NotImplementedException()
    End Function
    Public Function GetQuestionHTML(ByVal p0 As Boolean) As String
        Throw New NotImplementedException()
    End Function
    Public Function GetResponseWareQuestionHTML(ByVal p0 As Boolean) As String
        Throw New NotImplementedException()
    End Function
    Public Function GetResults() As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function GetResults(ByVal p0 As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Throw New NotImplementedException()
    End Function
    Public Function HasCorrectAnswer(ByVal p0 As Integer) As Boolean
        Throw New NotImplementedException()
    End Function
    Public Sub MapAnswers(ByVal p0 As Integer())
        Throw New NotImplementedException()
    End Sub
    Public Sub MoveAnswer(ByVal p0 As Integer, ByVal p1 As Integer)
        Throw New NotImplementedException()
    End Sub
    Public multichoiceBase As MultiChoiceQuestion
    Public Sub RemoveAnswer(ByVal p0 As TTAnswer)
        Throw New NotImplementedException()
    End Sub
    Public Sub Save(ByRef p0 As XmlWriter)
        Throw New NotImplementedException()
    End Sub
End Class
