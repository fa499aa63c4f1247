Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class QuestionTypeCounts
    Public ReadOnly Property Accepted() As System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AllAccepted() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property AllSkipped() As Integer
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property Skipped() As System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Public ReadOnly Property SkippedNumbers(ByVal p0 As TTQuestionType) As String
        Get
            Throw New NotImplementedException()
        End Get
    End Property
    Private _accepted As System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
    Private _questionCount As Integer
    Private _skipped As System.Collections.Generic.SortedList(Of TTQuestionType, Integer)
    Private _skippedNumbers As System.Collections.Generic.SortedList(Of TTQuestionType, String)
    Public Sub AddAccepted(ByVal p0 As TTQuestionType)
        Throw New NotImplementedException()
    End Sub
    Public Sub AddSkipped(ByVal p0 As TTQuestionType)
        Throw New NotImplementedException()
    End Sub
End Class
