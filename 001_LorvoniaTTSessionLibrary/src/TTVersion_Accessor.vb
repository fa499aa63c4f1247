' Gives test code access to the members of the TTVersion type by reflection, without calling that
' type directly. A single shared PrivateType identifies the target type, and each instance wraps
' one target object in a PrivateObject, either through the constructor or through AttachShadow.
' Every property and method packs its arguments into a parameter-type array and an argument array.
' It then calls Invoke on the wrapped object with the target member's name, using get_ and set_
' names for property accessors, and DirectCasts the returned Object to the declared type. The
' members under Fields read and write the target's fields by name instead.
Imports System.Reflection
Imports System.Xml
Imports Microsoft.VisualStudio.TestTools.UnitTesting

''' <summary>
''' Shadowing names the type this wrapper stands for; on the members below, the number after the @
''' equals that member's parameter count, so get_Questions@1 pairs with the one-argument indexer and
''' AddQuestionLimited@3 with the three-argument method.
''' </summary>
<Shadowing("Lorvonia.TTSessionLibrary.TTVersion")>
Public Class TTVersion_Accessor
    Inherits BaseShadow
    Implements ITTQuestionList_Accessor

    ''' <summary>
    ''' Shared by all instances and set once by the shared constructor, which runs before
    ''' AttachShadow or ShadowedType can read it.
    ''' </summary>
    Protected Shared m_privateType As PrivateType

    Shared Sub New()
        ' The target type is located by assembly display name plus full type name, so that
        ' assembly must resolve under exactly this identity when the class is first touched;
        ' otherwise the shared constructor fails and the class cannot be used.
        m_privateType = New PrivateType("TTSessionLibrary, Version=8.9.2.12, Culture=neutral, PublicKeyToken=null", "Lorvonia.TTSessionLibrary.TTVersion")
    End Sub

    ''' <summary>
    ''' The PrivateObject is kept by the base class as m_privateObject, and every member below
    ''' dispatches through it, so it must wrap a TTVersion instance for the named members to be
    ''' found.
    ''' </summary>
    Public Sub New(ByVal o As PrivateObject)
        MyBase.New(o)
    End Sub

    Public Shared ReadOnly Property ShadowedType() As PrivateType
        Get
            Return m_privateType
        End Get
    End Property

    ''' <summary>
    ''' Binds the raw object to the shared PrivateType, so member lookups are made against TTVersion
    ''' rather than against whatever runtime type the object has.
    ''' </summary>
    Public Shared Function AttachShadow(ByVal o As Object) As TTVersion_Accessor
        Return New TTVersion_Accessor(New PrivateObject(o, m_privateType))
    End Function

