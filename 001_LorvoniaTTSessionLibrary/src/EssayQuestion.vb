' Scores an essay all-or-nothing on whether any text was given. Answers are trimmed as they are
' added; InternalScore then awards CorrectValue to a non-blank one and marks a blank one
' Incorrect. Results group identical texts through ShortAnswerQuestion.TextResults. CorrectValue
' is kept in an Essay child element, which SaveChildren writes after the base question's children
' and LoadChild recognizes by name.
Imports System.Xml

''' <summary>
''' A question answered with an essay. Any essay that is not blank earns CorrectValue points; the
''' instructor may then set points by hand (TTResponse.SetPoints).
''' </summary>
Public Class EssayQuestion
    Inherits TTQuestion
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.Essay
        End Get
    End Property
    ''' <summary>The points an answered essay earns.</summary>
    Public Property CorrectValue() As Double
        Get
            Return _correctValue
        End Get
        Set(ByVal value As Double)
            _correctValue = value
        End Set
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.Essay
        End Get
    End Property
    Private _correctValue As Double
    ''' <summary>An answered essay earns CorrectValue.</summary>
    Public Overrides ReadOnly Property MaxPoints() As Double
        Get
            ' A negative CorrectValue gives a MaxPoints of 0.
            Return Math.Max(0, _correctValue)
        End Get
    End Property
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        ' Trimming on entry turns Nothing or whitespace-only answers into "", and removes
        ' surrounding spaces before identical texts are grouped.
        Return MyBase.AddResponse(deviceID, If(response, "").Trim(), timeStamp)
    End Function
    Public Overrides Function GetResults() As TTResults
        Return GetResults(Nothing)
    End Function
    ''' <summary>One result per distinct essay text; blank essays count as not answered.</summary>
    Public Overrides Function GetResults(ByVal participants As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        ' The predicate can test Length alone because AddResponse has already trimmed each answer.
        Return ShortAnswerQuestion.TextResults(Me, participants, True, Function(s) s.Length > 0)
    End Function
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        Dim answered As Boolean = Not String.IsNullOrWhiteSpace(response.Response)
        ' A blank essay is Incorrect and scores 0, not NoValue.
        response.State = If(answered, TTValueType.Correct, TTValueType.Incorrect)
        Return If(answered, _correctValue, 0.0)
    End Function
    Public Overrides Function LoadChild(ByVal reader As XmlReader) As Boolean
        ' Other child elements go to the base class, so the Essay element may appear in any
        ' position among them.
        If reader.LocalName <> XMLTags.kEssay Then Return MyBase.LoadChild(reader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        ' A missing attribute falls back to "0". XmlConvert reads the invariant form that
        ' SaveChildren writes with XmlConvert.ToString, and a malformed value throws
        ' FormatException.
        _correctValue = XmlConvert.ToDouble(If(CStr(x.Attribute(XMLTags.kCorrectValue)), "0"))
        Return True
    End Function
    Public Overrides Sub SaveChildren(ByRef xWriter As XmlWriter, ByVal bQuestionList As Boolean)
        MyBase.SaveChildren(xWriter, bQuestionList)
        xWriter.WriteStartElement(XMLTags.kEssay)
        xWriter.WriteAttributeString(XMLTags.kCorrectValue, XmlConvert.ToString(_correctValue))
        xWriter.WriteEndElement()
    End Sub
End Class
