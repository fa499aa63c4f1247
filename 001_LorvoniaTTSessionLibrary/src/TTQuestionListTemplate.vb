Imports System.Xml
Imports System.Xml.Linq
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

''' <summary>
''' The defaults for questions added from a template (TTSession.AddQuestionFromTemplate): the
''' question type as outside tools name it, the number of questions and of choices, the countdown
''' and the fonts. Kept under QuestionListTemplate; other default settings go into Properties.
''' </summary>
Public Class TTQuestionListTemplate
    Public Enum TTExternalQuestionType
        Unknown
        MultipleChoice
        MultipleResponse
        TrueFalse
        ShortAnswer
        Essay
        Matching
        NumericResponse
    End Enum

    Private _questionType As TTExternalQuestionType = TTExternalQuestionType.MultipleChoice
    Private _numberOfQuestions As Integer
    Private _numberOfChoices As Integer = 4
    Private _countdownTimer As Integer
    Private _fonts As New SortedList(Of String, String)
    Private _properties As New SortedList(Of String, String)

    Private Shared ReadOnly FontTags As String() = {XMLTags.kQuestionFont, XMLTags.kQuestionFontSize, XMLTags.kAnswerFont, XMLTags.kAnswerFontSize,
        XMLTags.kRationaleFont, XMLTags.kRationaleFontSize, XMLTags.kNarrativeFont, XMLTags.kNarrativeFontSize, XMLTags.kStandardFont, XMLTags.kStandardFontSize}

    Public Property QuestionType() As TTExternalQuestionType
        Get
            Return _questionType
        End Get
        Set(ByVal value As TTExternalQuestionType)
            _questionType = value
        End Set
    End Property
    Public Property NumberOfQuestions() As Integer
        Get
            Return _numberOfQuestions
        End Get
        Set(ByVal value As Integer)
            _numberOfQuestions = value
        End Set
    End Property
    ''' <summary>Answers a multiple-choice/-response question gets (a true/false question has two).</summary>
    Public Property NumberOfChoices() As Integer
        Get
            Return If(_questionType = TTExternalQuestionType.TrueFalse, 2, _numberOfChoices)
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then Throw New ArgumentOutOfRangeException("value")
            _numberOfChoices = value
        End Set
    End Property
    ''' <summary>Countdown of a new question in seconds (0: none).</summary>
    Public Property CountdownTimer() As Integer
        Get
            Return _countdownTimer
        End Get
        Set(ByVal value As Integer)
            _countdownTimer = value
        End Set
    End Property
    ''' <summary>Font settings by tag (QuestionFont, QuestionFontSize, AnswerFont, ...).</summary>
    Public Property Font(ByVal tag As String) As String
        Get
            Return If(_fonts.ContainsKey(tag), _fonts(tag), "")
        End Get
        Set(ByVal value As String)
            If Array.IndexOf(FontTags, tag) < 0 Then Throw New ArgumentException("Not a font setting: " & tag)
            _fonts(tag) = value
        End Set
    End Property
    ''' <summary>Any other default setting, by name.</summary>
    Public Property [Property](ByVal name As String) As String
        Get
            Return If(_properties.ContainsKey(name), _properties(name), "")
        End Get
        Set(ByVal value As String)
            _properties(name) = value
        End Set
    End Property

    ''' <summary>The library's question type for an outside one (TrueFalse and MultipleChoice are single-response).</summary>
    Public Shared Function ToQuestionType(ByVal externalType As TTExternalQuestionType) As TTQuestionType
        Select Case externalType
            Case TTExternalQuestionType.MultipleChoice, TTExternalQuestionType.TrueFalse : Return TTQuestionType.SingleResponse
            Case TTExternalQuestionType.MultipleResponse : Return TTQuestionType.MultiResponse
            Case TTExternalQuestionType.ShortAnswer : Return TTQuestionType.ShortAnswer
            Case TTExternalQuestionType.Essay : Return TTQuestionType.Essay
            Case TTExternalQuestionType.Matching : Return TTQuestionType.Matching
            Case TTExternalQuestionType.NumericResponse : Return TTQuestionType.Numeric
            Case Else : Return TTQuestionType.Unknown
        End Select
    End Function

    Public Sub Save(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kQuestionListTemplate)
        xWriter.WriteElementString(XMLTags.kQuestionType, _questionType.ToString())
        xWriter.WriteElementString(XMLTags.kNumberOfQuestions, XmlConvert.ToString(_numberOfQuestions))
        xWriter.WriteElementString(XMLTags.kNumberOfChoices, XmlConvert.ToString(_numberOfChoices))
        xWriter.WriteElementString(XMLTags.kCountdownTimer, XmlConvert.ToString(_countdownTimer))
        For Each kv As KeyValuePair(Of String, String) In _fonts
            xWriter.WriteElementString(kv.Key, kv.Value)
        Next
        xWriter.WriteStartElement(XMLTags.kProperties)
        For Each kv As KeyValuePair(Of String, String) In _properties
            xWriter.WriteStartElement(XMLTags.kMetadata)
            xWriter.WriteAttributeString(XMLTags.kKey, kv.Key)
            xWriter.WriteAttributeString(XMLTags.kValue, kv.Value)
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Reads a QuestionListTemplate element (reader on its start tag, left after its end).</summary>
    Public Sub Load(ByVal reader As XmlReader)
        reader.MoveToContent()
        Dim x As XElement = CType(XNode.ReadFrom(reader), XElement)
        _fonts.Clear()
        _properties.Clear()
        For Each e As XElement In x.Elements()
            Dim n As String = e.Name.LocalName
            If n = XMLTags.kQuestionType Then
                _questionType = CType([Enum].Parse(GetType(TTExternalQuestionType), e.Value), TTExternalQuestionType)
            ElseIf n = XMLTags.kNumberOfQuestions Then
                _numberOfQuestions = XmlConvert.ToInt32(e.Value)
            ElseIf n = XMLTags.kNumberOfChoices Then
                _numberOfChoices = XmlConvert.ToInt32(e.Value)
            ElseIf n = XMLTags.kCountdownTimer Then
                _countdownTimer = XmlConvert.ToInt32(e.Value)
            ElseIf Array.IndexOf(FontTags, n) >= 0 Then
                _fonts(n) = e.Value
            ElseIf n = XMLTags.kProperties Then
                For Each p As XElement In e.Elements(XMLTags.kMetadata)
                    _properties(CStr(p.Attribute(XMLTags.kKey))) = CStr(p.Attribute(XMLTags.kValue))
                Next
            End If
        Next
    End Sub
End Class
