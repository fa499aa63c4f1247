Imports System.Xml

''' <summary>
''' A question of a type this library does not know. It keeps the type name it was read under
''' (and writes it back), takes responses as plain text and scores none of them.
''' </summary>
Public Class UnknownQuestion
    Inherits TTQuestion
    Public Overrides ReadOnly Property BaseQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.Unknown
        End Get
    End Property
    Public Overrides ReadOnly Property TPQuestionType() As TTQuestionType
        Get
            Return TTQuestionType.Unknown
        End Get
    End Property
    Private _nodeName As String = UNKNOWN
    Public Overrides Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As DateTime) As TTResponse
        Dim r As TTResponse = MyBase.AddResponse(deviceID, response, timeStamp)
        If r IsNot Nothing Then r.State = TTValueType.NoValue
        Return r
    End Function
    Public Overrides Function GetResults() As TTResults
        Return GetResults(Nothing)
    End Function
    ''' <summary>One result per distinct response text, none of them graded.</summary>
    Public Overrides Function GetResults(ByVal participants As System.Collections.Generic.ICollection(Of TTParticipant)) As TTResults
        Return ShortAnswerQuestion.TextResults(Me, participants, True, Nothing)
    End Function
    ''' <summary>An unknown question is not graded: every response is worth nothing.</summary>
    Public Overrides Function InternalScore(ByVal response As TTResponse) As Double
        response.State = TTValueType.NoValue
        Return 0.0
    End Function
    ''' <summary>Reads the question, remembering the type name it was stored under.</summary>
    Public Overrides Sub Load(ByVal reader As System.Xml.XmlReader)
        reader.MoveToContent()
        _nodeName = If(reader.GetAttribute(XMLTags.kQuestionType), UNKNOWN)
        MyBase.Load(reader)
    End Sub
    ''' <summary>Writes the question back under the type name it was read under.</summary>
    Public Overrides Sub Save(ByRef xWriter As System.Xml.XmlWriter, ByVal bQuestionList As Boolean)
        Dim doc As New XDocument()
        Dim w As XmlWriter = doc.CreateWriter()
        MyBase.Save(w, bQuestionList)
        w.Close()
        doc.Root.SetAttributeValue(XMLTags.kQuestionType, _nodeName)
        doc.Root.WriteTo(xWriter)
    End Sub
    Public Shared UNKNOWN As String = "Unknown"
End Class
