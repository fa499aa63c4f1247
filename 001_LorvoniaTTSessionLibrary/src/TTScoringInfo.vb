Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

Public Class TTScoringInfo
    Public Property Correct() As System.Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property Incorrect() As System.Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property KeywordValue() As System.Double
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Double)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property KeywordValueType() As TTValueType
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As TTValueType)
            Throw New NotImplementedException()
        End Set
    End Property
    Public Property SpeedScoring() As System.Boolean
        Get
            Throw New NotImplementedException()
        End Get
        Set(ByVal value As System.Boolean)
            Throw New NotImplementedException()
        End Set
    End Property
    Private _correct As Double
    Private _incorrect As Double
    Private _keywordValue As Double
    Private _keywordValueType As TTValueType
    Private _question As TTQuestion
    Private _speedscoring As Boolean
End Class