#Region "Properties"

    <Shadowing("VersionName")>
    Public ReadOnly Property Text() As String Implements ITTQuestionList_Accessor.Text
        <Shadowing("get_VersionName@0")>
        Get
            ' An empty parameter-type array selects the parameterless overload, and the empty
            ' argument array passes nothing; every no-argument member below repeats this pattern.
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' DirectCast performs no conversion, so the Object returned by Invoke must already be
            ' a String or Nothing, otherwise an InvalidCastException is raised.
            Return DirectCast(m_privateObject.Invoke("get_VersionName", paramTypes, args), String)
        End Get
    End Property

    <Shadowing("AveragePerformanceScore")>
    Public ReadOnly Property AveragePerformanceScore() As Double
        <Shadowing("get_AveragePerformanceScore@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' For the Double properties the boxed result must be exactly a Double; a boxed Integer
            ' or Single from the target would make this unboxing cast fail instead of being
            ' widened.
            Return DirectCast(m_privateObject.Invoke("get_AveragePerformanceScore", paramTypes, args), Double)
        End Get
    End Property

    <Shadowing("AverageCalculatedScore")>
    Public ReadOnly Property AverageCalculatedScore() As Double
        <Shadowing("get_AverageCalculatedScore@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_AverageCalculatedScore", paramTypes, args), Double)
        End Get
    End Property

    <Shadowing("AverageScore")>
    Public ReadOnly Property AverageScore() As Double Implements ITTQuestionList_Accessor.AverageScore
        <Shadowing("get_AverageScore@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_AverageScore", paramTypes, args), Double)
        End Get
    End Property

    <Shadowing("PerformancePoints")>
    Public ReadOnly Property PerformancePoints() As Double
        <Shadowing("get_PerformancePoints@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_PerformancePoints", paramTypes, args), Double)
        End Get
    End Property

    <Shadowing("CalculatedPoints")>
    Public ReadOnly Property CalculatedPoints() As Double
        <Shadowing("get_CalculatedPoints@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_CalculatedPoints", paramTypes, args), Double)
        End Get
    End Property

    <Shadowing("AverageResponseCountPerResponder")>
    Public ReadOnly Property AverageResponseCountPerResponder() As Double
        <Shadowing("get_AverageResponseCountPerResponder@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_AverageResponseCountPerResponder", paramTypes, args), Double)
        End Get
    End Property

    <Shadowing("HighestResponseCount")>
    Public ReadOnly Property HighestResponseCount() As Double
        <Shadowing("get_HighestResponseCount@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_HighestResponseCount", paramTypes, args), Double)
        End Get
    End Property

    <Shadowing("Responders")>
    Public ReadOnly Property Responders() As IEnumerable(Of TTResponder)
        <Shadowing("get_Responders@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            ' The cast checks the returned object against IEnumerable(Of TTResponder) at run time,
            ' so any list or array of TTResponder passes, and the reference the target returns is
            ' handed back as is.
            Return DirectCast(m_privateObject.Invoke("get_Responders", paramTypes, args), IEnumerable(Of TTResponder))
        End Get
    End Property

#End Region

#Region "Participants"

    ''' <summary>
    ''' Reachable only through ITTQuestionList_Accessor.Participant; it shares the target name
    ''' get_Participants with the String-keyed overload below, and only the Integer entry in
    ''' paramTypes decides which target overload Invoke picks.
    ''' </summary>
    <Shadowing("get_Participants@1")>
    Private ReadOnly Property Participant(ByVal index As Integer) As TTParticipant Implements ITTQuestionList_Accessor.Participant
        Get
            ' New Type(0) {} declares an array whose upper bound is 0, that is one element, so
            ' exactly one parameter is matched; New Type(1) and New Type(2) further down give two
            ' and three slots.
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Integer)
            args(0) = index
            Return DirectCast(m_privateObject.Invoke("get_Participants", paramTypes, args), TTParticipant)
        End Get
    End Property

    ''' <summary>
    ''' Same target name as the index overload; putting GetType(String) in paramTypes routes the
    ''' call to the target's String-parameter get_Participants instead.
    ''' </summary>
    <Shadowing("get_Participants@1")>
    Private ReadOnly Property Participant(ByVal deviceID As String) As TTParticipant Implements ITTQuestionList_Accessor.Participant
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = deviceID
            Return DirectCast(m_privateObject.Invoke("get_Participants", paramTypes, args), TTParticipant)
        End Get
    End Property

    <Shadowing("Participants")>
    Public ReadOnly Property Participants() As IEnumerable(Of TTParticipant) Implements ITTQuestionList_Accessor.Participants
        <Shadowing("get_Participants@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_Participants", paramTypes, args), IEnumerable(Of TTParticipant))
        End Get
    End Property

    <Shadowing("ParticipantCount")>
    Public ReadOnly Property ParticipantCount() As Integer Implements ITTQuestionList_Accessor.ParticipantCount
        <Shadowing("get_ParticipantCount@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_ParticipantCount", paramTypes, args), Integer)
        End Get
    End Property

    <Shadowing("ActiveParticipants")>
    Public ReadOnly Property ActiveParticipants() As IEnumerable(Of TTParticipant) Implements ITTQuestionList_Accessor.ActiveParticipants
        <Shadowing("get_ActiveParticipants@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_ActiveParticipants", paramTypes, args), IEnumerable(Of TTParticipant))
        End Get
    End Property

    <Shadowing("ActiveParticipantsCount")>
    Public ReadOnly Property ActiveParticipantsCount() As Integer Implements ITTQuestionList_Accessor.ActiveParticipantsCount
        <Shadowing("get_ActiveParticipantsCount@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_ActiveParticipantsCount", paramTypes, args), Integer)
        End Get
    End Property

#End Region

    <Shadowing("BaseSession")>
    Public ReadOnly Property BaseSession() As TTSession Implements ITTQuestionList_Accessor.BaseSession
        <Shadowing("get_BaseSession@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_BaseSession", paramTypes, args), TTSession)
        End Get
    End Property

    <Shadowing("IsMasterList")>
    Public ReadOnly Property IsMasterList() As Boolean Implements ITTQuestionList_Accessor.IsMasterList
        <Shadowing("get_IsMasterList@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_IsMasterList", paramTypes, args), Boolean)
        End Get
    End Property

#Region "Questions"

    ''' <summary>
    ''' Both AddQuestion overloads share one target name; the type placed in paramTypes(0),
    ''' TTQuestion here and TTVersionedQuestion below, selects the matching target overload, so each
    ''' entry must match the parameter its wrapper declares.
    ''' </summary>
    <Shadowing("AddQuestion@1")>
    Public Function AddQuestion(ByVal question As TTQuestion) As TTVersionedQuestion
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(TTQuestion)
        args(0) = question
        Return DirectCast(m_privateObject.Invoke("AddQuestion", paramTypes, args), TTVersionedQuestion)
    End Function

    <Shadowing("AddQuestionLimited@3")>
    Public Function AddQuestionLimited(ByVal question As TTQuestion, ByVal max As Integer, ByVal session As TTSession) As TTVersionedQuestion
        ' Three slots, with types and arguments filled at matching positions 0 to 2; the order
        ' must follow the target's signature of TTQuestion, Integer, TTSession or no method will
        ' match.
        Dim paramTypes As Type() = New Type(2) {}
        Dim args As Object() = New Object(2) {}
        paramTypes(0) = GetType(TTQuestion)
        paramTypes(1) = GetType(Integer)
        paramTypes(2) = GetType(TTSession)
        args(0) = question
        args(1) = max
        args(2) = session
        Return DirectCast(m_privateObject.Invoke("AddQuestionLimited", paramTypes, args), TTVersionedQuestion)
    End Function

    <Shadowing("AddQuestion@1")>
    Public Function AddQuestion(ByVal oVersionedQuestion As TTVersionedQuestion) As TTVersionedQuestion
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(TTVersionedQuestion)
        args(0) = oVersionedQuestion
        Return DirectCast(m_privateObject.Invoke("AddQuestion", paramTypes, args), TTVersionedQuestion)
    End Function

    <Shadowing("Questions")>
    Public ReadOnly Property Questions() As IEnumerable(Of TTVersionedQuestion)
        <Shadowing("get_Questions@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_Questions", paramTypes, args), IEnumerable(Of TTVersionedQuestion))
        End Get
    End Property

    ''' <summary>
    ''' Indexed counterpart of Questions, invoking the one-parameter get_Questions with an Integer
    ''' position.
    ''' </summary>
    <Shadowing("Questions")>
    Public ReadOnly Property Questions(ByVal index As Integer) As TTVersionedQuestion
        <Shadowing("get_Questions@1")>
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Integer)
            args(0) = index
            Return DirectCast(m_privateObject.Invoke("get_Questions", paramTypes, args), TTVersionedQuestion)
        End Get
    End Property

    <Shadowing("QuestionCount")>
    Public ReadOnly Property QuestionCount() As Integer Implements ITTQuestionList_Accessor.QuestionCount
        <Shadowing("get_QuestionCount@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_QuestionCount", paramTypes, args), Integer)
        End Get
    End Property

    ''' <summary>
    ''' This overload calls the one-parameter get_QuestionCount with a TTQuestionType, whereas
    ''' QuestionCountByType below calls a differently named target getter, get_QuestionCountByType,
    ''' with the same kind of argument.
    ''' </summary>
    <Shadowing("get_QuestionCount@1")>
    Public ReadOnly Property QuestionCount(ByVal questionType As TTQuestionType) As Integer Implements ITTQuestionList_Accessor.QuestionCount
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(TTQuestionType)
            args(0) = questionType
            Return DirectCast(m_privateObject.Invoke("get_QuestionCount", paramTypes, args), Integer)
        End Get
    End Property

    <Shadowing("get_QuestionCountByType@1")>
    Public ReadOnly Property QuestionCountByType(ByVal oType As TTQuestionType) As Integer
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(TTQuestionType)
            args(0) = oType
            Return DirectCast(m_privateObject.Invoke("get_QuestionCountByType", paramTypes, args), Integer)
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' The reader goes straight to the target's Load; the wrapper itself neither moves nor closes
    ''' it, so its position afterwards is whatever the target leaves.
    ''' </summary>
    <Shadowing("Load@1")>
    Public Sub Load(ByVal srData As XmlReader)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        m_privateObject.Invoke("Load", paramTypes, args)
    End Sub

    <Shadowing("LoadQuestion@1")>
    Public Sub LoadQuestion(ByVal srData As XmlReader)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        m_privateObject.Invoke("LoadQuestion", paramTypes, args)
    End Sub

    <Shadowing("LoadQuestionList@1")>
    Public Sub LoadQuestionList(ByVal srData As XmlReader)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(XmlReader)
        args(0) = srData
        m_privateObject.Invoke("LoadQuestionList", paramTypes, args)
    End Sub

    ''' <summary>
    ''' xWriter is ByRef to mirror a ByRef parameter on the target's Save.
    ''' </summary>
    <Shadowing("Save@1")>
    Public Sub Save(ByRef xWriter As XmlWriter)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        ' MakeByRefType turns XmlWriter into XmlWriter&, which is what a ByRef target parameter is
        ' declared as; a plain GetType(XmlWriter) would not match that signature.
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(XmlWriter))
        args(0) = xWriter
        m_privateObject.Invoke("Save", paramTypes, args)
        ' Reflection writes a ByRef argument back into the args array, so copying args(0) after
        ' Invoke carries any writer the target assigned back to the caller; if the target leaves
        ' it alone, the same writer comes back.
        xWriter = DirectCast(args(0), XmlWriter)
    End Sub

    <Shadowing("SaveQuestions@1")>
    Public Sub SaveQuestions(ByRef xWriter As XmlWriter)
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(XmlWriter))
        args(0) = xWriter
        m_privateObject.Invoke("SaveQuestions", paramTypes, args)
        ' Same write-back as Save, applied after the target's SaveQuestions.
        xWriter = DirectCast(args(0), XmlWriter)
    End Sub

    <Shadowing("HasResponses")>
    Public ReadOnly Property HasResponses() As Boolean Implements ITTQuestionList_Accessor.HasResponses
        <Shadowing("get_HasResponses@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_HasResponses", paramTypes, args), Boolean)
        End Get
    End Property

    <Shadowing("QuestionListType")>
    Public ReadOnly Property QuestionListType() As ITTQuestionList.TTQuestionListType Implements ITTQuestionList_Accessor.QuestionListType
        <Shadowing("get_QuestionListType@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_QuestionListType", paramTypes, args), ITTQuestionList.TTQuestionListType)
        End Get
    End Property

    ''' <summary>
    ''' Reachable only through ITTQuestionList_Accessor.Questions; it calls the target's
    ''' get_TTQuestion and yields ITTQuestion items, unlike the public Questions property, which
    ''' calls get_Questions and yields TTVersionedQuestion.
    ''' </summary>
    <Shadowing("TTQuestion")>
    Private ReadOnly Property InterfaceQuestions() As IEnumerable(Of ITTQuestion) Implements ITTQuestionList_Accessor.Questions
        <Shadowing("get_TTQuestion@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_TTQuestion", paramTypes, args), IEnumerable(Of ITTQuestion))
        End Get
    End Property

    ''' <summary>
    ''' Both InterfaceQuestion overloads implement the interface's Item and call the one-parameter
    ''' get_TTQuestion; the Integer or String in paramTypes picks between lookup by position and
    ''' lookup by key.
    ''' </summary>
    <Shadowing("TTQuestion")>
    Private ReadOnly Property InterfaceQuestion(ByVal index As Integer) As ITTQuestion Implements ITTQuestionList_Accessor.Item
        <Shadowing("get_TTQuestion@1")>
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Integer)
            args(0) = index
            Return DirectCast(m_privateObject.Invoke("get_TTQuestion", paramTypes, args), ITTQuestion)
        End Get
    End Property

    <Shadowing("TTQuestion")>
    Private ReadOnly Property InterfaceQuestion(ByVal key As String) As ITTQuestion Implements ITTQuestionList_Accessor.Item
        <Shadowing("get_TTQuestion@1")>
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = key
            Return DirectCast(m_privateObject.Invoke("get_TTQuestion", paramTypes, args), ITTQuestion)
        End Get
    End Property

    ''' <summary>
    ''' paramTypes declares the interface type ITTQuestion, so the lookup matches a target parameter
    ''' declared as that interface rather than as a concrete question class.
    ''' </summary>
    <Shadowing("ContainsQuestion@1")>
    Public Function ContainsQuestion(ByVal question As ITTQuestion) As Boolean Implements ITTQuestionList_Accessor.ContainsQuestion
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(ITTQuestion)
        args(0) = question
        Return DirectCast(m_privateObject.Invoke("ContainsQuestion", paramTypes, args), Boolean)
    End Function

    ''' <summary>
    ''' Invoked with empty arrays, so the parameterless MakeDirty is called and any result it has is
    ''' discarded.
    ''' </summary>
    <Shadowing("MakeDirty@0")>
    Public Sub MakeDirty() Implements ITTQuestionList_Accessor.MakeDirty
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        m_privateObject.Invoke("MakeDirty", paramTypes, args)
    End Sub

    ''' <summary>
    ''' Takes a TTQuestion rather than a TTVersionedQuestion and returns the target's Integer
    ''' unchanged, including whatever it returns for a question not in the list.
    ''' </summary>
    <Shadowing("IndexOf@1")>
    Public Function IndexOf(ByVal question As TTQuestion) As Integer
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = GetType(TTQuestion)
        args(0) = question
        Return DirectCast(m_privateObject.Invoke("IndexOf", paramTypes, args), Integer)
    End Function

    ''' <summary>
    ''' originalIndex goes in slot 0 and newIndex in slot 1; both are Integer, so a swap would still
    ''' match the signature but move a different question, and nothing in the types catches it.
    ''' </summary>
    <Shadowing("MoveQuestion@2")>
    Public Sub MoveQuestion(ByVal originalIndex As Integer, ByVal newIndex As Integer) Implements ITTQuestionList_Accessor.MoveQuestion
        Dim paramTypes As Type() = New Type(1) {}
        Dim args As Object() = New Object(1) {}
        paramTypes(0) = GetType(Integer)
        paramTypes(1) = GetType(Integer)
        args(0) = originalIndex
        args(1) = newIndex
        m_privateObject.Invoke("MoveQuestion", paramTypes, args)
    End Sub

    ''' <summary>
    ''' Same ordering concern with two Booleans: slot 0 is doQuestions and slot 1 is doAnswers, and
    ''' the Boolean result is returned without interpretation.
    ''' </summary>
    <Shadowing("Randomize@2")>
    Public Function Randomize(ByVal doQuestions As Boolean, ByVal doAnswers As Boolean) As Boolean
        Dim paramTypes As Type() = New Type(1) {}
        Dim args As Object() = New Object(1) {}
        paramTypes(0) = GetType(Boolean)
        paramTypes(1) = GetType(Boolean)
        args(0) = doQuestions
        args(1) = doAnswers
        Return DirectCast(m_privateObject.Invoke("Randomize", paramTypes, args), Boolean)
    End Function

