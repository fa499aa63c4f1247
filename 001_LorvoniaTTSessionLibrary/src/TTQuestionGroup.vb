Imports System.Xml
Imports System.Xml.Linq

''' <summary>
''' A group of the session's questions that share a content file, a message and files. Saved as
''' QuestionGroup (attribute GUID) with Name, Message, ContentFile, Files/File and
''' Questions/Question (attribute GUID: the questions are found again in the session on load).
''' </summary>
Public Class TTQuestionGroup
    Private _id As Guid = Guid.NewGuid()
    Private _name As String = ""
    Private _message As String = ""
    Private _contentFile As String = ""

    Public Sub New()
        Me.New(Nothing)
    End Sub

    Public Sub New(ByVal session As TTSession)
        _Session = session
        _files = New List(Of String)
        _questions = New List(Of TTQuestion)
    End Sub

    Public Property ContentFile() As String
        Get
            Return _contentFile
        End Get
        Set(ByVal value As String)
            _contentFile = If(value, "")
        End Set
    End Property
    Public ReadOnly Property Files() As System.Collections.Generic.IEnumerable(Of String)
        Get
            Return _files
        End Get
    End Property
    Public Property ID() As System.Guid
        Get
            Return _id
        End Get
        Set(ByVal value As System.Guid)
            _id = value
        End Set
    End Property
    Public Property Message() As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = If(value, "")
        End Set
    End Property
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = If(value, "")
        End Set
    End Property
    Public ReadOnly Property QuestionCount() As Integer
        Get
            Return CurrentQuestions().Count
        End Get
    End Property
    Private _files As System.Collections.Generic.List(Of String)
    Private _questions As System.Collections.Generic.List(Of TTQuestion)
    Private _Session As TTSession
    ''' <summary>Questions named in the file that the session did not hold (kept so a save keeps them).</summary>
    Private ReadOnly _unresolvedIDs As New List(Of Guid)

    ''' <summary>Adds a file once (paths compared without case).</summary>
    Public Sub AddFile(ByVal path As String)
        If Not _files.Contains(path, StringComparer.OrdinalIgnoreCase) Then _files.Add(path)
    End Sub

    ''' <summary>Adds a question to the group once and makes the group the question's Group.</summary>
    Friend Sub AddQuestion(ByVal question As TTQuestion)
        If question Is Nothing Then Return
        If Not _questions.Contains(question) Then _questions.Add(question)
        question.Group = Me
    End Sub

    ''' <summary>Takes a question out of the group (it then has no Group).</summary>
    Friend Sub RemoveQuestion(ByVal question As TTQuestion)
        If question Is Nothing Then Return
        _questions.Remove(question)
        If question.Group Is Me Then question.Group = Nothing
    End Sub

    ''' <summary>
    ''' The group's questions, brought in line with its session: a session question whose Group is
    ''' this group belongs to it, one whose Group is another (or none) does not.
    ''' </summary>
    Private Function CurrentQuestions() As List(Of TTQuestion)
        If _Session IsNot Nothing Then
            For Each q As TTQuestion In _Session.Questions
                If q.Group Is Me AndAlso Not _questions.Contains(q) Then _questions.Add(q)
            Next
            _questions.RemoveAll(Function(q) q.Group IsNot Me)
        End If
        Return _questions
    End Function

    ''' <summary>Reads a QuestionGroup element (reader on its start tag, left after its end tag).</summary>
    Public Sub Load(ByVal reader As System.Xml.XmlReader)
        reader.MoveToContent()
        Dim g As String = reader.GetAttribute(XMLTags.kGUID)
        If Not String.IsNullOrEmpty(g) Then _id = New Guid(g)
        If reader.IsEmptyElement Then
            reader.Read()
            Return
        End If
        reader.Read()
        Do While reader.MoveToContent() <> XmlNodeType.EndElement
            If reader.NodeType = XmlNodeType.Element Then
                If Not LoadChild(reader) Then reader.Skip()
            Else
                reader.Read()
            End If
        Loop
        reader.ReadEndElement()
    End Sub

    ''' <summary>Reads one child of the group (reader on its start tag); False when it is not the group's.</summary>
    Public Function LoadChild(ByVal reader As System.Xml.XmlReader) As Boolean
        Select Case reader.LocalName
            Case XMLTags.kName : _name = reader.ReadElementContentAsString()
            Case XMLTags.kMessage : _message = reader.ReadElementContentAsString()
            Case XMLTags.kContentFile : _contentFile = reader.ReadElementContentAsString()
            Case XMLTags.kFiles : LoadFiles(reader)
            Case XMLTags.kQuestions : LoadQuestions(reader)
            Case Else : Return False
        End Select
        Return True
    End Function

    Public Sub LoadFiles(ByVal reader As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        _files.Clear()
        For Each f As XElement In x.Elements(XMLTags.kFile)
            AddFile(f.Value)
        Next
    End Sub

    ''' <summary>
    ''' Reads the group's question references and takes those questions from the session; the ones
    ''' it cannot find there (or without a session) are kept by GUID and saved again.
    ''' </summary>
    Public Sub LoadQuestions(ByVal reader As System.Xml.XmlReader)
        Dim x As XElement = XMLMethods.ReadElement(reader)
        _questions.Clear()
        _unresolvedIDs.Clear()
        For Each e As XElement In x.Elements(XMLTags.kQuestion)
            Dim id As New Guid(CStr(e.Attribute(XMLTags.kGUID)))
            Dim q As TTQuestion = If(_Session Is Nothing, Nothing, _Session.FindQuestionByID(id))
            If q Is Nothing Then _unresolvedIDs.Add(id) Else AddQuestion(q)
        Next
    End Sub

    Public Sub Save(ByRef xWriter As System.Xml.XmlWriter, Optional ByVal bQuestionList As Boolean = False)
        xWriter.WriteStartElement(XMLTags.kQuestionGroup)
        xWriter.WriteAttributeString(XMLTags.kGUID, _id.ToString())
        SaveChildren(xWriter, bQuestionList)
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>Writes the group's children (the same for a session and a question list).</summary>
    Public Sub SaveChildren(ByRef xWriter As System.Xml.XmlWriter, Optional ByVal bQuestionList As Boolean = False)
        xWriter.WriteElementString(XMLTags.kName, _name)
        xWriter.WriteElementString(XMLTags.kMessage, _message)
        xWriter.WriteElementString(XMLTags.kContentFile, _contentFile)
        SaveFiles(xWriter)
        SaveQuestions(xWriter)
    End Sub

    Public Sub SaveFiles(ByVal xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kFiles)
        For Each f As String In _files
            xWriter.WriteElementString(XMLTags.kFile, f)
        Next
        xWriter.WriteEndElement()
    End Sub

    Public Sub SaveQuestions(ByVal xWriter As System.Xml.XmlWriter)
        xWriter.WriteStartElement(XMLTags.kQuestions)
        For Each id As Guid In CurrentQuestions().Select(Function(q) q.GUID).Concat(_unresolvedIDs)
            xWriter.WriteStartElement(XMLTags.kQuestion)
            xWriter.WriteAttributeString(XMLTags.kGUID, id.ToString())
            xWriter.WriteEndElement()
        Next
        xWriter.WriteEndElement()
    End Sub
End Class
