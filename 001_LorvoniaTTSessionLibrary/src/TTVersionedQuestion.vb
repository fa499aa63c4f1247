Imports System.Xml
Imports System.Drawing
Imports System.Text
Imports System.Threading
Imports System.IO

''' <summary>
''' A question as it stands in one version of a session: the session's (base) question seen through
''' the version. Responses and results go to and come from the base question; results are those
''' of the version's participants. Create gives the kind of versioned question the base needs.
''' </summary>
Public Class TTVersionedQuestion

    ''' <summary>A versioned question whose Base (and Version) are set afterwards.</summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal oBase As TTQuestion, ByVal oVersion As TTVersion)
        Base = oBase
        _version = oVersion
    End Sub

    ''' <summary>A versioned question for the base question: a multiple-choice one for a MultiChoiceQuestion.</summary>
    Public Shared Function Create(ByVal oBase As TTQuestion, ByVal oVersion As TTVersion) As TTVersionedQuestion
        If TypeOf oBase Is MultiChoiceQuestion Then Return New TTVersionedMultiChoiceQuestion(oBase, oVersion)
        Return New TTVersionedQuestion(oBase, oVersion)
    End Function

    ''' <summary>The session's question this one shows.</summary>
    Public Overridable Property Base() As TTQuestion
        Get
            Return _base
        End Get
        Set(ByVal value As TTQuestion)
            _base = value
        End Set
    End Property
    Public Property Version() As TTVersion
        Get
            Return _version
        End Get
        Set(ByVal value As TTVersion)
            _version = value
        End Set
    End Property
    Public Overridable ReadOnly Property IsGraded() As Boolean
        Get
            Return Base.IsGraded
        End Get
    End Property
    Public Overridable ReadOnly Property ResponseHistoryEntries(ByVal sDeviceID As String) As IEnumerable(Of ResponseEntry)
        Get
            Return Base.ResponseHistoryEntries(sDeviceID)
        End Get
    End Property
    Private _base As TTQuestion
    Private _version As TTVersion

    ''' <summary>A response given in this version; it is stored on the base question.</summary>
    Public Overridable Function AddResponse(ByVal deviceID As String, ByVal response As String, ByVal timeStamp As Date) As TTResponse
        Return Base.AddResponse(deviceID, response, timeStamp)
    End Function
    ''' <summary>The results of the version's participants (all responses without a version).</summary>
    Public Overridable Function GetResults() As TTResults
        If _version Is Nothing Then Return GetResults(Nothing)
        Return GetResults(New List(Of TTParticipant)(_version.Participants))
    End Function
    Public Overridable Function GetResults(ByVal oList As ICollection(Of TTParticipant)) As TTResults
        Return Base.GetResults(oList)
    End Function
    Public Overridable Function GetQuestionHTML(ByVal showCorrectAnswer As Boolean) As String
        Return Base.GetQuestionHTML(showCorrectAnswer)
    End Function
    Public Overridable Function GetResponseWareQuestionHTML(ByVal showCorrectAnswer As Boolean) As String
        Return Base.GetResponseWareQuestionHTML(showCorrectAnswer)
    End Function

    ''' <summary>Writes &lt;Question ID="base question's GUID"/&gt;.</summary>
    Public Overridable Sub Save(ByRef xWriter As XmlWriter)
        xWriter.WriteStartElement(XMLTags.kVersionQuestion)
        xWriter.WriteAttributeString(XMLTags.kQuestionID, Base.GUID.ToString())
        xWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Reads what Save wrote (reader on the &lt;Question&gt; element; left after it): the versioned
    ''' question of the version's session question with that ID, with its answer order (AnswerMap)
    ''' for a multiple-choice question; Nothing when the session has no such question.
    ''' </summary>
    Public Shared Function Load(ByVal srData As XmlReader, ByVal oVersion As TTVersion) As TTVersionedQuestion
        srData.MoveToContent()
        Dim x As XElement = CType(XNode.ReadFrom(srData), XElement)
        Dim sID As String = CStr(x.Attribute(XMLTags.kQuestionID))
        If String.IsNullOrEmpty(sID) OrElse oVersion Is Nothing OrElse oVersion.BaseSession Is Nothing Then Return Nothing
        Dim oBase As TTQuestion = oVersion.BaseSession.FindQuestionByID(New System.Guid(sID))
        If oBase Is Nothing Then Return Nothing
        Dim vq As TTVersionedQuestion = Create(oBase, oVersion)
        Dim map As XElement = x.Element(XMLTags.kAnswerMap)
        If map IsNot Nothing AndAlso map.Value <> "" AndAlso TypeOf vq Is TTVersionedMultiChoiceQuestion Then
            DirectCast(vq, TTVersionedMultiChoiceQuestion).MapAnswers(map.Value.Split(","c).Select(Function(s) XmlConvert.ToInt32(s)).ToArray())
        End If
        Return vq
    End Function
End Class