#End Region

#Region "Demographic Methods"

    ''' <summary>
    ''' The cast requires the target to return exactly a List(Of TTDemographic), not merely some
    ''' other collection of demographics.
    ''' </summary>
    <Shadowing("BuildDemographics@0")>
    Public Function BuildDemographics() As List(Of TTDemographic) Implements ITTQuestionList_Accessor.BuildDemographics
        Dim paramTypes As Type() = New Type() {}
        Dim args As Object() = New Object() {}
        Return DirectCast(m_privateObject.Invoke("BuildDemographics", paramTypes, args), List(Of TTDemographic))
    End Function

    ''' <summary>
    ''' The list is passed ByRef, typed through MakeByRefType, so the target may fill the given list
    ''' or replace it; after the call oList refers to whatever args(0) then holds.
    ''' </summary>
    <Shadowing("GetDemographicsFromParticipantList@1")>
    Public Sub GetDemographicsFromParticipantList(ByRef oList As List(Of TTDemographic))
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(List(Of TTDemographic)))
        args(0) = oList
        m_privateObject.Invoke("GetDemographicsFromParticipantList", paramTypes, args)
        oList = DirectCast(args(0), List(Of TTDemographic))
    End Sub

    <Shadowing("GetDemographicsFromQuestions@1")>
    Public Sub GetDemographicsFromQuestions(ByRef oList As List(Of TTDemographic))
        Dim paramTypes As Type() = New Type(0) {}
        Dim args As Object() = New Object(0) {}
        paramTypes(0) = BaseShadow.MakeByRefType(GetType(List(Of TTDemographic)))
        args(0) = oList
        m_privateObject.Invoke("GetDemographicsFromQuestions", paramTypes, args)
        oList = DirectCast(args(0), List(Of TTDemographic))
    End Sub

#End Region

#Region "Narratives"

    ''' <summary>
    ''' Both Narratives overloads implement the interface's Narratives; this one returns a single
    ''' TTNarrative from the one-parameter getter, and the parameterless one below returns the whole
    ''' list.
    ''' </summary>
    <Shadowing("get_Narratives@1")>
    Public ReadOnly Property Narratives(ByVal index As Integer) As TTNarrative Implements ITTQuestionList_Accessor.Narratives
        Get
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(Integer)
            args(0) = index
            Return DirectCast(m_privateObject.Invoke("get_Narratives", paramTypes, args), TTNarrative)
        End Get
    End Property

    <Shadowing("Narratives")>
    Public ReadOnly Property Narratives() As List(Of TTNarrative) Implements ITTQuestionList_Accessor.Narratives
        <Shadowing("get_Narratives@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_Narratives", paramTypes, args), List(Of TTNarrative))
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The only read-write member dispatched through Invoke: the getter calls get_Code with no
    ''' arguments and the setter calls set_Code with one String.
    ''' </summary>
    <Shadowing("Code")>
    Public Property Code() As String
        <Shadowing("get_Code@0")>
        Get
            Dim paramTypes As Type() = New Type() {}
            Dim args As Object() = New Object() {}
            Return DirectCast(m_privateObject.Invoke("get_Code", paramTypes, args), String)
        End Get
        <Shadowing("set_Code@1")>
        Set(ByVal value As String)
            ' The new value is passed through as set_Code's single argument, Nothing included.
            Dim paramTypes As Type() = New Type(0) {}
            Dim args As Object() = New Object(0) {}
            paramTypes(0) = GetType(String)
            args(0) = value
            m_privateObject.Invoke("set_Code", paramTypes, args)
        End Set
    End Property

#Region "Fields"

    ''' <summary>
    ''' The Fields region skips properties and methods and reads or writes the target's fields
    ''' directly by name with GetField and SetField, so any logic in the target's own accessors does
    ''' not run.
    ''' </summary>
    <Shadowing("_Session")>
    Public Property _Session() As TTSession
        Get
            ' The raw field value is cast straight to TTSession with no shadow wrapping.
            Return DirectCast(m_privateObject.GetField("_Session"), TTSession)
        End Get
        Set(ByVal value As TTSession)
            m_privateObject.SetField("_Session", value)
        End Set
    End Property

    <Shadowing("_questions")>
    Public Property _questions() As List(Of TTVersionedQuestion)
        Get
            ' GetField returns the field's raw value typed as Object.
            Dim fieldValue As Object = m_privateObject.GetField("_questions")
            Dim fieldType As Type = GetType(List(Of TTVersionedQuestion))
            ' When the declared field type is itself a shadow class, its shared AttachShadow is
            ' found by reflection and called with the raw value so the caller receives a wrapper;
            ' otherwise the raw value is returned as is.
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs As Object() = New Object(0) {}
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            ' The list returned is the target's own field reference, so adding or removing items
            ' through it changes the target's questions.
            Return DirectCast(fieldValue, List(Of TTVersionedQuestion))
        End Get
        Set(ByVal value As List(Of TTVersionedQuestion))
            ' SetField replaces the target's field with the given list reference, so later changes
            ' through either reference are shared.
            m_privateObject.SetField("_questions", value)
        End Set
    End Property

    <Shadowing("_responders")>
    Public Property _responders() As List(Of TTResponder)
        Get
            ' Same read pattern as _questions, applied to the _responders field with TTResponder
            ' elements.
            Dim fieldValue As Object = m_privateObject.GetField("_responders")
            Dim fieldType As Type = GetType(List(Of TTResponder))
            If fieldType.IsSubclassOf(GetType(BaseShadow)) Then
                Dim attachMethod As MethodInfo = fieldType.GetMethod("AttachShadow")
                Dim attachArgs As Object() = New Object(0) {}
                attachArgs(0) = fieldValue
                fieldValue = attachMethod.Invoke(Nothing, attachArgs)
            End If
            Return DirectCast(fieldValue, List(Of TTResponder))
        End Get
        Set(ByVal value As List(Of TTResponder))
            ' Replaces the target's responder list with the given reference.
            m_privateObject.SetField("_responders", value)
        End Set
    End Property

#End Region

End Class
